' Lists rows of entry_post_verification_order whose status_post_verificator is '0' in a paged,
' checkable ListView and lets the user accept, reject or cancel them. Every SQL statement goes
' through execute_commandsql. It reconnects through konek_database and then, depending on its
' mode, fills the grid, reads a count, updates the paging toolbar or runs a statement that returns
' no rows. The load handler and refreshall build the shared commandsql_umum and
' commandsql_umumqount strings. The first, previous, next and last handlers page through those
' strings using limit_awal, limit_akhir and interval. Accepting sets status '1' and copies each
' eligible row into entry_deliveryman_assignment, reject and cancel set '2' and '3', and each
' action ends with refreshall so processed rows drop out of the list.
Imports MySql.Data.MySqlClient

Public Class process_post_verification_order_posting
    Dim item As ListViewItem
    Dim button, button_foto As Byte
    Dim id As String
    Dim cek_valid As Boolean
    ''' <summary>
    ''' Offset of the current page, used as the first LIMIT argument; first, previous, next and last
    ''' move it in steps of interval.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' End index of the current page, compared against jumlah_record to decide which navigation
    ''' buttons are enabled; the load handler replaces this 1 with interval before any query runs.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total row count from the last count or navigasi query; last1 and next1 compute from it, so
    ''' it must be current before they run.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Rows per page; most selects append LIMIT limit_awal,interval, while first1 and last1 pass
    ''' limit_akhir as the row count instead.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Select and count statements for the current branch filter, built in the load handler and
    ''' refreshall and reused unchanged by the navigation buttons.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    ''' <summary>
    ''' Reads the connection settings file, splits its text on '|' and passes fields 1 to 4 as
    ''' server, username, password and port to connect_database1; field 0 is not read. Returns False
    ''' when the file check fails, when its content reads back as "rusak", or when connecting fails.
    ''' </summary>
    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            If (baca_file_koneksi("vndlnx.dll") = "rusak") Then
                Return False
            End If
            'Mengecek file koneksi telah tersedia.
            Dim server, password, port, username As String
            server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
            username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
            password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
            port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
            If connect_database1(server, username, password, port) = True Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Enables the four action buttons unless the first '|' field of Menu_Utama.ButtonItem27.Tag is
    ''' "0", so a Tag of "0|1" disables them. Because it sets all four buttons either way, its
    ''' result overrides whatever entry_post_verification_order_Active_True set just before it.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem27.Tag, "|")(0) = "0" Then
            'User tidak memiliki hak akses untuk entry data
            yes1.Enabled = False
            yestoall1.Enabled = False
            reject.Enabled = False
            cancel1.Enabled = False

        Else
            yes1.Enabled = True
            yestoall1.Enabled = True
            reject.Enabled = True
            cancel1.Enabled = True

        End If
    End Function
    ''' <summary>
    ''' Disables the action buttons when the grid is empty, so an empty page cannot be processed,
    ''' and enables them otherwise; it ignores the user's rights, so autorisasi_user has to run
    ''' after it to apply them.
    ''' </summary>
    Public Function entry_post_verification_order_Active_True() As Boolean
        If ListView1.Items.Count = 0 Then
            yes1.Enabled = False
            yestoall1.Enabled = False
            reject.Enabled = False
            cancel1.Enabled = False
        Else

            yes1.Enabled = True
            yestoall1.Enabled = True
            reject.Enabled = True
            cancel1.Enabled = True


        End If
        ToolStrip3.Enabled = True

    End Function
    ''' <summary>
    ''' Rebuilds the 19 grid columns, sizing each as a percentage of the current ListView width. The
    ''' last eight use 0% so they stay hidden while still holding the address codes, delivery and SP
    ''' dates, dp and nomor_sales_order that the accept handlers read by index. This column order
    ''' must match the order in which execute_commandsql adds subitems and the indices used in yes1,
    ''' yestoall1 and the check handler.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        Dim my_columnheader As System.Windows.Forms.ColumnHeader
        my_columnheader = New System.Windows.Forms.ColumnHeader

        ' Clearing first keeps repeated calls, such as the one on every resize, from appending a
        ' second set of columns.
        ListView1.Columns.Clear()

        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.CheckBoxes = True
        ListView1.Columns.Add("Sales Order", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Code", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("SPV Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Coordinator code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Verificator Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collector Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Veri. Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Due Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Memo", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Note", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Status", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode provinsi", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode kabupaten", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode kecamatan", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode desa", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("deli date", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("sp date", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("dp", pengaturan(0), HorizontalAlignment.Left)
        ' As the last column, nomor_sales_order is located elsewhere as Columns.Count - 1, so no
        ' column may be added after it.
        ListView1.Columns.Add("nomor", pengaturan(0), HorizontalAlignment.Left)

        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function
    ''' <summary>
    ''' Converts a percentage to pixels of the current ListView width, truncated by Int; for a width
    ''' of 905, 10 gives 90 (90.5 truncated) and 0 gives a hidden column.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' Runs one SQL statement on a freshly reopened conn and returns "done", "fail" when
    ''' konek_database cannot connect, or, in count mode, the count as text. jenis_query selects the
    ''' handling: "select" reloads the grid, "count" stores the scalar in jumlah_record, "navigasi"
    ''' stores it and updates the paging label and buttons, and any other value (callers pass
    ''' "update" and "insert") just executes the statement.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim temp As String = ""
        Dim mysqlcmd_select_all As MySqlCommand
        Dim datareader As MySqlDataReader
        Dim hsl As String = ""
        ' Closing before reconnecting makes every call start from a closed connection, whatever
        ' state the previous call left it in.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            mysqlcmd_select_all = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ' The grid and the accept-all filter are both rebuilt from scratch, so they
                    ' describe only the page this query returns.
                    ListView1.Items.Clear()
                    select_nomor_all = ""
                    datareader = mysqlcmd_select_all.ExecuteReader()
                    Dim r As Integer = 0
                    While datareader.Read() = True
                        item = ListView1.Items.Add(datareader.GetString("no_order"))
                        item.SubItems.Add(datareader.GetString("customer_code"))
                        item.SubItems.Add(datareader.GetString("spv_code"))
                        item.SubItems.Add(datareader.GetString("coordinator_code"))
                        item.SubItems.Add(datareader.GetString("verificator_code"))
                        item.SubItems.Add(datareader.GetString("collector_code"))
                        ' The reader text is turned into a Date by Visual Basic's implicit
                        ' conversion, so veri_date must come back in a form the current culture
                        ' can read.
                        Dim x As Date = datareader.GetString("veri_date")
                        ' A year of 9998 is shown as 00/00/0000 and every other date is written
                        ' day first; this is the text the accept handlers and
                        ' ListView1_ItemChecked later compare and parse.
                        If x.Year = 9998 Then
                            item.SubItems.Add("00/00/0000")
                        Else
                            item.SubItems.Add(x.ToString("dd/MM/yyyy"))
                        End If
                        x = datareader.GetString("due_date")
                        If x.Year = 9998 Then
                            item.SubItems.Add("00/00/0000")
                        Else
                            item.SubItems.Add(x.ToString("dd/MM/yyyy"))
                        End If
                        item.SubItems.Add(datareader.GetString("memo_code"))
                        item.SubItems.Add(datareader.GetString("note"))
                        ' The queries this form builds select only '0' rows, so in practice every
                        ' row shows Process.
                        If datareader.GetString("status_post_verificator") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf datareader.GetString("status_post_verificator") = "1" Then
                            item.SubItems.Add("Accept")
                        ElseIf datareader.GetString("status_post_verificator") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf datareader.GetString("status_post_verificator") = "3" Then
                            item.SubItems.Add("Cancel")
                        End If
                        item.SubItems.Add(datareader.GetString("kode_provinsi"))
                        item.SubItems.Add(datareader.GetString("kode_kabupaten"))
                        item.SubItems.Add(datareader.GetString("kode_kecamatan"))
                        item.SubItems.Add(datareader.GetString("kode_desa"))
                        ' Delivery date, SP date and dp are kept as raw reader text, not
                        ' reformatted, so the accept handlers parse them as stored and compare the
                        ' SP date against 9998-12-31 as well as 00/00/0000.
                        item.SubItems.Add(datareader.GetString("deli_date"))
                        item.SubItems.Add(datareader.GetString("sp_date"))
                        item.SubItems.Add(datareader.GetString("dp"))
                        item.SubItems.Add(datareader.GetString("nomor_sales_order"))
                        ' The tag holds nomor_sales_order; r counts the rows added so far, so
                        ' Items(r) is the item just added and the next line sets the same tag
                        ' again.
                        item.Tag = datareader.GetString("nomor_sales_order")
                        ListView1.Items(r).Tag = datareader.GetString("nomor_sales_order")
                        ' Builds select_nomor_all, an OR chain of nomor_sales_order conditions for
                        ' rows that have a collector code and a veri date whose year is not 9998,
                        ' the same rows the accept handlers treat as eligible. With two eligible
                        ' rows A and B it becomes nomor_sales_order = 'A' or nomor_sales_order =
                        ' 'B', and the first eligible row gets no leading or.
                        x = datareader.GetString("veri_date")
                        If select_nomor_all = "" Then
                            If datareader.GetString("collector_code") = "" Or x.Year = 9998 Then

                            Else
                                select_nomor_all = select_nomor_all + " nomor_sales_order = '" & MySqlHelper.EscapeString(datareader.GetString("nomor_sales_order")) & "' "
                            End If
                        Else
                            If datareader.GetString("collector_code") = "" Or x.Year = 9998 Then

                            Else
                                select_nomor_all = select_nomor_all + " or nomor_sales_order = '" & MySqlHelper.EscapeString(datareader.GetString("nomor_sales_order")) & "' "
                            End If
                        End If


                        ' Even rows get a light blue background and odd rows white, the same
                        ' striping that ListView1_ColumnClick repaints after sorting.
                        If r Mod 2 = 0 Then
                            ListView1.Items(r).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(r).BackColor = Color.White
                        End If
                        r = r + 1
                    End While
                    datareader.Close()
                    mysqlcmd_select_all.Dispose()
                    hsl = "done"
                ' Str puts a leading space before a non-negative number, so a count of 42 returns
                ' " 42".
                Case "count"
                    jumlah_record = mysqlcmd_select_all.ExecuteScalar()
                    hsl = Str(jumlah_record)
                    mysqlcmd_select_all.Dispose()
                ' Sets the label as "first - last dari total" and enables the paging buttons from
                ' the total and the current window. With interval 100 and 250 rows: at limit_awal
                ' 0 and limit_akhir 100 the label is 1 - 100 dari 250 with only next and last
                ' enabled; at 100 and 200 it is 101 - 200 with all four enabled; at 200 and 250 it
                ' is 201 - 250 with only first and previous enabled.
                Case "navigasi"
                    jumlah_record = mysqlcmd_select_all.ExecuteScalar()
                    ' Reached when the total has dropped to or below the current offset, for
                    ' example after the last rows of a page were processed; with limit_awal 200
                    ' and 200 rows left the label reads 200 - 200 dari 200 and only first and
                    ' previous stay usable.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel4.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = (limit_awal > 0)
                        previous1.Enabled = (limit_awal > 0)
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record <= interval Then
                        ToolStripLabel4.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
                        ToolStripLabel4.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
                        If limit_awal = 0 Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        ElseIf jumlah_record = limit_akhir Then
                            first1.Enabled = True
                            previous1.Enabled = True
                            next1.Enabled = False
                            last1.Enabled = False
                        Else
                            first1.Enabled = True
                            previous1.Enabled = True
                            next1.Enabled = False
                            last1.Enabled = False
                        End If
                    ElseIf jumlah_record > limit_akhir Then
                        ToolStripLabel4.Text = (limit_awal + 1) & " - " & limit_akhir & " dari " & jumlah_record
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
                    mysqlcmd_select_all.Dispose()
                    hsl = "done"
                ' Used for update and insert statements: the reader is opened only to run the
                ' statement and is closed at once so that conn can be closed below.
                Case Else
                    datareader = mysqlcmd_select_all.ExecuteReader()
                    datareader.Close()
                    mysqlcmd_select_all.Dispose()
                    hsl = "done"
            End Select

            conn.Close()
            conn2.Close()
        Else
            hsl = "fail"
        End If
        Return hsl
    End Function
    ''' <summary>
    ''' Resets the form's Tag and KeyPreview when it closes, matching what the load handler sets.
    ''' </summary>
    Private Sub transaksi_entry_post_verification_order_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Tag = ""
        Me.KeyPreview = False
    End Sub

    Private Sub entry_post_verification_order_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then

        ElseIf e.KeyCode = Keys.F2 Then

        ElseIf e.KeyCode = Keys.F3 Then


        End If
    End Sub

    Private Sub transaksi_entry_post_verification_order_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Character 27 is Escape, so pressing Escape while the form receives key presses closes
        ' it.
        If e.KeyChar = Chr(27) Then
            Me.Close()
        End If


    End Sub
    ''' <summary>
    ''' OR-joined nomor_sales_order conditions for the eligible rows of the current page; it is
    ''' rebuilt on each select and used by yestoall1 as its update WHERE clause.
    ''' </summary>
    Dim select_nomor_all As String = ""
    ''' <summary>
    ''' Read once when the form is created; "ADM" lists every branch, and any other value restricts
    ''' rows to a nomor_sales_order that starts with that code and a hyphen.
    ''' </summary>
    Dim kode_branc As String = Menu_Utama.ToolStripStatusLabel5.Tag
    ''' <summary>
    ''' Sets the form size, builds the columns, loads the first page of status '0' rows for the
    ''' branch and then sets up the paging toolbar. The count query is set and run only when the
    ''' first select succeeds, so after a failed connection the navigation buttons keep whatever
    ''' state they already had.
    ''' </summary>
    Private Sub entry_post_verification_order_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        With Me
            .Height = 660
            .Width = 962
        End With
        button = 10
        DataGrid_datafield()
        limit_awal = 0
        ' limit_akhir starts at one full page so that the navigasi checks compare against the end
        ' of page one.
        limit_akhir = interval
        Dim sqlcommand As String
        If kode_branc = "ADM" Then
            commandsql_umum = "select * from entry_post_verification_order where status_post_verificator = '0' order by no_order asc"
        Else

            ' The branch code is escaped before it goes inside the quoted LIKE pattern; for a
            ' branch code B01 the condition is nomor_sales_order like 'B01-%'.
            commandsql_umum = "select * from entry_post_verification_order where nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc & "") & "-%' and status_post_verificator = '0' order by no_order asc"
        End If

        Me.Tag = ""
        Me.KeyPreview = False
        ' LIMIT offset,count: with interval 100 the first page is rows 0 to 99.
        sqlcommand = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(sqlcommand, "select", "") = "done" Then
            entry_post_verification_order_Active_True()
            If kode_branc = "ADM" Then
                commandsql_umumqount = "select count(*) from entry_post_verification_order where status_post_verificator = '0' order by no_order"
            Else

                commandsql_umumqount = "select count(*) from entry_post_verification_order where nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc & "") & "-%' and status_post_verificator = '0' order by no_order"
            End If
            execute_commandsql(commandsql_umumqount, "navigasi", "")
            autorisasi_user()
        Else
        End If
        ' Runs again outside the success branch so that the user's rights are applied even when
        ' loading failed.
        autorisasi_user()
        logging("Open form of process post verification order posting")
    End Sub

    ''' <summary>
    ''' Returns to offset 0 with limit_akhir equal to interval, so its LIMIT 0,100 matches the first
    ''' page the other handlers load.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        Dim sqlcommand As String
        sqlcommand = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(sqlcommand, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Accepts the checked rows one by one. Each checked row with a collector code and a veri date
    ''' gets status '1' and a new entry_deliveryman_assignment row, while checked rows missing
    ''' either are skipped without a message. The accepted order numbers are logged together, and
    ''' refreshall reloads the page, which no longer contains them.
    ''' </summary>
    Private Sub yes1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yes1.Click
        Dim strsql, datas As String
        datas = ""
        If ListView1.Items.Count = 0 Then

            Exit Sub
        End If
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        End If
        Dim plashscreen As New Class_splash
        plashscreen.ShowWaitScreen("Please Wait ")
        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Checked = True Then
                ' Index 5 is the collector code and 6 the veri date as shown in the grid; this is
                ' the same eligibility test as ListView1_ItemChecked and the select_nomor_all
                ' builder.
                If ListView1.Items(i).SubItems(5).Text = "" Or ListView1.Items(i).SubItems(6).Text = "" Or ListView1.Items(i).SubItems(6).Text = "00/00/0000" Then

                Else


                    ' The key comes from the hidden last column, nomor_sales_order, not from the
                    ' visible order number in the item text.
                    strsql = "update entry_post_verification_order set status_post_verificator = '1' where nomor_sales_order = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text) & "'"
                    execute_commandsql(strsql, "update", "")
                    Dim due_date_hitung As Date

                    ' A due date shown as 00/00/0000 is replaced with 30 days after the veri date,
                    ' or with 30 days after the SP date or after today when the veri date is also
                    ' 00/00/0000; any other displayed due date is kept. For rows that passed the
                    ' check above the veri date is set, so the result is the veri date plus 30
                    ' days.
                    If ListView1.Items(i).SubItems(7).Text = "00/00/0000" Then


                        If ListView1.Items(i).SubItems(6).Text = "00/00/0000" Then

                            If ListView1.Items(i).SubItems(16).Text = "00/00/0000" Or ListView1.Items(i).SubItems(16).Text = "9998-12-31" Then
                                Dim temptanggal As Date = DateTime.Parse(Date.Now)
                                due_date_hitung = temptanggal.AddDays(30)

                            Else
                                Dim temptanggal As Date = DateTime.Parse(ListView1.Items(i).SubItems(16).Text)
                                due_date_hitung = temptanggal.AddDays(30)

                            End If
                        Else
                            Dim temptanggal As Date = DateTime.Parse(ListView1.Items(i).SubItems(6).Text)
                            due_date_hitung = temptanggal.AddDays(30)
                        End If
                    Else
                        ' DateTime.Parse reads the dd/MM/yyyy text with the current culture, so
                        ' this day-first text parses correctly only where that culture reads day
                        ' before month.
                        due_date_hitung = DateTime.Parse(ListView1.Items(i).SubItems(7).Text)
                    End If
                    ' Copies the row into entry_deliveryman_assignment with
                    ' status_deliveryman_assignment '0' and empty deliveryman_code, helper_code,
                    ' truck_number, no_spb, no_ro and note. Text values are escaped with
                    ' MySqlHelper.EscapeString, dates go through toSQLDate, and dp goes through
                    ' angka_sql and is inserted unquoted; the indices 1 to 17 follow the column
                    ' order built in DataGrid_datafield.
                    strsql = "insert into entry_deliveryman_assignment (nomor_sales_order,no_order,deliveryman_code,helper_code,deli_date,truck_number,no_spb,no_ro,status_deliveryman_assignment,note,customer_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,veri_date,due_date,spv_code,coordinator_code,verificator_code,collector_code,dp) values ('" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).Text) & "','','','" & toSQLDate(DateTime.Parse(ListView1.Items(i).SubItems(15).Text)) & "','','','','0','','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(1).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(11).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(12).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(13).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(14).Text) & "','" & toSQLDate(DateTime.Parse(ListView1.Items(i).SubItems(6).Text)) & "','" & toSQLDate(due_date_hitung) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(2).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(3).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(4).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(5).Text) & "'," & angka_sql(ListView1.Items(i).SubItems(17).Text) & ")"
                    execute_commandsql(strsql, "insert", "")
                    ' datas collects the visible order numbers, each preceded by a space, for the
                    ' log line.
                    datas = datas + " " + ListView1.Items(i).Text
                End If
            End If
        Next


        logging("approve yes for data process post verification order posting [" & datas & "]")

        ' Reloads the same offset, so the accepted rows, now status '1', disappear from the grid
        ' and the counts and buttons are recomputed.
        refreshall()
        plashscreen.CloseWaitScreen()
        plashscreen = Nothing
    End Sub
    ''' <summary>
    ''' Formats a date as year-month-day hour:minute:second with two-digit month, day and time
    ''' parts, the layout MySQL reads as a datetime. Month 3, day 5 and 9:04:07 become -03-05
    ''' 09:04:07 after the year, and the year is used as returned, without padding.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput)
        Dim tahun As String = Microsoft.VisualBasic.Year(CDate(dateInput))
        Dim bulan As String = Microsoft.VisualBasic.Month(CDate(dateInput))
        Dim hari As String = Microsoft.VisualBasic.Day(CDate(dateInput))
        Dim jam As String = Microsoft.VisualBasic.Hour(CDate(dateInput))
        Dim menit As String = Microsoft.VisualBasic.Minute(CDate(dateInput))
        Dim detik As String = Microsoft.VisualBasic.Second(CDate(dateInput))

        If Microsoft.VisualBasic.Len(jam) = 1 Then
            jam = "0" & jam
        ElseIf Microsoft.VisualBasic.Len(jam) = 0 Then
            jam = "00"
        End If

        If Microsoft.VisualBasic.Len(menit) = 1 Then
            menit = "0" & menit
        ElseIf Microsoft.VisualBasic.Len(menit) = 0 Then
            menit = "00"
        End If

        If Microsoft.VisualBasic.Len(detik) = 1 Then
            detik = "0" & detik
        ElseIf Microsoft.VisualBasic.Len(detik) = 0 Then
            detik = "00"
        End If

        If Microsoft.VisualBasic.Len(hari) = 1 Then
            hari = "0" & hari
        ElseIf Microsoft.VisualBasic.Len(hari) = 0 Then
            hari = "00"
        End If

        If Microsoft.VisualBasic.Len(bulan) = 1 Then
            bulan = "0" & bulan
        ElseIf Microsoft.VisualBasic.Len(bulan) = 0 Then
            bulan = "00"
        End If

        Dim dateOutput As Object = (tahun & "-" & bulan & "-" & hari & " " & jam & ":" & menit & ":" & detik)
        Return dateOutput
    End Function

    ''' <summary>
    ''' Parses dp with the invariant culture, allowing a sign, a decimal point and an exponent, and
    ''' returns it in invariant form for use as an unquoted SQL number; 1500.50 stays 1500.50 and
    ''' 1e3 becomes 1000. Empty or non-numeric text raises a FormatException.
    ''' </summary>
    Private Function angka_sql(ByVal nilai As String) As String
        Return Decimal.Parse(nilai, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Clears and rebuilds the grid columns, rebuilds both branch-filtered queries and reloads the
    ''' page at the current limit_awal, then updates the action buttons and the paging toolbar.
    ''' Returns False without touching the toolbar when the select fails, and True otherwise.
    ''' </summary>
    Public Function refreshall()
        Dim strsql, temp As String
        temp = ""
        conn.Close()
        ' ListView.Clear removes both items and columns, so DataGrid_datafield must run right
        ' after it.
        ListView1.Clear()
        DataGrid_datafield()
        If kode_branc = "ADM" Then
            commandsql_umum = "select * from entry_post_verification_order where status_post_verificator = '0' order by no_order asc"
        Else
            commandsql_umum = "select * from entry_post_verification_order where nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc & "") & "-%' and status_post_verificator = '0' order by no_order asc"
        End If
        strsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(strsql, "select", "") = "done" Then
        Else
            Return False
        End If
        entry_post_verification_order_Active_True()

        If kode_branc = "ADM" Then
            commandsql_umumqount = "select count(*)  from entry_post_verification_order where status_post_verificator = '0' order by no_order asc"
        Else
            commandsql_umumqount = "select count(*)  from entry_post_verification_order where nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc & "") & "-%' and status_post_verificator = '0' order by no_order asc"
        End If
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        Return True
    End Function
    ''' <summary>
    ''' Accepts every eligible row on the current page, checked or not. It refreshes first so that
    ''' select_nomor_all and the grid reflect the database, sets status '1' for all of those rows in
    ''' one update, and then inserts an entry_deliveryman_assignment row for each eligible grid row,
    ''' using the same due date rules as yes1.
    ''' </summary>
    Private Sub yestoall1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yestoall1.Click
        Dim strsql, datas As String

        If ListView1.Items.Count = 0 Then

            Exit Sub
        End If
        refreshall()
        datas = ""
        Dim plashscreen As New Class_splash
        plashscreen.ShowWaitScreen("Please Wait ")
        ' When no row on the page is eligible the filter is empty and the update is skipped, since
        ' a WHERE with nothing after it would not be valid SQL.
        If select_nomor_all <> "" Then
            strsql = "update entry_post_verification_order set status_post_verificator = '1' where " & select_nomor_all
            execute_commandsql(strsql, "update", "")
        End If
        For i = 0 To ListView1.Items.Count - 1
            ' This is the same test used to build select_nomor_all, so the rows inserted here are
            ' the rows the update above just accepted.
            If ListView1.Items(i).SubItems(5).Text = "" Or ListView1.Items(i).SubItems(6).Text = "" Or ListView1.Items(i).SubItems(6).Text = "00/00/0000" Then

            Else


                Dim due_date_hitung As Date

                If ListView1.Items(i).SubItems(7).Text = "00/00/0000" Then


                    If ListView1.Items(i).SubItems(6).Text = "00/00/0000" Then


                        If ListView1.Items(i).SubItems(16).Text = "00/00/0000" Or ListView1.Items(i).SubItems(16).Text = "9998-12-31" Then
                            Dim temptanggal As Date = DateTime.Parse(Date.Now)
                            due_date_hitung = temptanggal.AddDays(30)

                        Else
                            Dim temptanggal As Date = DateTime.Parse(ListView1.Items(i).SubItems(16).Text)
                            due_date_hitung = temptanggal.AddDays(30)

                        End If
                    Else
                        Dim temptanggal As Date = DateTime.Parse(ListView1.Items(i).SubItems(6).Text)
                        due_date_hitung = temptanggal.AddDays(30)
                    End If
                Else
                    due_date_hitung = DateTime.Parse(ListView1.Items(i).SubItems(7).Text)
                End If
                strsql = "insert into entry_deliveryman_assignment (nomor_sales_order,no_order,deliveryman_code,helper_code,deli_date,truck_number,no_spb,no_ro,status_deliveryman_assignment,note,customer_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,veri_date,due_date,spv_code,coordinator_code,verificator_code,collector_code,dp) values ('" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).Text) & "','','','" & toSQLDate(DateTime.Parse(ListView1.Items(i).SubItems(15).Text)) & "','','','','0','','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(1).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(11).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(12).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(13).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(14).Text) & "','" & toSQLDate(DateTime.Parse(ListView1.Items(i).SubItems(6).Text)) & "','" & toSQLDate(due_date_hitung) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(2).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(3).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(4).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(5).Text) & "'," & angka_sql(ListView1.Items(i).SubItems(17).Text) & ")"
                execute_commandsql(strsql, "insert", "")
                datas = datas + " " + ListView1.Items(i).Text
            End If
        Next
        logging("approve yes to all for data process post verification order posting [" & datas & "]")

        refreshall()
        plashscreen.CloseWaitScreen()
        plashscreen = Nothing
    End Sub

    Private Sub keluar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Jumps to the page that holds the final row. With 250 rows and interval 100, (249 \ 100) *
    ''' 100 gives offset 200 and limit_akhir becomes 250; the select passes 250 as the LIMIT count,
    ''' which returns the 50 remaining rows. With 100 rows or fewer the offset is 0.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        If jumlah_record - interval > 0 Then
            limit_awal = ((jumlah_record - 1) \ interval) * interval
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        Dim sqlcommand As String
        sqlcommand = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(sqlcommand, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Moves back one page, so from offset 200 it goes to 100 with limit_akhir 200; an offset below
    ''' interval is clamped to the first page.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        Dim sqlcommand As String
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        sqlcommand = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(sqlcommand, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Moves forward one page, relying on jumlah_record from the last navigasi query. With 250
    ''' rows, the window 0 to 100 becomes 100 to 200; from there 300 exceeds 250, so limit_akhir
    ''' becomes 250 and the offset 200.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        Dim sqlcommand As String
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        sqlcommand = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(sqlcommand, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' The header currently marked as sorted; its text carries a two-character prefix, '&gt; ' for
    ''' ascending or '&lt; ' for descending, which must be removed before another header is marked.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' Sorts the grid by the clicked column. A first click or a different column sorts ascending,
    ''' and clicking the column already marked ascending switches to descending. The row stripes are
    ''' repainted afterwards because sorting moves items but keeps their old background colors.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        Dim new_sorting_column As ColumnHeader = ListView1.Columns(e.Column)
        Dim sort_order As System.Windows.Forms.SortOrder
        If m_SortingColumn Is Nothing Then

            sort_order = SortOrder.Ascending
        Else

            If new_sorting_column.Equals(m_SortingColumn) Then

                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else

                sort_order = SortOrder.Ascending
            End If
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If
        m_SortingColumn = new_sorting_column
        If sort_order = SortOrder.Ascending Then

            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If
        ListView1.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)
        ListView1.Sort()
        ListView1.BackColor = Color.White
        For i As Integer = 0 To ListView1.Items.Count - 1
            If i Mod 2 = 0 Then
                ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items(i).BackColor = Color.White
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Recomputes the column widths for the new size by rebuilding all columns.
    ''' </summary>
    Private Sub transaksi_entry_post_verification_order_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()

    End Sub

    ''' <summary>
    ''' Sets status '2' for every checked row, whatever its collector code or dates, logs the order
    ''' numbers and reloads the page, where those rows no longer appear.
    ''' </summary>
    Private Sub reject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reject.Click
        Dim strsql, datas As String
        datas = ""
        If ListView1.Items.Count = 0 Then

            Exit Sub
        End If
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        End If
        Dim plashscreen As New Class_splash
        plashscreen.ShowWaitScreen("Please Wait ")

        For index = 0 To ListView1.Items.Count - 1
            If ListView1.Items(index).Checked = True Then

                strsql = "update entry_post_verification_order set status_post_verificator = '2' where nomor_sales_order = '" & MySqlHelper.EscapeString(ListView1.Items(index).SubItems(ListView1.Columns.Count - 1).Text) & "'"
                execute_commandsql(strsql, "update", "")
                datas = datas + " " + ListView1.Items(index).Text
            End If
        Next
        logging("reject for data process sales order posting [" & datas & "]")

        refreshall()
        plashscreen.CloseWaitScreen()
        plashscreen = Nothing
    End Sub

    ''' <summary>
    ''' Follows the same flow as reject_Click, but writes status '3'.
    ''' </summary>
    Private Sub cancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancel1.Click
        Dim strsql As String
        Dim datas As String = ""
        If ListView1.Items.Count = 0 Then

            Exit Sub
        End If
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        End If
        Dim plashscreen As New Class_splash
        plashscreen.ShowWaitScreen("Please Wait ")

        For index = 0 To ListView1.Items.Count - 1
            If ListView1.Items(index).Checked = True Then

                strsql = "update entry_post_verification_order set status_post_verificator = '3' where nomor_sales_order = '" & MySqlHelper.EscapeString(ListView1.Items(index).SubItems(ListView1.Columns.Count - 1).Text) & "'"
                execute_commandsql(strsql, "update", "")
                datas = datas + " " + ListView1.Items(index).Text
            End If
        Next
        logging("cancel for data process sales order posting [" & datas & "]")

        refreshall()
        plashscreen.CloseWaitScreen()
        plashscreen = Nothing
    End Sub

    ''' <summary>
    ''' Refuses to check a row that has no collector code or whose veri date is empty or shown as
    ''' 00/00/0000: it shows a message and unchecks the row. Unchecking raises this event again with
    ''' Checked False, and the first test ends that call at once.
    ''' </summary>
    Private Sub ListView1_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListView1.ItemChecked
        If e.Item.Checked = False Then
            Exit Sub
        End If

        If e.Item.SubItems(5).Text = "" Or e.Item.SubItems(6).Text = "" Or e.Item.SubItems(6).Text = "00/00/0000" Then

            MsgBox("Sorry this item cannot be posted, please check of veri date or collector code", MsgBoxStyle.Information, "Information")
            e.Item.Checked = False
            Return
        End If

    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub
End Class
