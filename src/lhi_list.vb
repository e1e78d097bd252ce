' Shows the entry_lembar_hasil_inkaso rows whose status_LHI is '0' in ListView1, one page of
' interval rows at a time, limited to one branch unless the branch code is "ADM". lhi_Load, the
' paging buttons and the search build two matching queries, commandsql_umum and
' commandsql_umumqount. Each action then calls execute_commandsql twice, in order: "select" to
' refill the list, then "navigasi" to count rows and set the page label and buttons. The shared
' state is limit_awal, limit_akhir, jumlah_record and kata_cari, and next1 and last1 read the
' total left by the previous "navigasi" call. Pressing Enter or double-clicking a row opens
' entry_collection_item for that row, but only when hitung_entry_collection finds no matching
' entry.
Imports MySql.Data.MySqlClient
Public Class lhi_list
    ''' <summary>
    ''' Holds the row most recently added by the "select" branch of execute_commandsql, so that its
    ''' sub-items can be appended.
    ''' </summary>
    Private item As ListViewItem
    Private button As Byte
    Private button_foto As Byte
    Private id As Integer
    Private cek_valid As Boolean
    ''' <summary>
    ''' Zero-based offset of the first row on the current page. It is used as the LIMIT offset and,
    ''' plus one, as the first number in the page label.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' End position of the current page. Only "navigasi" and the paging handlers read it, to choose
    ''' the label and which buttons are enabled.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total row count from the last "count" or "navigasi" query. next1 and last1 compute their
    ''' offsets from it, so it must be refreshed after every query change.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size. It is the row count in every LIMIT clause except those built by first1 and last1.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Branch filter chosen in lhi_Load. Any value other than "ADM" restricts nomor to values
    ''' starting with that code and a hyphen.
    ''' </summary>
    Dim kode_branc As String
    ''' <summary>
    ''' Base select without a LIMIT clause. Each paging handler appends " limit offset,count" to it.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Count query with the same filter as commandsql_umum, so the total in the page label matches
    ''' the rows being paged.
    ''' </summary>
    Dim commandsql_umumqount As String
    Dim kata_cari As String = ""
    ''' <summary>
    ''' Header that currently carries the "&gt; " or "&lt; " sort marker. It is Nothing until the
    ''' first column click.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader

    ''' <summary>
    ''' Returns False in three cases: the config file check fails, the text read is the "rusak"
    ''' marker, or connect_database1 reports failure. Otherwise it returns True.
    ''' </summary>
    Public Function konek_database() As Boolean
        Dim text_koneksi, server, password, port, username As String
        If cek_file_koneksi("vndlnx.dll") = True Then
            '== baca file config
            text_koneksi = baca_file_koneksi("vndlnx.dll")
            ' Stops on the marker before Split is used, so no field index is taken from that text.
            If text_koneksi = "rusak" Then Return False
            ' Fields 1 to 4 of the pipe-separated config text are server, user, password and
            ' port, in that order. Field 0 is not read here.
            server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
            username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
            password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
            port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
            If connect_database1(server, username, password, port) = True Then
                Return True 'berhaslil
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Has no statements, so each call returns the Boolean default, False.
    ''' </summary>
    Public Function autorisasi_user() As Boolean


    End Function

    '---fungsi pemilihan item pada listview
    Public Function lhi_selectitem() As String
        ' Starts as "|", which is the result for an empty list. The loop overwrites the result, so
        ' with several rows selected only the last one is returned, as "Text|Tag". With rows
        ' present but none selected, it selects and focuses row 0 and returns that row.
        lhi_selectitem = "|"
        If ListView1.Items.Count <> 0 Then
            For i As Integer = 0 To ListView1.SelectedItems.Count - 1
                lhi_selectitem = ListView1.SelectedItems.Item(i).Text & "|" & ListView1.SelectedItems.Item(i).Tag
            Next
            If ListView1.SelectedItems.Count = 0 Then
                ListView1.Items(0).Selected = True
                ListView1.Items(0).Focused = True
                ListView1.Select()
                lhi_selectitem = ListView1.Items(0).Text & "|" & ListView1.Items(0).Tag
            End If
        End If
    End Function

    ''' <summary>
    ''' Clears and re-adds all seven columns, sized as percentages of the ListView width: six at 15
    ''' and one at 10, 100 in total. Any "&gt; " or "&lt; " sort marker is lost after each rebuild.
    ''' The function returns the default False.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("LHI Number", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("SPV Code", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Coordinator Code", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Verificator Code", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collector Code", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collector Name", pengaturan(15), HorizontalAlignment.Left)
        Me.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Int truncates the result. With a width of 630 and 15 percent, 94.5 becomes 94.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Returns "done" after a select, navigasi or other command, a Str count for "count", and
    ''' "fail" when konek_database fails. Each call closes conn, reconnects, reopens conn, and
    ''' closes conn and conn2 at the end.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim my_Command As MySqlCommand, my_reader As MySqlDataReader, counter As Integer, data_baru As String
        Dim lhi_date As DateTime
        execute_commandsql = ""
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            my_Command = New MySqlCommand(commandsql, conn)
            ' The parameter is added only when the SQL text names it, and the % signs make LIKE
            ' match anywhere. For example, "12" is bound as "%12%".
            If commandsql.Contains("@kata_cari") Then
                my_Command.Parameters.AddWithValue("@kata_cari", "%" & kata_cari & "%")
            End If
            Select Case jenis_query

                Case "select"
                    data_baru = ""
                    ' The list is emptied before reading, so each page replaces the previous one
                    ' rather than adding to it.
                    ListView1.Items.Clear()
                    my_reader = my_Command.ExecuteReader
                    counter = 0
                    While my_reader.Read
                        item = ListView1.Items.Add(my_reader.GetString("nomor_lhi"))
                        ' The date text is converted to DateTime on assignment and then shown as
                        ' dd/MM/yyyy.
                        lhi_date = my_reader.GetString("lhi_date")
                        item.SubItems.Add(Format(lhi_date, "dd/MM/yyyy"))
                        item.SubItems.Add(my_reader.GetString("spv_code"))
                        item.SubItems.Add(my_reader.GetString("coordinator_code"))
                        item.SubItems.Add(my_reader.GetString("verificator_code"))

                        item.SubItems.Add(my_reader.GetString("collector_code"))
                        ' Field 1 of the pipe-separated result from collector_detail2 fills the
                        ' Collector Name column.
                        data_baru = collector_detail2(my_reader.GetString("collector_code"))
                        item.SubItems.Add(Split(data_baru, "|")(1))
                        ' Tag keeps nomor. lhi_selectitem returns it, and it is passed to
                        ' hitung_entry_collection and placed in entry_collection_item.Tag.
                        item.Tag = my_reader.GetString("nomor")

                        '----------------------
                        'berwarna selang seling biru putih
                        If counter Mod 2 = 0 Then
                            ListView1.Items(counter).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(counter).BackColor = Color.White
                        End If
                        counter = counter + 1
                    End While
                    my_reader.Close()
                    my_Command.Dispose()
                    execute_commandsql = "done"
                Case "count"
                    ' The scalar is stored as an Integer total. Str adds a leading space for
                    ' non-negative values, so a total of 5 is returned as " 5".
                    jumlah_record = my_Command.ExecuteScalar
                    execute_commandsql = Str(jumlah_record)
                    my_Command.Dispose()
                Case "navigasi"
                    ' Stores the total, then fills the label as "start - end dari total" and
                    ' enables the paging buttons to match.
                    jumlah_record = my_Command.ExecuteScalar
                    ' Covers an empty result, where 0 is at most the offset 0: the label reads "0
                    ' - 0 dari 0" and all four buttons are disabled.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel4.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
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
                    my_Command.Dispose()
                    execute_commandsql = "done"
                Case Else
                    ' Runs any other command through a reader that is closed without reading rows,
                    ' and still returns "done".
                    my_reader = my_Command.ExecuteReader
                    my_reader.Close()
                    my_Command.Dispose()
                    execute_commandsql = "done"
            End Select
            conn.Close()
            conn2.Close()
        Else
            execute_commandsql = "fail"
        End If

    End Function

    ''' <summary>
    ''' Counts entry_collection rows with status_LHI '0' that match both nomor_lhi and nomor, and
    ''' returns the count through Str, or "fail" if the connection fails. Callers compare the result
    ''' with 0, so " 0" is converted back to a number for that test.
    ''' </summary>
    Private Function hitung_entry_collection(ByVal nomor_lhi As String, ByVal nomor As String) As String
        Dim my_Command As MySqlCommand, jumlah_entry As Integer
        hitung_entry_collection = ""
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            my_Command = New MySqlCommand("select count(*) from entry_collection where status_LHI = '0' and nomor_lhi = @nomor_lhi and nomor = @nomor limit 1", conn)
            my_Command.Parameters.AddWithValue("@nomor_lhi", nomor_lhi)
            my_Command.Parameters.AddWithValue("@nomor", nomor)
            ' A local count, so jumlah_record, the total the paging buttons rely on, stays intact.
            jumlah_entry = my_Command.ExecuteScalar
            hitung_entry_collection = Str(jumlah_entry)
            my_Command.Dispose()
            conn.Close()
            conn2.Close()
        Else
            hitung_entry_collection = "fail"
        End If
    End Function

    ''' <summary>
    ''' Receives keys from child controls only while KeyPreview is True, which TextBox33 turns off
    ''' on focus. The Escape and Enter comparisons work because those Keys values equal the
    ''' character codes of the keys.
    ''' </summary>
    Private Sub lhi_list_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim commandsql As String
        If Asc(e.KeyChar) = Keys.Escape Then
            Me.Close()
        ElseIf Asc(e.KeyChar) = 6 Then
            Me.KeyPreview = False
            TextBox33.Focus()
            TextBox33.SelectAll()
        ElseIf Asc(e.KeyChar) = Keys.Enter Then
            ' With no rows or no selection, Enter closes and disposes the form instead of opening
            ' an entry.
            If ListView1.Items.Count = 0 Then
                Me.Close()
                Me.Dispose()
                Exit Sub
            End If
            If ListView1.SelectedItems.Count = 0 Then
                Me.Close()
                Me.Dispose()
                Exit Sub
            End If
            ' Zero matching entries opens entry_collection_item modally and then closes this form.
            ' Any other count only shows a message.
            If hitung_entry_collection(ListView1.SelectedItems.Item(0).SubItems(0).Text, CStr(ListView1.SelectedItems.Item(0).Tag)) = 0 Then
                entry_collection_item.TextBox1.Text = ListView1.SelectedItems.Item(0).SubItems(0).Text
                ' The form is hidden before ShowDialog, which refuses a form that is already
                ' visible.
                entry_collection_item.Visible = False
                ' The Tag has the form "tambah|<nomor_lhi>|<nomor>".
                entry_collection_item.Tag = "tambah|" & ListView1.SelectedItems.Item(0).SubItems(0).Text & "|" & ListView1.SelectedItems.Item(0).Tag
                entry_collection_item.ShowDialog()
                Me.Close()
            Else
                MsgBox(ListView1.SelectedItems.Item(0).SubItems(0).Text & " number LHI already exist", MsgBoxStyle.Information, "Information")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Fixes the window size, sets the default search field, builds the columns and starts on the
    ''' first page.
    ''' </summary>
    Private Sub lhi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim commandsql As String
        Me.Height = 525
        Me.Width = 640
        ComboBox14.Text = "LHI Number"
        button = 10
        DataGrid_datafield()

        limit_awal = 0
        limit_akhir = interval

        Dim cek As pilihan_cabang
        ' A user whose status tag is "ADM" picks a branch in pilihan_cabang. An empty choice
        ' closes the form, and any other user keeps their own tag as the branch.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            cek = New pilihan_cabang
            cek.ShowDialog()
            If cek.value_branc = "" Then
                Me.Close()
            Else
                kode_branc = cek.value_branc
                cek.value_branc = ""
            End If

        Else
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If
        ' "ADM" lists every branch. Any other code, such as "B01", adds the filter nomor like
        ' 'B01-%'.
        If kode_branc = "ADM" Then
            commandsql_umum = "select nomor,nomor_lhi,lhi_date,spv_code,coordinator_code,verificator_code,collector_code,status_LHI from entry_lembar_hasil_inkaso where status_LHI = '0' order by nomor_lhi,lhi_date asc"
        Else
            commandsql_umum = "select nomor,nomor_lhi,lhi_date,spv_code,coordinator_code,verificator_code,collector_code,status_LHI from entry_lembar_hasil_inkaso where nomor like '" & kode_branc & "-%' and status_LHI = '0' order by nomor_lhi,lhi_date asc"
        End If
        Me.Tag = ""
        ' The first page gives, for example, "limit 0,100".
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        ' The count query runs only after a "done" select. On "fail", the label and buttons keep
        ' whatever state they had.
        If execute_commandsql(commandsql, "select", "") = "done" Then
            'tampilkan data hasil commandsql tersebut ke listview
            'langsung hitung jumlah recordnya buat navigasi
            If kode_branc = "ADM" Then
                commandsql_umumqount = "select count(*) from entry_lembar_hasil_inkaso where status_LHI = '0' order by nomor_lhi,lhi_date asc"
            Else
                commandsql_umumqount = "select count(*) from entry_lembar_hasil_inkaso where nomor like '" & kode_branc & "-%' and status_LHI = '0' order by nomor_lhi,lhi_date asc"
            End If
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
            'tidak ada data sama sekali
        End If
        ' Selects the first row so that Enter acts on it at once.
        If ListView1.Items.Count <> 0 Then
            ListView1.Items(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Returns to offset 0 with limit_akhir equal to interval, and that value is also used as the
    ''' row count.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        Dim commandsql As String
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        ' Needs jumlah_record from an earlier "navigasi" call. limit_akhir becomes the total, so
        ' the next "navigasi" call takes its last-page branch.
        If (jumlah_record - interval) > 0 Then
            ' The last page starts at the highest page boundary below the total. With 250 records
            ' and interval 100, it starts at offset 200.
            limit_awal = ((jumlah_record - 1) \ interval) * interval
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        Dim commandsql As String
        ' The row count here is limit_akhir, the total. With 250 rows the clause is "limit
        ' 200,250", which returns the 50 remaining rows.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Moves back one page, but not below offset 0. For example, offset 200 becomes 100 with
    ''' limit_akhir 200.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        Dim commandsql As String
        If (limit_awal - interval) >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Advances a full page when it fits within the total. Otherwise it caps limit_akhir at the
    ''' total. For example, offset 100, limit_akhir 200 and 250 rows give 300 &gt; 250, so
    ''' limit_akhir becomes 250 and the offset 200, shown as "201 - 250 dari 250".
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        Dim commandsql As String
        If (limit_akhir + interval) <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub


    ''' <summary>
    ''' Restarts at the first page and rebuilds the columns, since ListView1.Clear removes both
    ''' items and columns. It then copies TextBox33 into kata_cari and replaces both stored queries
    ''' according to ComboBox14. Paging after a search keeps using these replaced queries.
    ''' </summary>
    Private Sub cari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cari.Click

        Dim commandsql, temp_branc, s_branc As String
        temp_branc = ""
        s_branc = ""
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()
        kata_cari = TextBox33.Text
        ' temp_branc filters the single-table queries. s_branc is the same filter qualified with
        ' alias a, for the two-table query.
        If kode_branc = "ADM" Then
            temp_branc = ""
            s_branc = ""
        Else
            temp_branc = " and nomor like '" & kode_branc & "-%'"
            s_branc = " and a.nomor like '" & kode_branc & "-%'"
        End If
        Select Case ComboBox14.Text
            Case "LHI Number"
                commandsql_umum = "select nomor,nomor_lhi,lhi_date,spv_code,coordinator_code,verificator_code,collector_code,status_LHI from entry_lembar_hasil_inkaso where status_LHI = '0' " & temp_branc & " and nomor_lhi like @kata_cari "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                End If
                'jumlah record
                commandsql_umumqount = "select count(*) from entry_lembar_hasil_inkaso where status_LHI = '0' " & temp_branc & " and nomor_lhi like @kata_cari"
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case "Collector Code"
                commandsql_umum = "select nomor,nomor_lhi,lhi_date,spv_code,coordinator_code,verificator_code,collector_code,status_LHI from entry_lembar_hasil_inkaso where status_LHI = '0'  " & temp_branc & " and collector_code like @kata_cari "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                End If
                'jumlah record
                commandsql_umumqount = "select count(*) from entry_lembar_hasil_inkaso where status_LHI = '0' " & temp_branc & " and collector_code like @kata_cari "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case "Collector Name"
                ' Matches on the collector's name through operation_collector, joined on
                ' collector_code = kode_collector.
                commandsql_umum = "select a.nomor,nomor_lhi,lhi_date,a.spv_code,a.coordinator_code,a.verificator_code,a.collector_code,status_LHI from entry_lembar_hasil_inkaso a, operation_collector b where a.collector_code = b.kode_collector and b.nama_collector like @kata_cari  " & s_branc & " and a.status_LHI = '0' "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then

                End If
                'jumlah record
                commandsql_umumqount = "select count(*) from entry_lembar_hasil_inkaso a, operation_collector b where a.collector_code = b.kode_collector and b.nama_collector like @kata_cari  " & s_branc & " and status_LHI = '0' "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            ' Any other field text runs no query, so the list stays empty while the old queries
            ' and page label remain.
            Case Else
        End Select
        ' Moves focus to the list in both cases, so Enter goes straight to ListView1_KeyPress.
        If ListView1.Items.Count = 0 Then
            ListView1.Focus()
        Else
            ListView1.Items(0).Selected = True
            ListView1.EnsureVisible(0)
            ListView1.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Checks for rows and a selection first, so Enter with nothing selected does nothing, unlike a
    ''' double-click, which closes the form.
    ''' </summary>
    Private Sub ListView1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListView1.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            If ListView1.Items.Count = 0 Then
                Exit Sub
            End If
            If ListView1.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            ' The handler reads neither sender nor e, so passing Nothing is accepted.
            ListView1_MouseDoubleClick(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' With no rows or no selection, the form closes and is disposed. Otherwise the row goes
    ''' through the same entry check and dialog as Enter in lhi_list_KeyPress.
    ''' </summary>
    Private Sub ListView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
        Dim commandsql As String
        If ListView1.Items.Count = 0 Then
            Me.Close() : Me.Dispose()
            Exit Sub
        End If
        If ListView1.SelectedItems.Count = 0 Then
            Me.Close() : Me.Dispose()
            Exit Sub
        End If
        If hitung_entry_collection(ListView1.SelectedItems.Item(0).SubItems(0).Text, CStr(ListView1.SelectedItems.Item(0).Tag)) = 0 Then
            entry_collection_item.TextBox1.Text = ListView1.SelectedItems.Item(0).SubItems(0).Text
            entry_collection_item.Visible = False
            entry_collection_item.Tag = "tambah|" & ListView1.SelectedItems.Item(0).SubItems(0).Text & "|" & ListView1.SelectedItems.Item(0).Tag
            entry_collection_item.ShowDialog()
            Me.Close()
        Else
            MsgBox(ListView1.SelectedItems.Item(0).SubItems(0).Text & " number LHI already exist", MsgBoxStyle.Information, "Information")
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty Rectangle unless Me.Tag is "entry_lembar_hasil_inkaso", which lhi_Load sets
    ''' to "". Otherwise it asks LVFindItem.GetSubItemRect for the LVIR_LABEL rectangle in
    ''' entry_lembar_hasil_inkaso_item.ListView1.
    ''' </summary>
    Private Function Locate(ByVal itm As Integer, ByVal col As Integer) As Rectangle
        Dim ff As New LVFind.LVFindItem
        Locate = Nothing
        If Me.Tag = "entry_lembar_hasil_inkaso" Then Locate = ff.GetSubItemRect(entry_lembar_hasil_inkaso_item.ListView1, itm, col, LVFind.LVFindItem.LVIR_LABEL)
    End Function

    ''' <summary>
    ''' Turns off form-level key handling while typing, so Escape and Enter are not caught by
    ''' lhi_list_KeyPress.
    ''' </summary>
    Private Sub TextBox33_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox33.GotFocus
        Me.KeyPreview = False
    End Sub

    Private Sub TextBox33_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            ' Enter in the search box runs the same search as the Cari button.
            cari_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub TextBox33_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox33.LostFocus
        ' Restores form-level keys once the search box loses focus.
        Me.KeyPreview = True
    End Sub

    Private Sub lhi_list_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        ' Rebuilds the columns so their percentage widths follow the new form width.
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Clicking the marked column again toggles the order: "&gt; " means ascending now, so it
    ''' changes to descending. Any other column starts ascending. For example, "Date" becomes "&gt;
    ''' Date", then "&lt; Date", then "&gt; Date".
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick

        Dim new_sorting_column As ColumnHeader = ListView1.Columns(e.Column)

        Dim sort_order As System.Windows.Forms.SortOrder

        If m_SortingColumn Is Nothing Then
            sort_order = Windows.Forms.SortOrder.Ascending
        Else

            If new_sorting_column.Equals(m_SortingColumn) Then

                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = Windows.Forms.SortOrder.Descending
                Else
                    sort_order = Windows.Forms.SortOrder.Ascending
                End If
            Else
                sort_order = Windows.Forms.SortOrder.Ascending

            End If

            ' Removes the two-character marker from the previously marked header before the new
            ' header is marked.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)

        End If

        m_SortingColumn = new_sorting_column

        If sort_order = Windows.Forms.SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text

        End If

        ' ListViewComparer receives the column index and the order, and Sort then reorders the
        ' rows.
        ListView1.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)

        'sort new column & clear old column one
        ListView1.Sort()

        ' Row colours move with their items when sorted, so the stripes are reapplied by the new
        ' positions.
        ListView1.BackColor = Color.White
        For x As Integer = 0 To ListView1.Items.Count - 1
            If x Mod 2 = 0 Then
                ListView1.Items(x).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items(x).BackColor = Color.White
            End If
        Next
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

End Class
