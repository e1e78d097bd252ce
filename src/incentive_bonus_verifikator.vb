Imports MySql.Data.MySqlClient

''' <summary>
''' The class keeps its working state in fields that several handlers share: the paging offsets and
''' row count used by the four navigation buttons, the ListView rows Button1 is filling, and the
''' branch code used by the lock check. Database work goes through the shared connections conn,
''' conn2 and conn3. Each connection is opened when its state is not Open and closed again once its
''' reader is closed, so a later block can open it fresh. checking_product and
''' checking_product_compound are the exception: they use conn as they find it.
''' </summary>
Public Class incentive_bonus_verifikator
    ''' <summary>
    ''' These hold the base query and its count query for the paging buttons. The buttons append "
    ''' limit offset,count", so the base query must end where a LIMIT clause can follow.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' This is the count query that pairs with commandsql_umum. Every paging button passes it to
    ''' execute_commandsql as a "navigasi" query, so it must return a single count as its scalar.
    ''' That count becomes jumlah_record and decides the label text and which of the four buttons
    ''' are enabled.
    ''' </summary>
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' limit_awal is the zero-based offset of the first row shown and limit_akhir the number of the
    ''' last row shown. interval is the page size of 100.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' It starts at 1, but the load handler sets it to interval (100) before any paging. A page
    ''' therefore covers offsets limit_awal to limit_akhir - 1. For example, offsets 0 to 99 are
    ''' shown in the label as "1 - 100".
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' This is the total row count behind the paging label. Every "count" and "navigasi" call of
    ''' execute_commandsql overwrites it, and so does hitung_commandsql. After Button1's lock check
    ''' it holds the lock count until the next navigasi query refreshes it. next1 and last1 read
    ''' whatever value was stored last.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' This is the page size. previous1 and next1 pass it as the row count of every LIMIT they
    ''' build, and they also step by it; first1 and last1 pass limit_akhir instead. The navigasi
    ''' cases compare jumlah_record with it to decide whether everything fits on one page.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Button1 keeps adding cells to whatever row item points at, so item must be set to the new
    ''' row before its cells are added.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' This is the ListView2 summary row that Button1 is filling. Like item, it must point at the
    ''' new row before its cells are added, because each SubItems.Add appends to whatever row it
    ''' currently holds.
    ''' </summary>
    Dim item2 As ListViewItem

    ''' <summary>
    ''' This reads the connection file. It expects pipe-separated text, where fields 1 to 4 are the
    ''' user, password, host and database. It returns False when the file is missing or the
    ''' connection fails. For "rusak", the string "0" is assigned and becomes False.
    ''' </summary>
    Function konek_database() As Boolean
        ' The file is checked for existence before anything is read from it. A missing file
        ' returns False at once, without calling the reader or attempting a connection.
        If (cek_file_koneksi("vndlnx.dll") = True) Then
            ' All four values are strings taken from the pipe-separated text. The fourth field
            ' goes into port and is passed as the fourth argument to connect_database1.
            Dim port, password, server, username As String
            ' When the read result equals the text "rusak", nothing is split and no connection is
            ' attempted, so a file giving that result never reaches the index lookups below.
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                konek_database = "0"
            Else
                ' The file is read again for each field. It needs at least five fields, or
                ' Split(...)(4) throws.
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                ' The four fields are handed over in the order server, username, password, port.
                ' connect_database1's Boolean result becomes this function's result as it is.
                If connect_database1(server, username, password, port) = True Then
                    konek_database = True
                Else
                    konek_database = False
                End If
            End If
        Else
            konek_database = False
        End If
    End Function

    ''' <summary>
    ''' This rebuilds the columns of both lists. ListView1's nine headers are blank because Button1
    ''' writes its own title and header rows as data rows, and the nine widths add up to 100% of
    ''' ListView1's width. ListView2's ten columns follow the summary row layout that Button1 fills
    ''' and Button2 prints.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        Dim ch As ColumnHeader
        ch = New ColumnHeader()
        ' The columns are cleared before being added because this runs on load and again on every
        ' resize. Without the clear, each resize would append another nine columns after the
        ' existing ones.
        ListView1.Columns.Clear()
        ' The columns and their header row are visible only in Details view, and the report layout
        ' relies on them.
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect() = True
        ' With ListView1 at 800 pixels, the nine widths come out as 80, 120, 120 and then 80 six
        ' times, which add up to 800. The code and name columns are left-aligned and the rest are
        ' right-aligned for the amounts.
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add(" ", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add(" ", pengaturan(15), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

        ' ListView2's widths are 10, 15 and then eight times 10 percent of ListView1's width, 105
        ' percent in all. With ListView1 at 1000 pixels, the summary columns need 1050 pixels.
        ListView2.Columns.Clear()
        ListView2.View = View.Details
        ListView2.GridLines = True
        ListView2.Scrollable = True
        ListView2.FullRowSelect() = True
        ' Button1 writes these columns by index: 0 code, 1 name, 2 incentive, 3 other incentive, 4
        ' bonus and 9 total. The bonus section also copies into column 5. Columns 6 to 8 start
        ' blank, and the final totalling in Button1 turns them into "0".
        ListView2.Columns.Add("Kode Verifikator ", pengaturan2(10), HorizontalAlignment.Left)
        ListView2.Columns.Add("Nama Verifikator ", pengaturan2(15), HorizontalAlignment.Left)
        ListView2.Columns.Add("Incentive ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Other Incentive ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Prestasi", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Semester I ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Semester II ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Year ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Total ", pengaturan2(10), HorizontalAlignment.Right)
        ' No value is assigned to the function result, so it returns False. The load and resize
        ' handlers call it only for its effect on the columns.
        ListView2.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' The width is a percentage of ListView1, with any fraction dropped. For example, a width of
    ''' 946 at 15% gives Int(141.9) = 141.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        ' ListView1.Width * persen is an Integer product, and "/" turns it into a Double before
        ' Int drops the fraction. The nine widths can therefore fall a few pixels short of the
        ' full width. For example, at 946 pixels the columns take 7 × 94 + 2 × 141 = 940.
        pengaturan = Int((ListView1.Width * persen) / 100)
    End Function

    ''' <summary>
    ''' This uses ListView1's width, not ListView2's, so both lists are sized from ListView1.
    ''' </summary>
    Function pengaturan2(ByVal persen As Integer) As Integer
        pengaturan2 = Int((ListView1.Width * persen) / 100)
    End Function

    ''' <summary>
    ''' The print button is enabled unless the first pipe field of Menu_Utama.ButtonItem160.Tag is
    ''' "0".
    ''' </summary>
    Function autorisasi_user() As Boolean
        '----------------check autorisasi menu-------------
        If Split(Menu_Utama.ButtonItem160.Tag, "|")(0) = "0" Then
            ' Split on a tag that holds no "|" returns the whole tag as element 0. A tag that is
            ' just "0" therefore disables the button, as does one starting with "0|". Any other
            ' first field enables it.
            Me.Button2.Enabled = False
        Else
            Me.Button2.Enabled = True
        End If
    End Function

    ''' <summary>
    ''' This fills the three scheme-number combos, the verificator list, the default month and year,
    ''' the branch choice and the print rights. The paging offsets and label are reset first.
    ''' </summary>
    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        limit_awal = 0
        limit_akhir = interval
        ' The label follows the "first - last dari total" layout that the navigasi case of
        ' execute_commandsql writes later. For zero rows at offset 0, that case produces exactly
        ' this text.
        ToolStripLabel1.Text = "0 - 0 dari 0"
        Dim commandsql As String
        '---------------------------------------------------------ComboBox 5-------------------------------------------------------------
        ComboBox5.Items.Clear()
        ' The three scheme combos are filled the same way: a count through execute_commandsql,
        ' then the distinct numbers read on conn. The count comes back as text with a leading
        ' space, such as " 3", and Val reads it as 3. A "fail" result reads as 0, so a failed
        ' connection leaves the combo empty.
        commandsql = "select count(*) from scheme_incentive_verifikator_sp_verifikasi "
        ' A count above zero is checked before reading distinct numbers. That guarantees Items(0)
        ' exists when the first entry is selected below.
        If Val(execute_commandsql(commandsql, "count", "")) <> 0 Then
            ' execute_commandsql leaves conn closed, so it has to be opened again here.
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If

            Dim query As String
            ' The distinct numbers come back in whatever order MySQL returns them. The first one
            ' read becomes the default scheme for Button1's incentive section.
            query = "select distinct(incentive_number) from scheme_incentive_verifikator_sp_verifikasi "
            Dim command As New MySqlCommand(query, conn)
            Dim reader As MySqlDataReader
            ' While this reader is open, no other command can run on conn. For that reason the
            ' reader is closed before the command is disposed and the connection closed.
            reader = command.ExecuteReader
            While reader.Read
                ComboBox5.Items.Add(reader.GetString("incentive_number"))
            End While
            reader.Close()
            command.Dispose()
            conn.Close()
            ' Setting Text is enough here, because Button1 reads ComboBox5.Text directly and binds
            ' it as the @nomor parameter of the scheme query.
            ComboBox5.Text = ComboBox5.Items(0).ToString
        Else
            ' When a scheme table is empty its combo stays empty. Button1 then queries with an
            ' empty scheme number, which matches no scheme rows.
            ComboBox5.Items.Clear()

        End If

        '---------------------------------------------------------ComboBox 6-------------------------------------------------------------
        ComboBox6.Items.Clear()
        ' The same pattern fills ComboBox6 from the collection scheme table. Its selected number
        ' drives Button1's other incentive section, which reads installment bands from that table.
        commandsql = "select count(*) from scheme_incentive_verifikator_collection"
        If Val(execute_commandsql(commandsql, "count", "")) <> 0 Then
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If

            Dim query As String
            query = "select distinct(incentive_number) from scheme_incentive_verifikator_collection"
            Dim command As New MySqlCommand(query, conn)
            Dim reader As MySqlDataReader
            reader = command.ExecuteReader
            While reader.Read
                ComboBox6.Items.Add(reader.GetString("incentive_number"))
            End While
            reader.Close()
            command.Dispose()
            conn.Close()
            ' The first distinct collection number read becomes the default for the other
            ' incentive section.
            ComboBox6.Text = ComboBox6.Items(0).ToString
        Else
            ComboBox6.Items.Clear()

        End If

        '---------------------------------------------------------ComboBox 7-------------------------------------------------------------
        ComboBox7.Items.Clear()
        ' ComboBox7 holds bonus scheme numbers, read from bonus_number rather than
        ' incentive_number. Button1's bonus section binds its text as @nomor when it reads the
        ' bonus rules.
        commandsql = "select count(*) from scheme_bonus_verifikator "
        If Val(execute_commandsql(commandsql, "count", "")) <> 0 Then
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If

            Dim query As String
            query = "select distinct(bonus_number) from scheme_bonus_verifikator "
            Dim command As New MySqlCommand(query, conn)
            Dim reader As MySqlDataReader
            reader = command.ExecuteReader
            While reader.Read
                ComboBox7.Items.Add(reader.GetString("bonus_number"))
            End While
            reader.Close()
            command.Dispose()
            conn.Close()
            ' The first bonus number read becomes the default bonus scheme.
            ComboBox7.Text = ComboBox7.Items(0).ToString
        Else
            ComboBox7.Items.Clear()

        End If

        '-------------------------------------------------------------------ComboBox----------------------------------------
        Dim i As Byte
        i = 1
        ComboBox1.Items.Clear()
        ' If this count is zero or the connection fails, ComboBox1 stays empty. Button1 then skips
        ' every section, because each one requires ComboBox1.Text to be non-empty.
        commandsql = "select count(*) from operation_verificator "
        If Val(execute_commandsql(commandsql, "count", "")) <> 0 Then    '' bukan eror database dan ada record pada database
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If
            'create list
            Dim query As String
            ' Every column is fetched, but only kode_verificator and nama_verificator are read
            ' from each row.
            query = "select *from operation_verificator "
            Dim command As New MySqlCommand(query, conn)
            Dim reader As MySqlDataReader
            reader = command.ExecuteReader
            ' "all" is always entry 0 and is the default. Button1 treats the literal text "all" as
            ' every verificator. Every other entry is "code - name", which Button1 splits on " -
            ' ".
            ComboBox1.Items.Add("all")
            While reader.Read
                ' The entry joins code and name with " - ". Button1 splits the text again, taking
                ' index 0 as the code and index 1 as the name. A name that itself contains " - "
                ' is therefore cut at that point wherever Button1 shows it.
                ComboBox1.Items.Add(reader.GetString("kode_verificator") & " - " & reader.GetString("nama_verificator"))

            End While
            reader.Close()
            command.Dispose()
            conn.Close()
            ' Entry 0 is "all", because it was added before any verificator row. The default
            ' report therefore covers every verificator.
            ComboBox1.Text = ComboBox1.Items(0).ToString
        Else
            ComboBox1.Items.Clear()

        End If

        ' The month defaults to the first entry and the year to the current year. TextBox2 allows
        ' at most four characters.
        ComboBox11.Text = ComboBox11.Items(0).ToString
        ' The columns are built only after the combos are filled. Their widths come from
        ' ListView1's width at this moment.
        DataGrid_datafield()
        ' Year returns an Integer, which is stored as its digits. The box therefore starts with
        ' the current year, which Button1 binds as @tahun and also shows in each section title.
        TextBox2.Text = Year(Now)

        ' An "ADM" tag shows the branch picker. Any other tag is itself used as the branch code.
        ' For ADM, kode_branc stays Nothing until a branch is picked, and the lock check then uses
        ' an empty branch.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Label2.Visible = True
            ComboBox2.Visible = True
            Call cek_branc()
        Else
            Label2.Visible = False
            ComboBox2.Visible = False
            ' The tag itself is taken as the branch code, and the branch picker stays hidden.
            ' These users therefore run the lock check only with the branch the tag names.
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If

        Call autorisasi_user() '----------------check autorisasi menu-------------
        logging("Open form incentive dan bonus verifikator")
    End Sub

    ''' <summary>
    ''' This fills ComboBox2 with branch names only. The code is looked up again by name when a
    ''' branch is chosen. It always returns True and leaves conn closed.
    ''' </summary>
    Function cek_branc()
        Dim i As Integer = 0
        Dim commandsql As String
        Dim reader As MySqlDataReader
        ' conn is opened only when it is not already open, because calling Open on an open
        ' connection raises an error.
        If conn.State = ConnectionState.Open Then
        Else
            conn.Open()
        End If

        ' Every branch row is read, in the order MySQL returns them, and only nama_cabang is taken
        ' from each.
        commandsql = "select *from master_cabang"
        Dim command As New MySqlCommand(commandsql, conn)
        ComboBox2.Items.Clear()
        reader = command.ExecuteReader

        Do While reader.Read
            ' Only the name is stored, so ComboBox2_SelectedIndexChanged has to look the code up
            ' again by name.
            ComboBox2.Items.Add(reader.GetString("nama_cabang"))

        Loop
        reader.Close()

        command.Dispose()
        conn.Close()
        Return True
    End Function

    ''' <summary>
    ''' This runs commandsql on a freshly made connection. "select" fills ListView1 from rows with
    ''' code_2in1 and the six amount columns. "count" returns the scalar count as text. "navigasi"
    ''' reads the count and sets the paging label and buttons. Any other kind is executed and its
    ''' rows are discarded. It returns "fail" when konek_database fails, otherwise "done" or the
    ''' count.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        '--------------delaraion
        Dim command As MySqlCommand
        ' notif becomes the function's result: "done", the count text, or "fail".
        Dim notif As String = ""
        ' In the "select" case, i counts the rows added, and it is also the index of the row just
        ' added.
        Dim i As Integer
        Dim tag As String = ""
        Dim reader As MySqlDataReader
        Dim hasil As String = ""

        ' conn is closed before reconnecting. A caller must not hold an open reader on conn across
        ' this call.
        conn.Close()
        If konek_database() = True Then
            ' conn is opened right after konek_database returns True, so the connection file is
            ' read again before every query this function runs.
            conn.Open()

            ' No parameters are added, so commandsql runs exactly as the caller built it,
            ' including any LIMIT text the paging buttons appended.
            command = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    '------------------------------------take data field from database to listview----------------------------------------- 
                    ListView1.Items.Clear()
                    ' Clearing the list also removes any title, header and total rows Button1
                    ' wrote. A page from the paging buttons therefore replaces the report
                    ' entirely.
                    reader = command.ExecuteReader
                    i = 0
                    Do While reader.Read
                        ' Only eight cells are filled per row here: the code plus seven amounts.
                        item = ListView1.Items.Add(reader.GetString("code_2in1"))

                        ' GetString needs each named column to exist in the result and to hold a
                        ' non-null value. A missing column or a NULL value throws and stops the
                        ' fill part way, with the reader still open.
                        item.SubItems.Add(reader.GetString("nama_2in1"))
                        item.SubItems.Add(reader.GetString("incentive"))
                        item.SubItems.Add(reader.GetString("incentive_lain"))
                        item.SubItems.Add(reader.GetString("bonus"))
                        item.SubItems.Add(reader.GetString("bonus_bulanan"))
                        item.SubItems.Add(reader.GetString("bonus_semester"))
                        item.SubItems.Add(reader.GetString("bonus_tahunan"))

                        ' The Tag is set once through item and again through Items(i). Both refer
                        ' to the same new row, so the row's Tag ends up as its code.
                        item.Tag = reader.GetString("code_2in1")
                        ListView1.Items(i).Tag = reader.GetString("code_2in1")

                        ' Even rows are shaded light blue and odd rows white. Items(i) is the row
                        ' just added, because the list was cleared and i counts every row.
                        If (i Mod 2 = 0) Then
                            ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(i).BackColor = Color.White
                        End If
                        i = i + 1
                    Loop
                    reader.Close()

                    command.Dispose()
                    ' notif is set only after the loop has read every row and the reader is
                    ' closed.
                    notif = "done"
                    '-----------------------------------------------------------------------------------------------------------------
                    '------------------------------------count record and set navigasi------------------------------------------------
                Case "count"
                    ' MySQL returns COUNT as a 64-bit value, which is narrowed into the Integer
                    ' jumlah_record. Every count call overwrites jumlah_record, and the paging
                    ' buttons read it.
                    jumlah_record = command.ExecuteScalar
                    ' Str puts a space in front of non-negative numbers. For example, 250 becomes
                    ' " 250". Callers compare or convert it numerically, and that accepts the
                    ' space.
                    notif = Str(Me.jumlah_record)
                    command.Dispose()
                    '-----------------------------------------------------------------------------------------------------------------
                    '------------------------------------create navigasi yang dipanggil pada case select-----------------------------
                Case "navigasi"

                    ' For "navigasi", commandsql must be a count query. Its scalar goes into
                    ' jumlah_record before the four cases below compare it with the current
                    ' offsets.
                    jumlah_record = command.ExecuteScalar

                    ' Case 1 applies when the offset is at or past the row count: all four buttons
                    ' are off. Case 2 applies when everything fits on one page: all buttons are
                    ' off and the label shows 1 - n.
                    If jumlah_record <= limit_awal Then
                        '----------------------------kasus 1-------------------------------------------------------------------------------
                        ToolStripLabel1.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf (jumlah_record <= interval) Then
                        '---------------------------kasus 2---------------------------------------------------------------------------------
                        ToolStripLabel1.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf (jumlah_record >= limit_awal And jumlah_record <= limit_akhir) Then
                        '---------------------------kasus 3---------------------------------------------------------------------------------
                        ToolStripLabel1.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
                        If limit_awal = 0 Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        ElseIf jumlah_record <= limit_akhir Then
                            first1.Enabled = True
                            previous1.Enabled = True
                            next1.Enabled = False
                            last1.Enabled = False
                        Else
                            first1.Enabled = True
                            previous1.Enabled = True
                            next1.Enabled = True
                            last1.Enabled = True
                        End If

                    ElseIf (jumlah_record > limit_akhir) Then
                        '------------------------kasus 4-------------------------------------------------------------------------------------
                        ToolStripLabel1.Text = limit_awal + 1 & " - " & limit_akhir & " dari " & jumlah_record
                        If limit_awal = 0 Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        ElseIf jumlah_record = limit_akhir Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        Else
                            first1.Enabled = True
                            previous1.Enabled = True
                            next1.Enabled = True
                            last1.Enabled = True
                        End If
                    End If
                    command.Dispose()
                    notif = "done"
                    '------------------------------------------------------------------------------------------------------------------------------
                Case Else
                    ' Statements that return no rows also come through here. The reader is opened
                    ' and closed at once, only so the statement runs.
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()
                    notif = "done"
            End Select
            ' conn2 is closed here as well, so a caller must not keep a reader open on conn2
            ' across this call either.
            conn.Close()
            conn2.Close()
        Else

            ' On "fail" no query runs, so ListView1, the label, the buttons and jumlah_record keep
            ' their previous contents.
            notif = "fail"
        End If
        Return notif
    End Function

    Private Function hitung_commandsql(ByVal commandsql As String, ByVal bulan_lock As String, ByVal tahun_lock As String, ByVal cabang_lock As String) As String
        Dim notif As String
        ' conn is closed first so that konek_database and the Open call below start from a closed
        ' connection. A reader left open on conn by a caller would not survive this.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            Dim command As New MySqlCommand(commandsql, conn)
            ' All three values are bound as text. Button1 passes the month name shown in
            ' ComboBox11, the year typed in TextBox2, and the branch code with Nothing replaced by
            ' an empty string.
            command.Parameters.AddWithValue("@bulan", bulan_lock)
            command.Parameters.AddWithValue("@tahun", tahun_lock)
            command.Parameters.AddWithValue("@cabang", cabang_lock)
            ' ExecuteScalar returns the count as an Object, which is converted into the Integer
            ' field on assignment.
            jumlah_record = command.ExecuteScalar
            notif = Str(Me.jumlah_record)
            command.Dispose()
            conn.Close()
            ' As in execute_commandsql, conn2 is closed together with conn.
            conn2.Close()
        Else
            notif = "fail"
        End If
        Return notif
    End Function

    ''' <summary>
    ''' Only these seven comparison texts may be pasted into SQL. Any other operator read from a
    ''' scheme row raises ArgumentException. Button1 does not catch it, so the click ends with the
    ''' list only partly filled.
    ''' </summary>
    Private Function operator_sql(ByVal op As String) As String
        ' Both "<>" and "!=" pass, and MySQL reads them the same way. The match is on the exact
        ' text, so an operator stored with surrounding spaces, such as " >=", matches no Case and
        ' is rejected.
        Select Case op
            Case "<", "<=", ">", ">=", "=", "<>", "!="
                Return op
        End Select
        ' Execution reaches this line only when no Case matched, because a matching Case has
        ' already returned.
        Throw New ArgumentException("Unknown operator: " & op)
    End Function

    ''' <summary>
    ''' This builds the detail list in ListView1 and one summary row per verificator in the hidden
    ''' ListView2. Up to three sections are added, in a fixed order: incentive (CheckBox1), other
    ''' incentive (CheckBox2), bonus (CheckBox3). Each section adds a title row, a header row,
    ''' detail rows, a total row and a blank row. The variable i always holds the index of the row
    ''' just added, so Items(i) styling reaches the right row. Every Items.Add must be matched by
    ''' exactly one increment of i.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Integer = 0
        ' x records which later section created the ListView2 rows. It stays 0 when the incentive
        ' section made them, becomes 2 when other incentive made them, and 3 when bonus made them.
        ' A section that finds rows already present, with x not equal to its own number, updates
        ' the matching rows instead of adding new ones.
        Dim x As Byte = 0
        Dim limit As Integer = 0
        Dim query As String
        Dim command, command2, command3 As MySqlCommand
        Dim reader, reader2, reader3 As MySqlDataReader
        Dim commandsql, commandsql2, commandsql3 As String
        Dim bulan1, bulan2 As String
        Dim sub_item As String = ""
        Dim item_key As String = ""
        Dim item_value As String = ""
        ' The Try has no Catch, so an exception still ends the click. The Finally closes any of
        ' the three readers left open, so their connections can accept new commands.
        Try
        ' Both lists are cleared, so i, which starts at 0, equals ListView1's row count when the
        ' first section begins.
        ListView1.Items.Clear()
        ListView2.Items.Clear()

        bulan1 = bulan(ComboBox11.Text, "huruf")
        bulan2 = bulan(ComboBox11.Text, "huruf")
        If Len(bulan1) = 1 Then
            bulan1 = "0" & bulan1
        End If

        If bulan2 = "1" Then
            bulan2 = "12"
        Else

            If Len(bulan2) = 1 Then
                bulan2 = "0" & bulan2 - 1
            End If
        End If

        ' The incentive section runs only when outstanding_collection_lock has a row for this
        ' month, year and branch. Here @bulan is the month name exactly as shown in ComboBox11,
        ' not a month number, so lock rows are matched on that text.
        If CheckBox1.Checked = True Then
            commandsql = "select count(*) from  outstanding_collection_lock where (month = @bulan and  year = @tahun) and cabang = @cabang"
            ' The count runs twice: once to catch "fail" and once for the value. Int accepts the
            ' leading space that Str puts before the number.
            If hitung_commandsql(commandsql, ComboBox11.Text, TextBox2.Text, If(kode_branc, "")) = "fail" Then Exit Sub
            If Int(hitung_commandsql(commandsql, ComboBox11.Text, TextBox2.Text, If(kode_branc, ""))) <> 0 Then
            Else
                ' The lists were already cleared above, so after this message both stay empty.
                MsgBox("Sorry Cannot be executed, Lock Collection Target first", MsgBoxStyle.Information, "Information")
                Exit Sub
            End If
        End If

        ' An empty ComboBox1 skips the whole section, including its title and header rows.
        If CheckBox1.Checked = True Then
            If ComboBox1.Text <> "" Then
                Dim total As Double
                Dim hasil As Integer = 0
                Dim presentage As Double
                total = 0
                presentage = 0
                ' Each row, including the title, header and blank rows, is padded to nine cells.
                ' Button2 copies SubItems(0) to SubItems(8) from every ListView1 row into the
                ' report table, so a shorter row would throw there.
                item = ListView1.Items.Add("Incentive [ " & ComboBox11.Text & " " & TextBox2.Text & " ] :")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")

                ' At the start of a section i equals ListView1.Items.Count. The title just added
                ' therefore sits at Items(i). The blank row that ends the previous section
                ' advances i twice to restore this.
                ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)
                ' The header labels follow the detail cells: band in cell 2, count in 3, status in
                ' 4, per-SP incentive in 5 and the product in 6, followed by two blanks.
                item = ListView1.Items.Add("Verificator Code")

                item.SubItems.Add("Verificator Name")
                item.SubItems.Add("Value SP")
                item.SubItems.Add("Count Of SP")
                item.SubItems.Add("Status")
                item.SubItems.Add("Incentive @ SP")
                item.SubItems.Add("Total Incentive")
                item.SubItems.Add("")
                item.SubItems.Add("")
                i = i + 1
                ' The header row is drawn white on violet so it stands apart from the data rows.
                ListView1.Items(i).BackColor = Color.BlueViolet
                ListView1.Items(i).ForeColor = Color.White
                ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)
                ' With "all", every verificator in operation_verificator is reported in
                ' kode_verificator order. The verificator list is read on conn3, the scheme rows
                ' on conn and the counts on conn2. A MySQL connection allows only one open reader
                ' at a time, so the three readers need three connections.
                If ComboBox1.Text = "all" Then
                    ' The single-line If opens conn3 only when it is not already open. An open
                    ' conn3 is used as it is.
                    If conn3.State = ConnectionState.Open Then Else conn3.Open()
                    Dim hasil_sum As Double = 0
                    ' Verificators are read in code order, so the detail rows, the total rows and
                    ' the ListView2 rows all follow that order.
                    Dim query3 As String = "select * from operation_verificator order by kode_verificator"
                    command3 = New MySqlCommand(query3, conn3)
                    reader3 = command3.ExecuteReader
                    While reader3.Read
                        limit = i


                        ' conn is closed at the end of every verificator, so it is reopened here
                        ' for each one.
                        If conn.State = ConnectionState.Open Then
                        Else
                            conn.Open()
                        End If


                        ' The scheme rows are read again for every verificator. Each verificator
                        ' gets one detail row per scheme row of the incentive number chosen in
                        ' ComboBox5.
                        query = "select * from scheme_incentive_verifikator_sp_verifikasi where incentive_number = @nomor"
                        command = New MySqlCommand(query, conn)
                        ' ComboBox5.Text is bound as a parameter, so the scheme number is matched
                        ' exactly as the combo shows it.
                        command.Parameters.AddWithValue("@nomor", ComboBox5.Text)
                        reader = command.ExecuteReader
                        While reader.Read
                            ' i is raised before the row is added, so after Add it is the index of
                            ' the new detail row.
                            i = i + 1
                            ' The code and name come from reader3's current verificator while
                            ' reader walks that verificator's scheme rows.
                            item = ListView1.Items.Add(reader3.GetString("kode_verificator"))

                            item.SubItems.Add(reader3.GetString("nama_verificator"))
                            ' "SP ACC" scheme rows are priced per fully paid first-installment
                            ' receipt whose pay falls in the row's band. Every other sp_verifikasi
                            ' value is priced per post-verification order instead.
                            If reader.GetString("sp_verifikasi") = "SP ACC" Then

                                ' The band ">=" and ">" are one-sided and compare pay with
                                ' sampai_value_sp only. Other operators apply on both sides: for
                                ' example, "<=" with 100000 and 500000 becomes 100000 <= pay and
                                ' pay <= 500000. With "=", a receipt counts only when
                                ' mulai_value_sp and sampai_value_sp both equal its pay.
                                If reader.GetString("operator") = ">=" Or reader.GetString("operator") = ">" Then
                                    ' For a one-sided band, cell 2 reads for example ">= 500000".
                                    ' For a two-sided band it reads "100000 <= 500000".
                                    item.SubItems.Add(reader.GetString("operator") & " " & reader.GetString("sampai_value_sp"))
                                Else
                                    item.SubItems.Add(reader.GetString("mulai_value_sp") & " " & reader.GetString("operator") & " " & reader.GetString("sampai_value_sp"))
                                End If

                                ''-----------------------------checking jumlah incentive sp-----------------------------------------------


                                If conn2.State = ConnectionState.Open Then
                                Else
                                    ' conn2 is opened for each scheme row and closed again right
                                    ' after that row's count, so every count starts on a fresh
                                    ' open.
                                    conn2.Open()
                                End If

                                Dim hasil_ketemu As Boolean = False


                                If reader.GetString("operator") = ">=" Or reader.GetString("operator") = ">" Then
                                    ' The operator cannot be bound as a parameter, so it is pasted
                                    ' into the SQL text, but only after operator_sql has accepted
                                    ' it. Receipts count only when they are the first installment,
                                    ' have a non-empty lhi_no, were paid in full (pay = kredit),
                                    ' were collected in the chosen month and year, and belong to
                                    ' this verificator.
                                    commandsql = "select count(kuitansi_number) as jumlah_kwitansi  from billing a, billing_detail b where a.nomor_sales_order = b.nomor_sales_order and month(b.collection_date) = @bulan and year(b.collection_date) = @tahun and b.installment = 1 and  b.lhi_no <> '' and b.pay = b.kredit and b.verificator_code = @kode and (b.pay) " & operator_sql(reader.GetString("operator")) & " @sampai"

                                Else
                                    commandsql = "select count(kuitansi_number) as jumlah_kwitansi  from billing a, billing_detail b where a.nomor_sales_order = b.nomor_sales_order and month(b.collection_date) = @bulan and year(b.collection_date) = @tahun and b.installment = 1 and  b.lhi_no <> '' and b.pay = b.kredit and b.verificator_code = @kode and (@mulai " & operator_sql(reader.GetString("operator")) & " (b.pay) and (b.pay)  " & operator_sql(reader.GetString("operator")) & " @sampai)"


                                End If
                                command2 = New MySqlCommand(commandsql, conn2)
                                ' Here @bulan receives the value bulan returns for the shown month
                                ' and is compared with MONTH(collection_date). The lock check
                                ' above bound the month text itself.
                                command2.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                                ' The year text from TextBox2 is compared with
                                ' YEAR(collection_date), and MySQL converts the text for the
                                ' comparison.
                                command2.Parameters.AddWithValue("@tahun", TextBox2.Text)
                                command2.Parameters.AddWithValue("@kode", reader3.GetString("kode_verificator"))
                                ' The band limits are bound as the strings read from the scheme
                                ' row, and MySQL compares them with pay as numbers.
                                command2.Parameters.AddWithValue("@sampai", reader.GetString("sampai_value_sp"))
                                ' @mulai is bound only for two-sided bands, because the one-sided
                                ' statement has no @mulai in it.
                                If Not (reader.GetString("operator") = ">=" Or reader.GetString("operator") = ">") Then
                                    command2.Parameters.AddWithValue("@mulai", reader.GetString("mulai_value_sp"))
                                End If
                                reader2 = command2.ExecuteReader
                                ' A COUNT without GROUP BY returns one row even when nothing
                                ' matches, with the value 0. This loop therefore runs once and
                                ' writes the count and the product for the scheme row.
                                While reader2.Read
                                    ' After the code, name and band, this writes the count in cell
                                    ' 3, the status in cell 4, the per-SP incentive in cell 5 and
                                    ' the product in cell 6, then two blanks, making nine cells.
                                    item.SubItems.Add(reader2.GetString("jumlah_kwitansi"))
                                    item.SubItems.Add(reader.GetString("sp_verifikasi"))
                                    item.SubItems.Add(reader.GetString("incentive"))
                                    ' The count comes back as text and is converted by the
                                    ' multiplication. For example, an incentive of 5000 per SP
                                    ' times 12 receipts gives 60000 for this row.
                                    item.SubItems.Add(format_currency(reader.GetDouble("incentive") * reader2.GetString("jumlah_kwitansi")))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")

                                    ' total adds up every scheme row for the current verificator.
                                    ' It is reset after that verificator's total row, so each
                                    ' person's total stands alone.
                                    total = total + (reader.GetDouble("incentive") * reader2.GetString("jumlah_kwitansi"))
                                    hasil_ketemu = True


                                End While
                                ' reader2 is closed before conn2 so that the next scheme row's
                                ' count can run on conn2.
                                reader2.Close()
                                command2.Dispose()
                                conn2.Close()

                                ' If no count row came back, "0" goes into the count and product
                                ' cells so the row still has nine cells. total is left unchanged.
                                If hasil_ketemu = False Then
                                    item.SubItems.Add("0")
                                    item.SubItems.Add(reader.GetString("sp_verifikasi"))
                                    item.SubItems.Add(reader.GetString("incentive"))
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                End If

                            Else
                                'count post vcerification SP 
                                If conn2.State = ConnectionState.Open Then
                                Else
                                    conn2.Open()
                                End If

                                Dim hasil_ketemu As Boolean = False

                                ' Post-verification orders count when their status is neither '1'
                                ' nor '0' and their veri_date falls in the chosen month and year.
                                commandsql = "select count(nomor_sales_order) as jumlah_kwitansi  from entry_post_verification_order where (status_post_verificator <> '1' and status_post_verificator <> '0') and month(veri_date) = @bulan and year(veri_date) = @tahun and verificator_code = @kode"

                                ' This count runs on conn2 because conn still carries the open
                                ' scheme reader and conn3 the open verificator reader.
                                command2 = New MySqlCommand(commandsql, conn2)
                                command2.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                                command2.Parameters.AddWithValue("@tahun", TextBox2.Text)
                                command2.Parameters.AddWithValue("@kode", reader3.GetString("kode_verificator"))
                                reader2 = command2.ExecuteReader
                                While reader2.Read
                                    ' The value SP cell is left blank here, so the count still
                                    ' lines up under "Count Of SP".
                                    item.SubItems.Add("")
                                    item.SubItems.Add(reader2.GetString("jumlah_kwitansi"))
                                    item.SubItems.Add(reader.GetString("sp_verifikasi"))
                                    item.SubItems.Add(reader.GetString("incentive"))
                                    ' The product is formatted into cell 6, under "Total
                                    ' Incentive".
                                    item.SubItems.Add(format_currency(reader.GetDouble("incentive") * reader2.GetString("jumlah_kwitansi")))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")

                                    ' The same product is added to total as a Double, before any
                                    ' formatting.
                                    total = total + (reader.GetDouble("incentive") * reader2.GetString("jumlah_kwitansi"))
                                    hasil_ketemu = True
                                End While
                                reader2.Close()
                                command2.Dispose()
                                conn2.Close()

                                If hasil_ketemu = False Then
                                    item.SubItems.Add("0")
                                    item.SubItems.Add(reader.GetString("sp_verifikasi"))
                                    item.SubItems.Add(reader.GetString("incentive"))
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                End If
                            End If
                        End While
                        'summary
                        i = i + 1

                        ' This is the per-verificator total row. The sum goes in cell 6, under
                        ' "Total Incentive", and also into ListView2 column 2. Incentive always
                        ' creates new ListView2 rows because it runs first.
                        item = ListView1.Items.Add(reader3.GetString("kode_verificator"))
                        item.SubItems.Add(reader3.GetString("nama_verificator"))
                        item.SubItems.Add("")
                        item.SubItems.Add("Total All")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        ' The formatted sum sits in cell 6 and "Total All" in cell 3, so the total
                        ' lines up under "Total Incentive".
                        item.SubItems.Add(format_currency(total))
                        item.SubItems.Add("")
                        item.SubItems.Add("")

                        ' Total rows share the light blue that execute_commandsql uses for even
                        ' rows, and they are bold, marking where each verificator ends.
                        ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                        ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)

                        ' Each ListView2 row gets ten cells to match its ten columns: code, name,
                        ' the incentive total in column 2, and seven blanks for later sections and
                        ' the final totalling to fill.
                        item2 = ListView2.Items.Add(reader3.GetString("kode_verificator"))
                        item2.SubItems.Add(reader3.GetString("nama_verificator"))
                        item2.SubItems.Add(format_currency(total))
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        ' total and presentage go back to zero, so the next verificator starts
                        ' from nothing.
                        total = 0
                        presentage = 0

                        ' The scheme reader on conn is closed only now, after the total row,
                        ' because the next verificator reopens conn and runs the scheme query
                        ' again.
                        reader.Close()
                        command.Dispose()
                        conn.Close()

                        total = 0
                        presentage = 0
                    End While

                    ' The verificator reader and conn3 are closed once every verificator has its
                    ' rows.
                    reader3.Close()
                    command3.Dispose()
                    conn3.Close()
                Else
                    ' In single mode only one scheme query runs on conn. The code and name come
                    ' from ComboBox1 instead of a third reader.
                    If conn.State = ConnectionState.Open Then Else conn.Open()
                    limit = i

                    query = "select * from scheme_incentive_verifikator_sp_verifikasi where incentive_number = @nomor"
                    command = New MySqlCommand(query, conn)
                    command.Parameters.AddWithValue("@nomor", ComboBox5.Text)
                    reader = command.ExecuteReader
                    ' Each scheme row of the chosen number gives one detail row for the selected
                    ' verificator.
                    While reader.Read
                        i = i + 1


                        ' Outside "all" mode, the code and name come from the "code - name" text
                        ' of ComboBox1. Index 0 is the code and index 1 is the text between the
                        ' first and second " - ".
                        item = ListView1.Items.Add(Split(ComboBox1.Text, " - ")(0))

                        ' Text without " - " splits into index 0 only, so index 1 throws. Every
                        ' ComboBox1 entry except "all" carries the separator.
                        item.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                        If reader.GetString("sp_verifikasi") = "SP ACC" Then

                            If reader.GetString("operator") = ">=" Or reader.GetString("operator") = ">" Then
                                item.SubItems.Add(reader.GetString("operator") & " " & reader.GetString("sampai_value_sp"))
                            Else

                                item.SubItems.Add(reader.GetString("mulai_value_sp") & " " & reader.GetString("operator") & " " & reader.GetString("sampai_value_sp"))
                            End If

                            ''-----------------------------checking jumlah incentive sp-----------------------------------------------


                            If conn2.State = ConnectionState.Open Then
                            Else
                                conn2.Open()
                            End If

                            Dim hasil_ketemu As Boolean = False


                            If reader.GetString("operator") = ">=" Or reader.GetString("operator") = ">" Then
                                commandsql = "select count(kuitansi_number) as jumlah_kwitansi  from billing a, billing_detail b where a.nomor_sales_order = b.nomor_sales_order and month(b.collection_date) = @bulan and year(b.collection_date) = @tahun and b.installment = 1 and  b.lhi_no <> '' and b.pay = b.kredit and b.verificator_code = @kode and (b.pay) " & operator_sql(reader.GetString("operator")) & " @sampai"

                            Else
                                commandsql = "select count(kuitansi_number) as jumlah_kwitansi  from billing a, billing_detail b where a.nomor_sales_order = b.nomor_sales_order and month(b.collection_date) = @bulan and year(b.collection_date) = @tahun and b.installment = 1 and  b.lhi_no <> '' and b.pay = b.kredit and b.verificator_code = @kode and (@mulai " & operator_sql(reader.GetString("operator")) & " (b.pay) and (b.pay)  " & operator_sql(reader.GetString("operator")) & " @sampai)"


                            End If
                            command2 = New MySqlCommand(commandsql, conn2)
                            command2.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                            command2.Parameters.AddWithValue("@tahun", TextBox2.Text)
                            ' The code part of ComboBox1's "code - name" text is the verificator
                            ' code matched against billing_detail.
                            command2.Parameters.AddWithValue("@kode", Split(ComboBox1.Text, " - ")(0))
                            command2.Parameters.AddWithValue("@sampai", reader.GetString("sampai_value_sp"))
                            If Not (reader.GetString("operator") = ">=" Or reader.GetString("operator") = ">") Then
                                command2.Parameters.AddWithValue("@mulai", reader.GetString("mulai_value_sp"))
                            End If
                            reader2 = command2.ExecuteReader
                            While reader2.Read
                                item.SubItems.Add(reader2.GetString("jumlah_kwitansi"))
                                item.SubItems.Add(reader.GetString("sp_verifikasi"))
                                item.SubItems.Add(reader.GetString("incentive"))
                                item.SubItems.Add(format_currency(reader.GetDouble("incentive") * reader2.GetString("jumlah_kwitansi")))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                ' Here total sums the single verificator's scheme rows. There is
                                ' no outer loop, so it is reset only after the total row.
                                total = total + (reader.GetDouble("incentive") * reader2.GetString("jumlah_kwitansi"))
                                hasil_ketemu = True


                            End While
                            reader2.Close()
                            command2.Dispose()
                            conn2.Close()

                            If hasil_ketemu = False Then
                                item.SubItems.Add("0")
                                item.SubItems.Add(reader.GetString("sp_verifikasi"))
                                item.SubItems.Add(reader.GetString("incentive"))
                                item.SubItems.Add("0")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                            End If

                        Else
                            'count post vcerification SP 
                            If conn2.State = ConnectionState.Open Then
                            Else
                                conn2.Open()
                            End If

                            Dim hasil_ketemu As Boolean = False

                            commandsql = "select count(nomor_sales_order) as jumlah_kwitansi  from entry_post_verification_order where (status_post_verificator <> '1' and status_post_verificator <> '0') and month(veri_date) = @bulan and year(veri_date) = @tahun and verificator_code = @kode"

                            command2 = New MySqlCommand(commandsql, conn2)
                            command2.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                            command2.Parameters.AddWithValue("@tahun", TextBox2.Text)
                            ' The post-verification count uses the same code taken from ComboBox1.
                            command2.Parameters.AddWithValue("@kode", Split(ComboBox1.Text, " - ")(0))
                            reader2 = command2.ExecuteReader
                            While reader2.Read
                                item.SubItems.Add("")
                                item.SubItems.Add(reader2.GetString("jumlah_kwitansi"))
                                item.SubItems.Add(reader.GetString("sp_verifikasi"))
                                item.SubItems.Add(reader.GetString("incentive"))
                                item.SubItems.Add(format_currency(reader.GetDouble("incentive") * reader2.GetString("jumlah_kwitansi")))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                total = total + (reader.GetDouble("incentive") * reader2.GetString("jumlah_kwitansi"))
                                hasil_ketemu = True
                            End While
                            reader2.Close()
                            command2.Dispose()
                            conn2.Close()

                            If hasil_ketemu = False Then
                                item.SubItems.Add("0")
                                item.SubItems.Add(reader.GetString("sp_verifikasi"))
                                item.SubItems.Add(reader.GetString("incentive"))
                                item.SubItems.Add("0")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                            End If
                        End If
                    End While
                    ' i is raised once for the total row, matching the single Items.Add below.
                    i = i + 1
                    item = ListView1.Items.Add(Split(ComboBox1.Text, " - ")(0))

                    item.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                    item.SubItems.Add("")
                    item.SubItems.Add("Total All")
                    item.SubItems.Add("")
                    item.SubItems.Add("")
                    ' As in "all" mode, the formatted sum goes into cell 6.
                    item.SubItems.Add(format_currency(total))
                    item.SubItems.Add("")
                    item.SubItems.Add("")

                    ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                    ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)

                    ' The single verificator gets one ListView2 row, with its incentive total in
                    ' column 2.
                    item2 = ListView2.Items.Add(Split(ComboBox1.Text, " - ")(0))
                    item2.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                    item2.SubItems.Add(format_currency(total))
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    total = 0
                    presentage = 0
                    reader.Close()
                    command.Dispose()
                    conn.Close()

                    total = 0
                    presentage = 0
                    reader.Close()
                    command.Dispose()
                    conn.Close()
                End If

                ' The blank separator row ends the section. The second increment of i makes it
                ' equal the row count again, ready for the next section's title.
                i = i + 1
                ' The blank row has nine empty cells, so Button2 can copy all nine positions from
                ' it.
                item = ListView1.Items.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                i = i + 1
            End If
        End If

        ' Other incentive runs independently of the incentive section and its lock check. It needs
        ' only CheckBox2 and a non-empty ComboBox1.
        If CheckBox2.Checked = True Then
            If ComboBox1.Text <> "" Then

                Dim total As Double = 0
                Dim presentage As Double
                Dim hasil As Integer = 0
                total = 0
                presentage = 0
                ' When the incentive section did not run, i is still 0, which again equals the row
                ' count. Items(i) below is therefore this title.
                item = ListView1.Items.Add("Other Incentive [ " & ComboBox11.Text & " " & TextBox2.Text & " ] :")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")

                ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)
                item = ListView1.Items.Add("Verificator Code")

                item.SubItems.Add("Verificator Name")
                ' The header places the installment band in cell 2, the receipt count in cell 3,
                ' the per-receipt incentive in cell 4 and the total in cell 5. Cells 6 to 8 are
                ' blank.
                item.SubItems.Add("Installment")
                item.SubItems.Add("Count Of Kwitansi")
                item.SubItems.Add("Incentive @ Kwitansi")
                item.SubItems.Add("Total Incentive")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                i = i + 1
                ListView1.Items(i).BackColor = Color.BlueViolet
                ListView1.Items(i).ForeColor = Color.White
                ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)
                ' With "all", the connections and reader layout are the same as in the incentive
                ' section. There is one total row per verificator.
                If ComboBox1.Text = "all" Then
                    ' conn3 is opened with the same single-line check as in the incentive section.
                    If conn3.State = ConnectionState.Open Then Else conn3.Open()
                    Dim hasil_sum As Double = 0
                    Dim query3 As String = "select * from operation_verificator order by kode_verificator"
                    command3 = New MySqlCommand(query3, conn3)
                    reader3 = command3.ExecuteReader
                    While reader3.Read

                        If conn.State = ConnectionState.Open Then
                        Else
                            conn.Open()
                        End If

                        ' Other incentive uses the scheme rows of the number chosen in ComboBox6.
                        ' There is one detail row per installment band.
                        query = "select * from scheme_incentive_verifikator_collection where incentive_number = @nomor"
                        command = New MySqlCommand(query, conn)
                        command.Parameters.AddWithValue("@nomor", ComboBox6.Text)
                        reader = command.ExecuteReader
                        While reader.Read
                            ' i is raised before each detail row, keeping it equal to the new
                            ' row's index.
                            i = i + 1
                            item = ListView1.Items.Add(reader3.GetString("kode_verificator"))

                            item.SubItems.Add(reader3.GetString("nama_verificator"))
                            ' The band is shown as "mulai - sampai", for example "2 - 6".
                            item.SubItems.Add(reader.GetString("mulai_angsuran") & " - " & reader.GetString("sampai_angsuran"))

                            ''-----------------------------checking jumlah incentive sp-----------------------------------------------
                            If conn2.State = ConnectionState.Open Then Else conn2.Open()
                            Dim hasil_ketemu As Boolean = False

                            ' These receipts count across installments mulai_angsuran to
                            ' sampai_angsuran, both ends included, with no first-installment
                            ' filter. For example, a band of 2 - 6 paying 3000 each with 10
                            ' receipts gives 30000.
                            commandsql = "select count(kuitansi_number) as jumlah_kwitansi  from billing a, billing_detail b where a.nomor_sales_order = b.nomor_sales_order and month(b.collection_date) = @bulan and year(b.collection_date) = @tahun and b.lhi_no <> '' and b.pay = b.kredit and b.verificator_code = @kode and (installment >= @mulai_angsuran and installment <= @sampai_angsuran) "

                            command2 = New MySqlCommand(commandsql, conn2)
                            command2.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                            command2.Parameters.AddWithValue("@tahun", TextBox2.Text)
                            command2.Parameters.AddWithValue("@kode", reader3.GetString("kode_verificator"))
                            ' The installment bounds are bound as the text read from the scheme
                            ' row, and MySQL compares them numerically with the installment
                            ' column.
                            command2.Parameters.AddWithValue("@mulai_angsuran", reader.GetString("mulai_angsuran"))
                            command2.Parameters.AddWithValue("@sampai_angsuran", reader.GetString("sampai_angsuran"))
                            reader2 = command2.ExecuteReader
                            ' The single COUNT row fills cell 3 with the count, cell 4 with the
                            ' per-receipt incentive and cell 5 with the product, then three
                            ' blanks, for nine cells in all.
                            While reader2.Read
                                hasil_ketemu = True
                                item.SubItems.Add(reader2.GetString("jumlah_kwitansi"))
                                item.SubItems.Add(reader.GetString("incentive"))
                                item.SubItems.Add(format_currency(reader.GetDouble("incentive") * reader2.GetString("jumlah_kwitansi")))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                ' total accumulates the unformatted products of this verificator's
                                ' bands.
                                total = total + (reader.GetDouble("incentive") * reader2.GetString("jumlah_kwitansi"))
                            End While
                            reader2.Close()
                            command2.Dispose()
                            conn2.Close()
                            ' If no row came back, "0" goes into the count and product cells,
                            ' keeping nine cells.
                            If hasil_ketemu = False Then
                                item.SubItems.Add("0")
                                item.SubItems.Add(reader.GetString("incentive"))
                                item.SubItems.Add("0")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")

                            End If
                        End While
                        ' i is raised for the total row added next.
                        i = i + 1

                        item = ListView1.Items.Add(reader3.GetString("kode_verificator"))
                        item.SubItems.Add(reader3.GetString("nama_verificator"))
                        item.SubItems.Add("")
                        ' The label goes in cell 3 and the formatted total in cell 5, under this
                        ' section's "Total Incentive" header.
                        item.SubItems.Add("Total Other Incentive")
                        item.SubItems.Add("")
                        item.SubItems.Add(format_currency(total))
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                        ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)

                        ' ListView2 gets one row per verificator, created by the first checked
                        ' section that runs. Other incentive sets x to 2 and bonus sets x to 3
                        ' when they create the rows. That lets later verificators in the same
                        ' section keep appending instead of searching. When an earlier section
                        ' already made the rows, x is not that section's number, so the total is
                        ' written into the existing row whose code matches. Column 2 holds
                        ' incentive, column 3 other incentive, column 4 bonus.
                        If ListView2.Items.Count <> 0 Then
                            If x = 2 Then
                                item2 = ListView2.Items.Add(reader3.GetString("kode_verificator"))
                                item2.SubItems.Add(reader3.GetString("nama_verificator"))
                                item2.SubItems.Add("")
                                item2.SubItems.Add(format_currency(total))
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                            Else
                                ' For example, when the incentive section ran first, ListView2
                                ' already holds one row per verificator in code order. This loop
                                ' scans them all and updates every row whose text equals the
                                ' current code.
                                For sw = 0 To ListView2.Items.Count - 1
                                    If ListView2.Items(sw).Text = reader3.GetString("kode_verificator") Then
                                        ' Column 3 of each matching ListView2 row receives the
                                        ' other incentive total. A code with no row in ListView2
                                        ' gets nothing written.
                                        ListView2.Items(sw).SubItems(3).Text = format_currency(total)

                                    End If

                                Next
                            End If


                        Else
                            ' With ListView2 still empty, this section creates the rows itself,
                            ' leaving column 2 blank for incentive.
                            item2 = ListView2.Items.Add(reader3.GetString("kode_verificator"))
                            item2.SubItems.Add(reader3.GetString("nama_verificator"))
                            item2.SubItems.Add("")
                            item2.SubItems.Add(format_currency(total))
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            ' Setting x to 2 makes the following verificators in this section add
                            ' new rows through the branch above instead of searching.
                            x = 2

                        End If

                        reader.Close()
                        command.Dispose()
                        conn.Close()
                        ' total is reset after each verificator's total row and ListView2 update.
                        total = 0
                    End While
                    reader3.Close()
                    command3.Dispose()
                    conn3.Close()
                Else

                    If conn.State = ConnectionState.Open Then
                    Else
                        conn.Open()
                    End If

                    ' Single mode reads the same collection scheme rows for the verificator named
                    ' in ComboBox1.
                    query = "select * from scheme_incentive_verifikator_collection where incentive_number = @nomor"
                    command = New MySqlCommand(query, conn)
                    command.Parameters.AddWithValue("@nomor", ComboBox6.Text)
                    reader = command.ExecuteReader
                    While reader.Read
                        i = i + 1


                        item = ListView1.Items.Add(Split(ComboBox1.Text, " - ")(0))

                        item.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                        item.SubItems.Add(reader.GetString("mulai_angsuran") & " - " & reader.GetString("sampai_angsuran"))

                        ''-----------------------------checking jumlah incentive sp-----------------------------------------------
                        If conn2.State = ConnectionState.Open Then Else conn2.Open()
                        Dim hasil_ketemu As Boolean = False

                        commandsql = "select count(kuitansi_number) as jumlah_kwitansi  from billing a, billing_detail b where a.nomor_sales_order = b.nomor_sales_order and month(b.collection_date) = @bulan and year(b.collection_date) = @tahun and b.lhi_no <> '' and b.pay = b.kredit and b.verificator_code = @kode and (installment >= @mulai_angsuran and installment <= @sampai_angsuran) "

                        command2 = New MySqlCommand(commandsql, conn2)
                        command2.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                        command2.Parameters.AddWithValue("@tahun", TextBox2.Text)
                        command2.Parameters.AddWithValue("@kode", Split(ComboBox1.Text, " - ")(0))
                        command2.Parameters.AddWithValue("@mulai_angsuran", reader.GetString("mulai_angsuran"))
                        command2.Parameters.AddWithValue("@sampai_angsuran", reader.GetString("sampai_angsuran"))
                        reader2 = command2.ExecuteReader
                        While reader2.Read
                            hasil_ketemu = True
                            item.SubItems.Add(reader2.GetString("jumlah_kwitansi"))
                            item.SubItems.Add(reader.GetString("incentive"))
                            item.SubItems.Add(format_currency(reader.GetDouble("incentive") * reader2.GetString("jumlah_kwitansi")))
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            total = total + (reader.GetDouble("incentive") * reader2.GetString("jumlah_kwitansi"))
                        End While
                        reader2.Close()
                        command2.Dispose()
                        conn2.Close()

                        If hasil_ketemu = False Then
                            item.SubItems.Add("0")
                            item.SubItems.Add(reader.GetString("incentive"))
                            item.SubItems.Add("0")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")

                        End If
                    End While
                    i = i + 1

                    item = ListView1.Items.Add(Split(ComboBox1.Text, " - ")(0))

                    item.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                    item.SubItems.Add("")
                    item.SubItems.Add("Total Other Incentive")
                    item.SubItems.Add("")
                    ' The single verificator's other incentive total also goes into cell 5.
                    item.SubItems.Add(format_currency(total))
                    item.SubItems.Add("")
                    item.SubItems.Add("")
                    item.SubItems.Add("")
                    ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                    ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)

                    ' These are the same ListView2 rules as in "all" mode, matched on the code
                    ' taken from ComboBox1.
                    If ListView2.Items.Count <> 0 Then
                        If x = 2 Then
                            item2 = ListView2.Items.Add(Split(ComboBox1.Text, " - ")(0))
                            item2.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                            item2.SubItems.Add("")
                            item2.SubItems.Add(format_currency(total))
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                        Else
                            For sw = 0 To ListView2.Items.Count - 1
                                ' The row whose code equals the code from ComboBox1 receives the
                                ' other incentive total in column 3.
                                If ListView2.Items(sw).Text = Split(ComboBox1.Text, " - ")(0) Then
                                    ListView2.Items(sw).SubItems(3).Text = format_currency(total)
                                End If
                            Next
                        End If

                    Else
                        item2 = ListView2.Items.Add(Split(ComboBox1.Text, " - ")(0))
                        item2.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                        item2.SubItems.Add("")
                        item2.SubItems.Add(format_currency(total))
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        x = 2

                    End If
                    reader.Close()
                    command.Dispose()
                    conn.Close()

                    total = 0
                End If
                ' As in the incentive section, the two increments around the blank row bring i
                ' back to the row count.
                i = i + 1
                item = ListView1.Items.Add("")

                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                i = i + 1
            End If

        End If

        ' The bonus section also runs on its own and needs only CheckBox3 and a non-empty
        ' ComboBox1.
        If CheckBox3.Checked = True Then
            If ComboBox1.Text <> "" Then
                Dim total As Double = 0
                Dim total_achievement As Double = 0
                Dim total_achievement_presentage As Double = 0
                Dim selisih_of_target As Double = 0
                ' hasil_ketemu records whether the achievement query returned a row. It is set
                ' back to False for each verificator.
                Dim hasil_ketemu As Boolean
                Dim ketemu3 As Boolean
                ' The title is bold and has nine cells, like the other section rows.
                item = ListView1.Items.Add("Bonus Of Month [ " & ComboBox11.Text & " " & TextBox2.Text & " ] :")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")

                ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)
                item = ListView1.Items.Add("Verificator Code")

                item.SubItems.Add("Verificator Name")
                ' In this section only cells 2 and 3 carry data, the achievement sum and the
                ' bonus. Cells 4 to 8 stay blank.
                item.SubItems.Add("Total Of Achievement")
                item.SubItems.Add("Bonus")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                i = i + 1
                ListView1.Items(i).BackColor = Color.BlueViolet
                ListView1.Items(i).ForeColor = Color.White
                ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)
                If ComboBox1.Text = "all" Then
                    If conn3.State = ConnectionState.Open Then Else conn3.Open()
                    Dim query3 As String = "select * from operation_verificator order by kode_verificator"
                    command3 = New MySqlCommand(query3, conn3)
                    reader3 = command3.ExecuteReader

                    While reader3.Read
                        hasil_ketemu = False

                        ' conn is reopened for each verificator because it was closed at the end
                        ' of the previous one.
                        If conn.State = ConnectionState.Open Then Else conn.Open()
                        ' This sums pay on fully paid first-installment receipts for the month.
                        ' Grouping by verificator_code while filtering to one code gives at most
                        ' one row. No row comes back when there are no receipts, which is when
                        ' hasil_ketemu stays False.
                        commandsql = "select verificator_code, sum(b.pay) as total_achievement  from billing a, billing_detail b where a.nomor_sales_order = b.nomor_sales_order and month(b.collection_date) = @bulan and year(b.collection_date) = @tahun and b.lhi_no <> '' and b.pay = b.kredit and b.verificator_code = @kode and b.installment = 1 group by verificator_code"
                        ' This achievement query runs on conn. The bonus scheme rows are then read
                        ' on conn2 while this reader stays open.
                        command = New MySqlCommand(commandsql, conn)
                        command.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                        command.Parameters.AddWithValue("@tahun", TextBox2.Text)
                        command.Parameters.AddWithValue("@kode", reader3.GetString("kode_verificator"))
                        reader = command.ExecuteReader
                        While reader.Read
                            hasil_ketemu = True
                            ' The achievement row is added only when a sum came back, with i
                            ' raised first so that it indexes that row.
                            i = i + 1
                            item = ListView1.Items.Add(reader3.GetString("kode_verificator"))

                            item.SubItems.Add(reader3.GetString("nama_verificator"))

                            ' The achievement sum is read as text and formatted as currency into
                            ' cell 2.
                            item.SubItems.Add(format_currency(reader.GetString("total_achievement")))
                            ' The achievement percentage is the summed pay divided by 1000000 and
                            ' then multiplied by 100. For example, 2500000 gives 250 and 750000
                            ' gives 75. The sum is read as text and converted by the division. The
                            ' scheme's mulai_achievement and sampai_achievement are compared
                            ' against this scaled figure, not against the raw amount.
                            total_achievement_presentage = (reader.GetString("total_achievement") / 1000000) * 100
                            ''----------------------------------------------

                            If conn2.State = ConnectionState.Open Then Else conn2.Open()
                            Dim ketemu2 As Boolean = False

                            ' Bonus scheme rows come from the number chosen in ComboBox7 and are
                            ' scanned in the order returned.
                            commandsql = "select * from scheme_bonus_verifikator where bonus_number = @nomor "

                            ' The bonus scheme query runs again for each verificator that has a
                            ' sum, so every such verificator scans the same rule rows.
                            command2 = New MySqlCommand(commandsql, conn2)
                            command2.Parameters.AddWithValue("@nomor", ComboBox7.Text)
                            reader2 = command2.ExecuteReader
                            ' ketemu2 becomes True once any scheme row is read for the chosen
                            ' bonus number.
                            While reader2.Read
                                ketemu2 = True
                                ketemu3 = False
                                ' Every bonus scheme row is tested in two stages. First the summed
                                ' amount is checked against the row's amount band using
                                ' operator_range. "<" means strictly between
                                ' mulai_range_achievement and sampai_range_achievement. "<=" means
                                ' between them with both ends included. ">" and ">=" test against
                                ' sampai_range_achievement only. "=" matches when the amount
                                ' equals either end. If the band matches, the percentage is
                                ' checked against mulai_achievement and sampai_achievement with
                                ' "operator", using the same meanings.
                                Select Case reader2.GetString("operator_range")
                                    ' For "<", the amount must lie strictly between
                                    ' mulai_range_achievement and sampai_range_achievement. For
                                    ' example, with 1000000 and 3000000, an amount of 2500000
                                    ' passes but 3000000 does not.
                                    Case "<"
                                        If reader.GetDouble("total_achievement") > reader2.GetDouble("mulai_range_achievement") And reader.GetDouble("total_achievement") < reader2.GetDouble("sampai_range_achievement") Then
                                            ' The inner Select has no Case Else, so a scheme row
                                            ' whose operator text is none of the five adds
                                            ' nothing, and the scan moves on to the next row.
                                            Select Case reader2.GetString("operator")
                                                Case "<"
                                                    ' The bonus is added only when the percentage lies
                                                    ' strictly between mulai_achievement and
                                                    ' sampai_achievement, for example 250 between 200
                                                    ' and 300.
                                                    If total_achievement_presentage > reader2.GetDouble("mulai_achievement") And total_achievement_presentage < reader2.GetDouble("sampai_achievement") Then
                                                        ' A matching bonus fills cell 3 with the formatted
                                                        ' bonus and cells 4 to 8 with blanks. That brings
                                                        ' the row to nine cells and its cell count above
                                                        ' three.
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    ' Exit While leaves the reader2 loop, not the outer
                                                    ' loops. The scan of scheme rows stops at the first
                                                    ' row whose amount band and percentage test both
                                                    ' match. Only one scheme row can ever add a bonus,
                                                    ' and the order MySQL returns the rows in decides
                                                    ' which one is tried first.
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">"
                                                    ' The one-sided ">" test ignores mulai_achievement.
                                                    ' A percentage of 250 passes against a
                                                    ' sampai_achievement of 200.
                                                    If total_achievement_presentage > reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    ' When the percentage test fails, the row still has
                                                    ' three cells. Exit While is not taken, and the next
                                                    ' scheme row is tried.
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "<="
                                                    ' The "<=" test includes both ends, so a percentage
                                                    ' of exactly 200 passes when mulai_achievement is
                                                    ' 200.
                                                    If total_achievement_presentage >= reader2.GetDouble("mulai_achievement") And total_achievement_presentage <= reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">="
                                                    ' The ">=" test includes sampai_achievement itself,
                                                    ' so 200 passes against 200.
                                                    If total_achievement_presentage >= reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "="
                                                    ' The "=" test compares the Double percentage for
                                                    ' exact equality with sampai_achievement. An amount
                                                    ' of 2000000 gives exactly 200, which matches 200.
                                                    If total_achievement_presentage = reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                            End Select
                                        End If
                                    Case ">"
                                        ' For operator_range ">", only sampai_range_achievement
                                        ' matters. An amount above it passes, whatever
                                        ' mulai_range_achievement holds.
                                        If reader.GetDouble("total_achievement") > reader2.GetDouble("sampai_range_achievement") Then
                                            Select Case reader2.GetString("operator")
                                                Case "<"
                                                    If total_achievement_presentage > reader2.GetDouble("mulai_achievement") And total_achievement_presentage < reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">"
                                                    If total_achievement_presentage > reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "<="
                                                    If total_achievement_presentage >= reader2.GetDouble("mulai_achievement") And total_achievement_presentage <= reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">="
                                                    ' For example, an amount of 4000000 above a
                                                    ' sampai_range_achievement of 3000000 gives a
                                                    ' percentage of 400, which passes a ">=" test
                                                    ' against a sampai_achievement of 300.
                                                    If total_achievement_presentage >= reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "="
                                                    If total_achievement_presentage = reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                            End Select
                                        End If
                                    Case "<="
                                        ' For example, with "<=" and a range of 1000000 to
                                        ' 3000000, an amount of 2500000 passes and its percentage
                                        ' is 250. An operator ">=" with sampai_achievement 200
                                        ' then adds that row's bonus.
                                        If reader.GetDouble("total_achievement") >= reader2.GetDouble("mulai_range_achievement") And reader.GetDouble("total_achievement") <= reader2.GetDouble("sampai_range_achievement") Then
                                            Select Case reader2.GetString("operator")
                                                Case "<"
                                                    If total_achievement_presentage > reader2.GetDouble("mulai_achievement") And total_achievement_presentage < reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">"
                                                    If total_achievement_presentage > reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "<="
                                                    If total_achievement_presentage >= reader2.GetDouble("mulai_achievement") And total_achievement_presentage <= reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">="
                                                    If total_achievement_presentage >= reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "="
                                                    If total_achievement_presentage = reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                            End Select
                                        End If
                                    Case ">="
                                        ' For operator_range ">=", an amount equal to
                                        ' sampai_range_achievement already passes, for example
                                        ' 3000000 against 3000000.
                                        If reader.GetDouble("total_achievement") >= reader2.GetDouble("sampai_range_achievement") Then
                                            Select Case reader2.GetString("operator")
                                                Case "<"
                                                    ' Within the ">=" range the five percentage tests
                                                    ' are the same as in the other ranges. Only the
                                                    ' amount test above differs.
                                                    If total_achievement_presentage > reader2.GetDouble("mulai_achievement") And total_achievement_presentage < reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">"
                                                    If total_achievement_presentage > reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "<="
                                                    If total_achievement_presentage >= reader2.GetDouble("mulai_achievement") And total_achievement_presentage <= reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">="
                                                    If total_achievement_presentage >= reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "="
                                                    If total_achievement_presentage = reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                            End Select
                                        End If
                                    Case "="

                                        ' For operator_range "=", the amount must equal one of the
                                        ' two ends exactly. A value strictly between them does not
                                        ' pass.
                                        If reader.GetDouble("total_achievement") = reader2.GetDouble("mulai_range_achievement") Or reader.GetDouble("total_achievement") = reader2.GetDouble("sampai_range_achievement") Then

                                            Select Case reader2.GetString("operator")
                                                Case "<"
                                                    ' After an exact amount match, the strict percentage
                                                    ' test still applies. For an amount of 1000000, the
                                                    ' percentage is 100.
                                                    If total_achievement_presentage > reader2.GetDouble("mulai_achievement") And total_achievement_presentage < reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">"
                                                    If total_achievement_presentage > reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "<="
                                                    If total_achievement_presentage >= reader2.GetDouble("mulai_achievement") And total_achievement_presentage <= reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">="
                                                    If total_achievement_presentage >= reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "="
                                                    If total_achievement_presentage = reader2.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total = total + reader2.GetDouble("bonus")
                                                    End If
                                                    ketemu3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                            End Select
                                        End If
                                End Select
                            End While
                            ' If no scheme row added a bonus, the row still has three cells. Six
                            ' blanks bring it to nine, and its bonus cell 3 stays empty.
                            If item.SubItems.Count = 3 Then
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")

                            End If
                            If ketemu2 = False Then
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")

                            End If
                            ' reader2 and conn2 are closed after the scan so the next verificator
                            ' can reuse conn2.
                            reader2.Close()
                            command2.Dispose()

                            conn2.Close()
                        End While

                        ' When there are no receipts, the row shows "0" for both achievement and
                        ' bonus. The summary copy from cell 3 then gets "0" instead of a blank.
                        If hasil_ketemu = False Then
                            ' i is raised for the fallback row, so Items(i) points at it for the
                            ' ListView2 copy below.
                            i = i + 1
                            item = ListView1.Items.Add(reader3.GetString("kode_verificator"))
                            item.SubItems.Add(reader3.GetString("nama_verificator"))
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")

                        End If
                        If ListView2.Items.Count <> 0 Then
                            If x = 3 Then
                                ' When bonus created the rows earlier in this section, each
                                ' further verificator gets a new ListView2 row with its bonus in
                                ' column 4.
                                item2 = ListView2.Items.Add(reader3.GetString("kode_verificator"))
                                item2.SubItems.Add(reader3.GetString("nama_verificator"))
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                ' Items(i) is the last row added for this verificator. That is
                                ' either the achievement row or the fallback "0" row. Cell 3 of
                                ' that row is its bonus, which is copied into ListView2 column 4.
                                item2.SubItems.Add(ListView1.Items(i).SubItems(3).Text)
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")

                            Else
                                For sw = 0 To ListView2.Items.Count - 1
                                    If ListView2.Items(sw).Text = reader3.GetString("kode_verificator") Then
                                        ' Column 4 receives the bonus from cell 3 of the
                                        ' verificator's last ListView1 row.
                                        ListView2.Items(sw).SubItems(4).Text = ListView1.Items(i).SubItems(3).Text
                                        ' Column 5 takes cell 4 of that row. Every bonus row
                                        ' leaves cell 4 blank, so column 5 ends as "0" after the
                                        ' final totalling.
                                        ListView2.Items(sw).SubItems(5).Text = ListView1.Items(i).SubItems(4).Text

                                    End If
                                Next

                            End If

                        Else

                            ' With ListView2 still empty, bonus creates the rows itself, with
                            ' columns 2 and 3 blank.
                            item2 = ListView2.Items.Add(reader3.GetString("kode_verificator"))
                            item2.SubItems.Add(reader3.GetString("nama_verificator"))
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add(ListView1.Items(i).SubItems(3).Text)
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            ' Setting x to 3 lets later verificators in this section add their
                            ' rows directly instead of searching.
                            x = 3

                        End If
                        ' The achievement reader on conn is closed only after the copy to
                        ' ListView2. conn is then closed for the next verificator.
                        reader.Close()
                        command.Dispose()
                        conn.Close()
                        total = 0
                        total_achievement = 0
                    End While

                    reader3.Close()
                    command3.Dispose()
                    conn3.Close()

                Else
                    ' This is the single-verificator bonus. The rules are the same as in the "all"
                    ' branch, but the code and name are taken from ComboBox1.
                    hasil_ketemu = False
                    If conn.State = ConnectionState.Open Then Else conn.Open()
                    commandsql = "select verificator_code, sum(b.pay) as total_achievement  from billing a, billing_detail b where a.nomor_sales_order = b.nomor_sales_order and month(b.collection_date) = @bulan and year(b.collection_date) = @tahun and b.lhi_no <> '' and b.pay = b.kredit and b.verificator_code = @kode and b.installment = 1 group by verificator_code"
                    ' In single mode the achievement query still runs on conn and the scheme rows
                    ' on conn2. No conn3 reader is open.
                    command = New MySqlCommand(commandsql, conn)
                    command.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                    command.Parameters.AddWithValue("@tahun", TextBox2.Text)
                    ' The code from ComboBox1 filters billing_detail, so at most one summed row
                    ' comes back.
                    command.Parameters.AddWithValue("@kode", Split(ComboBox1.Text, " - ")(0))
                    reader = command.ExecuteReader
                    While reader.Read
                        hasil_ketemu = True
                        ' i is raised before the achievement row for the selected verificator.
                        i = i + 1
                        item = ListView1.Items.Add(Split(ComboBox1.Text, " - ")(0))

                        item.SubItems.Add(Split(ComboBox1.Text, " - ")(1))

                        item.SubItems.Add(format_currency(reader.GetString("total_achievement")))
                        ' The scaling is the same as in "all" mode. For example, 1200000 gives
                        ' 120.
                        total_achievement_presentage = (reader.GetString("total_achievement") / 1000000) * 100
                        ''----------------------------------------------

                        If conn2.State = ConnectionState.Open Then Else conn2.Open()
                        Dim ketemu2 As Boolean = False

                        commandsql = "select * from scheme_bonus_verifikator where bonus_number = @nomor "

                        ' The scheme rows of the ComboBox7 number are scanned once for the single
                        ' verificator.
                        command2 = New MySqlCommand(commandsql, conn2)
                        command2.Parameters.AddWithValue("@nomor", ComboBox7.Text)
                        reader2 = command2.ExecuteReader
                        While reader2.Read
                            ketemu2 = True
                            ketemu3 = False

                            Select Case reader2.GetString("operator_range")
                                Case "<"
                                    ' The band is strict, as in "all" mode: the amount must be
                                    ' above mulai_range_achievement and below
                                    ' sampai_range_achievement.
                                    If reader.GetDouble("total_achievement") > reader2.GetDouble("mulai_range_achievement") And reader.GetDouble("total_achievement") < reader2.GetDouble("sampai_range_achievement") Then
                                        Select Case reader2.GetString("operator")
                                            Case "<"
                                                If total_achievement_presentage > reader2.GetDouble("mulai_achievement") And total_achievement_presentage < reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                ' Exit While leaves only the scheme loop, and only
                                                ' once a bonus has been written.
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">"
                                                If total_achievement_presentage > reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "<="
                                                If total_achievement_presentage >= reader2.GetDouble("mulai_achievement") And total_achievement_presentage <= reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">="
                                                If total_achievement_presentage >= reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "="
                                                If total_achievement_presentage = reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                        End Select
                                    End If
                                Case ">"
                                    ' The one-sided range checks the amount against
                                    ' sampai_range_achievement only.
                                    If reader.GetDouble("total_achievement") > reader2.GetDouble("sampai_range_achievement") Then
                                        Select Case reader2.GetString("operator")
                                            Case "<"
                                                If total_achievement_presentage > reader2.GetDouble("mulai_achievement") And total_achievement_presentage < reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">"
                                                If total_achievement_presentage > reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "<="
                                                ' The inclusive percentage test accepts values equal
                                                ' to mulai_achievement or sampai_achievement.
                                                If total_achievement_presentage >= reader2.GetDouble("mulai_achievement") And total_achievement_presentage <= reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">="
                                                If total_achievement_presentage >= reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "="
                                                If total_achievement_presentage = reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                        End Select
                                    End If
                                Case "<="
                                    ' The inclusive band accepts amounts equal to either end.
                                    If reader.GetDouble("total_achievement") >= reader2.GetDouble("mulai_range_achievement") And reader.GetDouble("total_achievement") <= reader2.GetDouble("sampai_range_achievement") Then
                                        Select Case reader2.GetString("operator")
                                            Case "<"
                                                If total_achievement_presentage > reader2.GetDouble("mulai_achievement") And total_achievement_presentage < reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">"
                                                If total_achievement_presentage > reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "<="
                                                If total_achievement_presentage >= reader2.GetDouble("mulai_achievement") And total_achievement_presentage <= reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">="
                                                If total_achievement_presentage >= reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "="
                                                If total_achievement_presentage = reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                        End Select
                                    End If
                                Case ">="
                                    ' An amount at or above sampai_range_achievement passes this
                                    ' range.
                                    If reader.GetDouble("total_achievement") >= reader2.GetDouble("sampai_range_achievement") Then
                                        Select Case reader2.GetString("operator")
                                            Case "<"
                                                If total_achievement_presentage > reader2.GetDouble("mulai_achievement") And total_achievement_presentage < reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">"
                                                If total_achievement_presentage > reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "<="
                                                ' As elsewhere, a failing percentage test leaves
                                                ' three cells and the scan continues.
                                                If total_achievement_presentage >= reader2.GetDouble("mulai_achievement") And total_achievement_presentage <= reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">="
                                                If total_achievement_presentage >= reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "="
                                                If total_achievement_presentage = reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                        End Select
                                    End If
                                Case "="

                                    ' Only an amount exactly equal to one end passes the "="
                                    ' range.
                                    If reader.GetDouble("total_achievement") = reader2.GetDouble("mulai_range_achievement") Or reader.GetDouble("total_achievement") = reader2.GetDouble("sampai_range_achievement") Then

                                        Select Case reader2.GetString("operator")
                                            Case "<"
                                                If total_achievement_presentage > reader2.GetDouble("mulai_achievement") And total_achievement_presentage < reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">"
                                                If total_achievement_presentage > reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "<="
                                                If total_achievement_presentage >= reader2.GetDouble("mulai_achievement") And total_achievement_presentage <= reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">="
                                                If total_achievement_presentage >= reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "="
                                                If total_achievement_presentage = reader2.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total = total + reader2.GetDouble("bonus")
                                                End If
                                                ketemu3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                        End Select
                                    End If
                            End Select
                        End While
                        ' A scan that found no match leaves three cells, and six blanks complete
                        ' the row.
                        If item.SubItems.Count = 3 Then
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")

                        End If
                        If ketemu2 = False Then
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                        End If
                        reader2.Close()
                        command2.Dispose()
                        conn2.Close()
                    End While
                    ' With no receipts for the selected verificator, a "0" row is added instead,
                    ' and i is raised to point at it.
                    If hasil_ketemu = False Then
                        i = i + 1
                        item = ListView1.Items.Add(Split(ComboBox1.Text, " - ")(0))

                        item.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                        item.SubItems.Add("0")
                        item.SubItems.Add("0")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")

                    End If
                    ' These are the same ListView2 rules, with the bonus in column 4 taken from
                    ' cell 3 of the last row added.
                    If ListView2.Items.Count <> 0 Then
                        If x = 3 Then
                            item2 = ListView2.Items.Add(Split(ComboBox1.Text, " - ")(0))

                            item2.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            ' Column 4 receives cell 3 of the last ListView1 row, which holds the
                            ' bonus, a blank or "0".
                            item2.SubItems.Add(ListView1.Items(i).SubItems(3).Text)
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")

                        Else
                            For sw = 0 To ListView2.Items.Count - 1
                                If ListView2.Items(sw).Text = Split(ComboBox1.Text, " - ")(0) Then
                                    ' The existing row for this code gets the bonus in column 4.
                                    ListView2.Items(sw).SubItems(4).Text = ListView1.Items(i).SubItems(3).Text
                                    ListView2.Items(sw).SubItems(5).Text = ListView1.Items(i).SubItems(4).Text

                                End If
                            Next

                        End If

                    Else

                        item2 = ListView2.Items.Add(Split(ComboBox1.Text, " - ")(0))

                        item2.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add(ListView1.Items(i).SubItems(3).Text)
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        x = 3

                    End If
                    reader.Close()
                    command.Dispose()
                    conn.Close()

                    total = 0
                    total_achievement = 0
                End If
                ' The blank row closes the bonus section with nine empty cells, and i is raised
                ' twice, as in the other sections.
                i = i + 1
                item = ListView1.Items.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                i = i + 1
            End If
        End If
        ' Every summary row is totalled into column 9. Empty amount cells become "0" first, so Int
        ' always gets a number. Dots are removed before Int, on the basis that the cells hold
        ' whole amounts grouped with dots. For example, "60.000" + "15.000" + "250.000" gives
        ' 325000. Only columns 2 to 8 are added.
        If ListView2.Items.Count <> 0 Then
            ' i is reused as the loop index. Every section is finished at this point, so its
            ' row-tracking role has ended.
            For i = 0 To ListView2.Items.Count - 1
                Dim hasil As Double = 0
                ' Empty cells are overwritten with "0" in the list itself, so the printed summary
                ' shows 0 rather than a blank.
                If ListView2.Items(i).SubItems(2).Text = "" Then ListView2.Items(i).SubItems(2).Text = "0"
                If ListView2.Items(i).SubItems(3).Text = "" Then ListView2.Items(i).SubItems(3).Text = "0"
                If ListView2.Items(i).SubItems(4).Text = "" Then ListView2.Items(i).SubItems(4).Text = "0"
                If ListView2.Items(i).SubItems(5).Text = "" Then ListView2.Items(i).SubItems(5).Text = "0"
                If ListView2.Items(i).SubItems(6).Text = "" Then ListView2.Items(i).SubItems(6).Text = "0"
                If ListView2.Items(i).SubItems(7).Text = "" Then ListView2.Items(i).SubItems(7).Text = "0"
                If ListView2.Items(i).SubItems(8).Text = "" Then ListView2.Items(i).SubItems(8).Text = "0"
                ' Int converts each text to a number once the dots are gone, dropping any
                ' fraction.
                hasil = Int(Replace(ListView2.Items(i).SubItems(2).Text, ".", "")) + Int(Replace(ListView2.Items(i).SubItems(3).Text, ".", "")) + Int(Replace(ListView2.Items(i).SubItems(4).Text, ".", "")) + Int(Replace(ListView2.Items(i).SubItems(5).Text, ".", "")) + Int(Replace(ListView2.Items(i).SubItems(6).Text, ".", "")) + Int(Replace(ListView2.Items(i).SubItems(7).Text, ".", "")) + Int(Replace(ListView2.Items(i).SubItems(8).Text, ".", ""))
                ' The sum is formatted and written to column 9, the Total column.
                ListView2.Items(i).SubItems(9).Text = format_currency(hasil)
            Next
        End If
        Finally
            ' Only readers that are still open are closed. The connections are left as they are.
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
            If reader2 IsNot Nothing AndAlso Not reader2.IsClosed Then reader2.Close()
            If reader3 IsNot Nothing AndAlso Not reader3.IsClosed Then reader3.Close()
        End Try

    End Sub


    Private Sub ListView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        If ListView1.Items.Count = 0 Then Exit Sub
        If ListView1.SelectedItems.Count = 0 Then Exit Sub

    End Sub

    ''' <summary>
    ''' This prints ListView1 or ListView2 after asking for a layout. An empty value means the
    ''' choice dialog was closed without picking.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Nothing happens when ListView1 is empty. Button1 fills ListView2 only alongside
        ' ListView1.
        If ListView1.Items.Count <> 0 Then
            Dim pilihan_cetak As New pilihan_cetak
            pilihan_cetak.RadioButton1.Text = "Show Detail"
            pilihan_cetak.RadioButton2.Text = "Not Show Detail"
            ' ShowDialog blocks until the choice dialog closes, and its value is read afterwards.
            pilihan_cetak.ShowDialog()
            Dim tab As DataTable
            Dim i As Integer
            Dim n As Integer
            Dim row As DataRow

            If pilihan_cetak.value <> "" Then
                ' Value "1" prints every ListView1 row, including the title, header and blank
                ' rows, into the nine string columns Field1 to Field9 that the report reads.
                If pilihan_cetak.value = "1" Then
                    ' Value "1" uses this report class with the full ListView1 listing.
                    Dim report As New incentive_bonus_colection_cetak()
                    row = Nothing
                    Dim dts As New DataSet
                    Dim dtc As DataColumnCollection
                    Dim item As ListViewItem
                    'Membuat Nama DataTable 
                    dts.Tables.Add("ListViewData")

                    'Memanggil Struktur Collection dari DataTable
                    dtc = dts.Tables(0).Columns

                    'Menambah Kolom Baru Pada DataSet
                    dtc.Add("Field1", Type.GetType("System.String"))
                    dtc.Add("Field2", Type.GetType("System.String"))
                    dtc.Add("Field3", Type.GetType("System.String"))
                    dtc.Add("Field4", Type.GetType("System.String"))
                    dtc.Add("Field5", Type.GetType("System.String"))
                    dtc.Add("Field6", Type.GetType("System.String"))
                    dtc.Add("Field7", Type.GetType("System.String"))
                    dtc.Add("Field8", Type.GetType("System.String"))
                    dtc.Add("Field9", Type.GetType("System.String"))
                    dtc = Nothing

                    ' Rows are copied in list order, so the report keeps the section layout of
                    ' title, header, detail, total and blank rows.
                    For Each item In ListView1.Items
                        row = dts.Tables(0).NewRow()

                        row(0) = item.SubItems(0).Text
                        row(1) = item.SubItems(1).Text
                        row(2) = item.SubItems(2).Text
                        row(3) = item.SubItems(3).Text
                        row(4) = item.SubItems(4).Text
                        row(5) = item.SubItems(5).Text
                        row(6) = item.SubItems(6).Text
                        row(7) = item.SubItems(7).Text
                        row(8) = item.SubItems(8).Text
                        dts.Tables(0).Rows.Add(row)

                    Next
                    ' The DataSet becomes the report's data source before the title text is
                    ' changed and the viewer is opened.
                    report.SetDataSource(dts)
                    Dim oText As CrystalDecisions.CrystalReports.Engine.TextObject
                    ' The report must contain a text object named "text4", or Item throws before
                    ' anything is shown.
                    oText = report.ReportDefinition.ReportObjects.Item("text4")
                    oText.Text = "Incentive and Bonus Verifikator"
                    ' form_cetak is shown modally, so the DataSet is disposed only after the
                    ' viewer closes.
                    form_cetak.CrystalReportViewer2.ReportSource = report
                    form_cetak.ShowDialog()
                    dts.Dispose()
                    dts = Nothing


                ElseIf pilihan_cetak.value = "2" Then
                    ' For value "2", an empty ListView2 means nothing is printed and no message is
                    ' shown.
                    If ListView2.Items.Count <> 0 Then
                        ' The summary uses a different report class, fed from ListView2.
                        Dim report As New incentive_bonus_collection_detail_cetak()
                        row = Nothing
                        Dim dts As New DataSet
                        Dim dtc As DataColumnCollection
                        Dim item As ListViewItem
                        'Membuat Nama DataTable 
                        dts.Tables.Add("ListViewData")

                        'Memanggil Struktur Collection dari DataTable
                        dtc = dts.Tables(0).Columns

                        'Menambah Kolom Baru Pada DataSet
                        dtc.Add("Field1", Type.GetType("System.String"))
                        dtc.Add("Field2", Type.GetType("System.String"))
                        dtc.Add("Field3", Type.GetType("System.String"))
                        dtc.Add("Field4", Type.GetType("System.String"))
                        dtc.Add("Field5", Type.GetType("System.String"))
                        dtc.Add("Field6", Type.GetType("System.String"))
                        dtc.Add("Field7", Type.GetType("System.String"))
                        dtc.Add("Field8", Type.GetType("System.String"))
                        dtc.Add("Field9", Type.GetType("System.String"))
                        ' Field10 holds column 9, the total.
                        dtc.Add("Field10", Type.GetType("System.String"))
                        dtc = Nothing

                        ' Every ListView2 row has ten cells, because each place in Button1 that
                        ' creates one adds nine subitems after the code. SubItems(9) therefore
                        ' exists.
                        For Each item In ListView2.Items
                            row = dts.Tables(0).NewRow()

                            row(0) = item.SubItems(0).Text
                            row(1) = item.SubItems(1).Text
                            row(2) = item.SubItems(2).Text
                            row(3) = item.SubItems(3).Text
                            row(4) = item.SubItems(4).Text
                            row(5) = item.SubItems(5).Text
                            row(6) = item.SubItems(6).Text
                            row(7) = item.SubItems(7).Text
                            row(8) = item.SubItems(8).Text
                            row(9) = item.SubItems(9).Text
                            dts.Tables(0).Rows.Add(row)

                        Next
                        report.SetDataSource(dts)
                        Dim oText As CrystalDecisions.CrystalReports.Engine.TextObject
                        oText = report.ReportDefinition.ReportObjects.Item("text4")
                        oText.Text = "Incentive and Bonus Verifikator"
                        form_cetak.CrystalReportViewer2.ReportSource = report
                        form_cetak.ShowDialog()
                        dts.Dispose()
                        dts = Nothing


                    End If
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' This moves back one page, never before offset 0. For example, offset 200 becomes 100 and the
    ''' end becomes 200. The page is then reloaded and the count query refreshes the buttons.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        If (limit_awal - interval) >= 0 Then
            limit_awal = limit_awal - interval
            ' The end is recomputed as the offset plus one page, so after the move it sits on a
            ' page boundary.
            limit_akhir = limit_awal + interval

        Else
            ' An offset that would drop below zero is clamped to the first page.
            limit_awal = 0
            limit_akhir = interval
        End If

        Dim commandsql As String
        ' MySQL reads LIMIT a,b as offset a and row count b.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        ' The page query runs before the count query, so the label and buttons are set from the
        ' new offsets. commandsql_umum must return the columns the "select" case reads, such as
        ' code_2in1 and nama_2in1.
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' This moves forward a full page when one fits. Otherwise the end stops at jumlah_record. For
    ''' example, with 250 rows and an end of 200, 300 is past 250, so the end becomes 250 and the
    ''' offset 200.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        If (limit_akhir + interval) <= jumlah_record Then
            limit_akhir = limit_akhir + interval

            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            ' When a full page would pass the count, the offset still moves forward one page from
            ' where it was.
            limit_awal = limit_awal + interval
        End If
        Dim commandsql As String
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        ' As in previous1, the page loads first and the navigasi count then sets the label and
        ' buttons.
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        ' first1 resets to offset 0, with the end at one page.
        limit_awal = 0
        limit_akhir = interval

        Dim commandsql As String
        ' limit_akhir equals interval here, so the row count matches one page.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' The offset is the start of the last page, a multiple of the page size below the count. For
    ''' example, 250 rows gives 200, and 200 rows gives 100. The row count passed is jumlah_record,
    ''' and MySQL returns only the rows that remain after the offset.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        If (jumlah_record - interval) > 0 Then
            ' For example, 101 rows give ((101 - 1) \ 100) * 100 = 100, so the last page starts at
            ' row 101 and holds one row.
            limit_awal = ((jumlah_record - 1) \ interval) * interval
        Else
            ' With one page of rows or fewer, the last page is the first page.
            limit_awal = 0
        End If

        limit_akhir = jumlah_record
        Dim commandsql As String
        ' The row count passed is the full jumlah_record. For 250 rows the clause is "limit
        ' 200,250", which returns the 50 remaining rows.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' This builds "yyyy-MM-dd HH:mm:ss" text from a date. One-digit parts gain a leading zero, so
    ''' month 3 becomes "03" and hour 9 becomes "09". The year is used as is. A string input is
    ''' turned into a Date using the current culture.
    ''' </summary>
    Function toSQLDate(ByVal dateInput)
        Dim year1 As String
        Dim month1 As String
        Dim day1 As String
        Dim hour1 As String
        Dim minute1 As String
        Dim second1 As String
        ' Year, Month, Day, Hour, Minute and Second all read the same input. Each numeric result
        ' is turned into text when it is stored in a String variable.
        year1 = Year(dateInput)
        month1 = Month(dateInput)
        day1 = Microsoft.VisualBasic.Day(dateInput)
        hour1 = Hour(dateInput)
        minute1 = Minute(dateInput)
        second1 = Second(dateInput)
        ' Padding goes by text length, so a one-digit value such as 7 becomes "07", while 10 and
        ' above stay as they are.
        If Len(hour1) = 1 Then
            hour1 = "0" & hour1
        ElseIf Len(hour1) = 0 Then
            hour1 = "00"
        End If

        If Len(minute1) = 1 Then
            minute1 = "0" & minute1
        ElseIf Len(minute1) = 0 Then
            minute1 = "00"
        End If

        If Len(second1) = 1 Then
            second1 = "0" & second1
        ElseIf Len(second1) = 0 Then
            second1 = "00"
        End If

        If Len(day1) = 1 Then
            day1 = "0" & day1

        ElseIf Len(day1) = 0 Then
            day1 = "00"
        End If

        If Len(month1) = 1 Then
            month1 = "0" & month1

        ElseIf Len(month1) = 0 Then
            month1 = "00"
        End If
        ' The parts are joined with "-" between the date parts, a space, and ":" between the time
        ' parts. For a four-digit year, this gives nineteen characters.
        toSQLDate = CStr(year1) & "-" & CStr(month1) & "-" & CStr(day1) & " " & hour1 & ":" & minute1 & ":" & second1
        toSQLDate = toSQLDate
        Return toSQLDate
    End Function

    ''' <summary>
    ''' This is the same as toSQLDate but returns only "yyyy-MM-dd".
    ''' </summary>
    Function toSQLDate2(ByVal dateInput)
        Dim year1 As String
        Dim month1 As String
        Dim day1 As String
        Dim hour1 As String
        Dim minute1 As String
        Dim second1 As String
        year1 = Year(dateInput)
        month1 = Month(dateInput)
        day1 = Microsoft.VisualBasic.Day(dateInput)
        hour1 = Hour(dateInput)
        minute1 = Minute(dateInput)
        second1 = Second(dateInput)
        If Len(hour1) = 1 Then
            hour1 = "0" & hour1
        ElseIf Len(hour1) = 0 Then
            hour1 = "00"
        End If

        If Len(minute1) = 1 Then
            minute1 = "0" & minute1
        ElseIf Len(minute1) = 0 Then
            minute1 = "00"
        End If

        If Len(second1) = 1 Then
            second1 = "0" & second1
        ElseIf Len(second1) = 0 Then
            second1 = "00"
        End If

        If Len(day1) = 1 Then
            day1 = "0" & day1

        ElseIf Len(day1) = 0 Then
            day1 = "00"
        End If

        If Len(month1) = 1 Then
            month1 = "0" & month1

        ElseIf Len(month1) = 0 Then
            month1 = "00"
        End If
        ' For a four-digit year the result is ten characters.
        toSQLDate2 = CStr(year1) & "-" & CStr(month1) & "-" & CStr(day1)
        toSQLDate2 = toSQLDate2
        Return toSQLDate2
    End Function

    ''' <summary>
    ''' This rebuilds the columns on resize so widths follow the form. Only the columns are cleared,
    ''' so the rows already listed stay.
    ''' </summary>
    Private Sub report_actual_of_sales_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' This returns the number of distinct product codes followed directly by the codes joined with
    ''' "|". For example, two codes A1 and B2 give "2A1|B2", with no separator after the count.
    ''' </summary>
    Function checking_product(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim commandsql, hasil As String
        Dim reader As MySqlDataReader
        Dim i As Integer
        hasil = ""
        ' The start and end are formatted by toSQLDate and placed in quotes inside the SQL text.
        ' Both bounds are inclusive.
        commandsql = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"
        ' This function neither opens nor closes conn, so the caller must have it open and free of
        ' other readers.
        Dim command As New MySqlCommand(commandsql, conn)
        reader = command.ExecuteReader
        i = 0
        While reader.Read
            ' The first code is stored without a separator, and each later one is added after "|".
            If hasil = "" Then
                hasil = reader.GetString("product_code")
            Else
                hasil = hasil & "|" & reader.GetString("product_code")
            End If

            ' i counts the codes read and is written in front of the joined list on return.
            i = i + 1
        End While
        reader.Close()
        command.Dispose()

        ' With no rows the result is "0", since i is 0 and hasil is empty.
        Return i & hasil

    End Function

    ''' <summary>
    ''' This uses the same query and return format as checking_product.
    ''' </summary>
    Function checking_product_compound(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim commandsql, hasil As String
        Dim reader As MySqlDataReader
        Dim i As Integer
        hasil = ""
        commandsql = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"
        ' As in checking_product, conn must already be open and free of other readers.
        Dim command As New MySqlCommand(commandsql, conn)
        reader = command.ExecuteReader
        i = 0
        While reader.Read
            If hasil = "" Then
                hasil = reader.GetString("product_code")
            Else
                hasil = hasil & "|" & reader.GetString("product_code")
            End If

            i = i + 1
        End While
        reader.Close()
        command.Dispose()

        ' As in checking_product, the count is written directly before the codes, for example
        ' "1A1" for one code A1.
        Return i & hasil

    End Function

    ''' <summary>
    ''' This is the branch code used by the incentive lock check in Button1. It is set on load for
    ''' non-ADM users and from ComboBox2 for ADM.
    ''' </summary>
    Dim kode_branc As String
    ''' <summary>
    ''' This looks up kode_cabang for the chosen branch name. If several branches share the name,
    ''' the last row read wins. If none match, the previous code stays. Empty text clears it.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Dim commandsql As String
        Dim reader As MySqlDataReader
        ' An empty selection sets the branch code to an empty string rather than Nothing.
        If ComboBox2.Text = "" Then
            kode_branc = ""
        Else
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If

            commandsql = "select *from master_cabang where nama_cabang = @nama_cabang"
            Dim command As New MySqlCommand(commandsql, conn)
            ' The chosen name is bound as a parameter and compared with nama_cabang.
            command.Parameters.AddWithValue("@nama_cabang", ComboBox2.Text)
            reader = command.ExecuteReader

            Do While reader.Read
                kode_branc = reader.GetString("kode_cabang")

            Loop
            reader.Close()

            command.Dispose()
            ' conn is closed again after the lookup, once the reader is closed.
            conn.Close()
        End If
    End Sub

End Class
