''' <summary>
''' Lists collection closing entries from entry_collection, filtered by up to two search rows,
''' checked cut-off periods (or else the typed year), LHI status and branch, shows them a page at a
''' time, and can send the same filter to a printed report. At load the year box is filled, and its
''' change handler loads that year's periods into ListView2 for the user to tick. Button1_Click
''' builds the WHERE text, stores the full select and count queries in commandsql_umum and
''' commandsql_umumqount, and calls execute_commandsql first with "select" and then with "navigasi".
''' The four navigation buttons replay those stored queries with new limit values, relying on
''' jumlah_record from the last count. Button2_Click repeats the filter with a parallel report
''' formula, refreshes the grid, asks for a layout through pilihan_cetak and passes everything to
''' form_cetak through its Tag.
''' </summary>
Public Class report_collection_closing
    ''' <summary>
    ''' commandsql_umum holds the last filtered select without its limit clause, and
    ''' commandsql_umumqount holds the matching count query; only the search and print buttons set
    ''' them, and the navigation buttons reuse them, so paging always replays the most recent
    ''' search.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    ''' <summary>
    ''' limit_awal is the zero-based offset of the first row on the current page and goes straight
    ''' into the MySQL "limit offset,count" clause.
    ''' </summary>
    Dim limit_awal As Integer = 0 'dipakai untuk limit data pada saat menampilkan dan navigasi
    ''' <summary>
    ''' limit_akhir is the exclusive end of the current page; the navigasi case of
    ''' execute_commandsql compares it with jumlah_record to choose the label text and which buttons
    ''' are enabled.
    ''' </summary>
    Dim limit_akhir As Integer = Val(1) 'dipakai untuk limit data pada saat menampilkan dan navigasi
    ''' <summary>
    ''' jumlah_record is refreshed only by the count and navigasi queries; next1_Click and
    ''' last1_Click read it, so it must come from a navigasi run for the same filter.
    ''' </summary>
    Dim jumlah_record As Integer = 0 'dipakai untuk menyimpan berapa jumlah record yang tampil
    ''' <summary>
    ''' Page size; with 100, the second page is fetched with "limit 100,100".
    ''' </summary>
    Dim interval As Integer = 100 'dipakai untuk interval limit data
    ''' <summary>
    ''' When not empty, kode_branc adds a "nomor like '&lt;code&gt;-%'" condition, so only entries
    ''' whose number starts with that branch code and a hyphen are listed or printed.
    ''' </summary>
    Dim kode_branc As String 'dipakai untuk mengambil kode branc
    ''' <summary>
    ''' Shared row variable reused by both grid fill loops; it only refers to the row most recently
    ''' added.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' Reads the connection settings file, whose "|"-separated fields 1 to 4 are taken as server,
    ''' user name, password and port, and passes them to connect_database1. Returns False when the
    ''' file is missing, when the reader returns the sentinel for unusable content, or when
    ''' connecting fails.
    ''' </summary>
    Public Function konek_database() As Boolean
        ' **************************************
        ' *** Modul untuk Koneksi ke Database ***
        ' **************************************
        Dim password, server, username, port As String
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then ' cek file konfig berisi data koneksi atau kosong
                Return False
            Else
                ' The file is read again for every field; field 0 is not used here, and content
                ' with fewer than five fields makes the index throw.
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                If connect_database1(server, username, password, port) = True Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Rebuilds ListView1's eleven columns from scratch. Their widths, given as percentages of the
    ''' current width, add up to 100, and the column order must match the order in which the select
    ''' case of execute_commandsql adds subitems.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        ' **************************************
        ' *** Modul untuk membuat datafield pada listview dan datagrid ***
        ' **************************************

        Dim columns1 As New ColumnHeader
        ' Clearing first lets this run again on every resize and every search without duplicating
        ' columns.
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ListView1.Columns.Add("LHI Number", pengaturan(10), HorizontalAlignment.Left)
        ' execute_commandsql fills this Date column from bank_date, the same field that also fills
        ' Bank Date.
        ListView1.Columns.Add("Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("SPV Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Coordinator Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Verificator Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collector Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collector Name", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Bank Number", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Bank Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Total", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Status LHI", pengaturan(10), HorizontalAlignment.Left)


        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable


    End Function
    ''' <summary>
    ''' Builds ListView2's period columns (10 + 15 + 15 + 5 × 12 = 100 percent). Subitems 1 and 2
    ''' hold the starting and ending dates that the search and print buttons read from checked rows.
    ''' </summary>
    Public Function DataGrid_datafield2() As Boolean
        ' **************************************
        ' *** Modul untuk membuat datafield pada listview dan datagrid ***
        ' **************************************
        ListView2.Columns.Clear()
        ListView2.View = View.Details
        ListView2.GridLines = True
        ListView2.Scrollable = True
        ListView2.FullRowSelect = True
        ' The check boxes are how the user picks which periods become bank_date ranges in the
        ' filter; unchecked rows are ignored.
        ListView2.CheckBoxes = True

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ListView2.Columns.Add("Month", pengaturan2(10), HorizontalAlignment.Left)
        ListView2.Columns.Add("Starting Date", pengaturan2(15), HorizontalAlignment.Left)
        ListView2.Columns.Add("Ending Date", pengaturan2(15), HorizontalAlignment.Left)
        ListView2.Columns.Add("End of Week-1", pengaturan2(12), HorizontalAlignment.Left)
        ListView2.Columns.Add("End of Week-2", pengaturan2(12), HorizontalAlignment.Left)
        ListView2.Columns.Add("End of Week-3", pengaturan2(12), HorizontalAlignment.Left)
        ListView2.Columns.Add("End of Week-4", pengaturan2(12), HorizontalAlignment.Left)
        ListView2.Columns.Add("End of Week-5", pengaturan2(12), HorizontalAlignment.Left)

        ListView2.HeaderStyle = ColumnHeaderStyle.Clickable


    End Function
    ''' <summary>
    ''' Converts a percentage into a pixel width and truncates it: a 750-pixel ListView1 gives
    ''' Int(75) = 75 at 10 percent and Int(37.5) = 37 at 5 percent.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function
    Public Function pengaturan2(ByVal persen As Integer) As Integer
        Return Int(ListView2.Width * persen / 100)
    End Function
    ''' <summary>
    ''' Turns printing on or off from the first "|"-separated field of the main menu item's Tag: "0"
    ''' disables Button2, and any other value enables it.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem83.Tag, "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If
    End Function
    ''' <summary>
    ''' Called once when the form opens; the order matters because the year assignment near the end
    ''' triggers the period load.
    ''' </summary>
    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' **************************************
        ' *** Listview untuk menampilkan data collection ***
        ' **************************************
        limit_awal = 0
        ' Paging restarts at offset 0 with a page of interval rows.
        limit_akhir = interval
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ' The status filter starts at "Process" with code "0", the same pair that
        ' ToolStripComboBox1_SelectedIndexChanged would set.
        ToolStripComboBox1.Text = "Process"
        ToolStripComboBox1.Tag = "0"
        ' Both search-field combos start at their first item; Items(0) requires each of them to
        ' have at least one item.
        ComboBox1.Text = ComboBox1.Items(0).ToString
        ComboBox2.Text = ComboBox2.Items(0).ToString
        ' With the ADM tag, the user picks a branch from ComboBox3, which cek_branc fills with a
        ' blank entry meaning no branch filter. Otherwise the branch code comes from the main
        ' form's status label Tag and cannot be changed here.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Label4.Visible = True
            ComboBox3.Visible = True
            cek_branc()
        Else
            Label4.Visible = False
            ComboBox3.Visible = False
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If
        DataGrid_datafield()

        ' Setting the year raises TextBox3_TextChanged, which loads that year's cut-off periods
        ' into ListView2, so the period list is ready before the first search.
        TextBox3.Text = Year(Now)

        autorisasi_user()
        logging("Open form of report closing collection")
    End Sub
    ''' <summary>
    ''' Runs one statement on the shared conn after reconnecting through konek_database, and
    ''' jenis_query decides what happens to the result. "select" fills ListView1, "count" stores the
    ''' row count, "navigasi" stores the count and updates the paging label and buttons, and any
    ''' other value runs the statement and discards its result. Returns "done", or "fail" when no
    ''' connection can be made.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim nama_collector, hasil1, hasil2 As String
        Dim i As Integer
        Dim data As System.DateTime
        Dim reader As MySql.Data.MySqlClient.MySqlDataReader
        Dim kondisi As String = ""

        ' Closing first lets konek_database rebuild the connection settings; the connection is
        ' then opened again for this statement.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            cmd = New MySql.Data.MySqlClient.MySqlCommand(commandsql, conn)

            Select Case jenis_query
                Case "select"
                    ' Old rows are cleared so that each page replaces the previous one instead of
                    ' being added below it.
                    ListView1.Items.Clear()

                    reader = cmd.ExecuteReader()

                    i = 0
                    Do While (reader.Read())
                        item = ListView1.Items.Add(reader.GetString("nomor_lhi"))
                        ' Assigning the text to a DateTime converts it, and Format then shows it
                        ' as dd/MM/yyyy.
                        data = reader.GetString("bank_date")
                        item.SubItems.Add(Format(data, ("dd/MM/yyyy")))
                        item.SubItems.Add(reader.GetString("spv_code"))
                        item.SubItems.Add(reader.GetString("coordinator_code"))
                        item.SubItems.Add(reader.GetString("verificator_code"))
                        item.SubItems.Add(reader.GetString("collector_code"))
                        ' collector_detail2 and collection_LHI_detail return "|"-separated text;
                        ' field 1 of each is shown, as the collector name and in the Total column.
                        nama_collector = collector_detail2(reader.GetString("collector_code"))
                        item.SubItems.Add(Split(nama_collector, "|")(1))
                        item.SubItems.Add(reader.GetString("bank_number"))
                        data = reader.GetString("bank_date")
                        item.SubItems.Add(Format(data, ("dd/MM/yyyy")))
                        item.SubItems.Add(Split(collection_LHI_detail(reader.GetString("nomor_lhi")), "|")(1))
                        ' Status codes 0 to 3 become Process, Done, Reject and Cancel. Any other
                        ' code, such as 4 which the search boxes can ask for, adds no cell, so
                        ' Status LHI stays blank for that row.
                        If reader.GetString("status_LHI") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf reader.GetString("status_LHI") = "1" Then
                            item.SubItems.Add("Done")
                        ElseIf reader.GetString("status_LHI") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf reader.GetString("status_LHI") = "3" Then
                            item.SubItems.Add("Cancel")
                        End If
                        ' The row Tag keeps the entry's nomor key. The next line sets the same Tag
                        ' again through index i, which matches the new row because the list was
                        ' cleared before the loop.
                        item.Tag = reader.GetString("nomor")
                        ListView1.Items(i).Tag = reader.GetString("nomor")
                        ' Even rows get a light blue background and odd rows white, giving a
                        ' striped grid.
                        If (i Mod 2 = 0) Then
                            ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(i).BackColor = Color.White
                        End If

                        i += 1
                    Loop
                    reader.Close()
                    cmd.Dispose()

                    execute_commandsql = "done"

                Case "count"
                    jumlah_record = cmd.ExecuteScalar()
                    execute_commandsql = Str(jumlah_record)
                    cmd.Dispose()

                ' The count decides the label "first - last dari total" and the four buttons. With
                ' 250 matches, offset 0 gives "1 - 100 dari 250" with only next and last enabled.
                ' After two Next clicks, offset 200 and limit_akhir 250 give "201 - 250 dari 250"
                ' with only first and previous enabled.
                Case "navigasi"
                    ' menampilkan informasi record kosong
                    jumlah_record = cmd.ExecuteScalar()
                    ' No rows exist at or beyond the offset. An empty result falls here and reads
                    ' "0 - 0 dari 0", and every button is disabled.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel1.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record <= interval Then
                        ' All matches fit in one page of interval rows, so there is nothing to
                        ' move to.
                        ToolStripLabel1.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf (jumlah_record >= limit_awal) And (jumlah_record <= limit_akhir) Then
                        ToolStripLabel1.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record

                        'kondisi aktif / non aktifnya tombol navigasi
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
                            next1.Enabled = True
                            last1.Enabled = True
                        End If

                    ElseIf (jumlah_record > limit_akhir) Then
                        ToolStripLabel1.Text = limit_awal + 1 & " - " & limit_akhir & " dari " & jumlah_record

                        'kondisi aktif / non aktifnya tombol navigasi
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
                    cmd.Dispose()

                    execute_commandsql = "done"

                Case Else
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()
                    execute_commandsql = "done"

            End Select

            ' Both shared connections are closed, so the next call starts from a closed
            ' connection.
            conn.Close()
            conn2.Close()
        Else
            execute_commandsql = "fail"
        End If
    End Function
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Builds a WHERE clause from search rows 1 and 2, the checked periods or else the year, the
    ''' status combo and the branch code, all joined with "and". It then shows the first page and
    ''' refreshes the paging controls. A blank year stops with a message, and an empty period list
    ''' stops without one.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim praquery As String = ""
        Dim queryfull As String
        Dim i As Integer
        Dim ada As Boolean = False
        Dim counter As Integer = 0

        ' 0= process
        ' 1= accept
        ' 2= reject
        ' 3= cancel
        ' 4= all
        limit_awal = 0
        ' Every new search starts at the first page.
        limit_akhir = interval
        conn.Close()
        limit_awal = 0

        If Replace(TextBox3.Text, " ", "") = "" Then
            MsgBox("Please, Fill of Year", MsgBoxStyle.Information, "Information")
            Exit Sub
        End If
        If ListView2.Items.Count = 0 Then
            Exit Sub
        End If

        ' cek_combobox returns the SQL and formula halves joined by vbNullChar, and only the SQL
        ' half is used here. The second row is added with " and " only when both rows produced a
        ' condition.
        praquery = praquery & Split(cek_combobox("1"), vbNullChar)(0)
        If praquery = "" Then
            praquery &= Split(cek_combobox("2"), vbNullChar)(0)
        Else
            If Split(cek_combobox("2"), vbNullChar)(0) <> "" Then
                praquery &= " and " & Split(cek_combobox("2"), vbNullChar)(0)
            End If
        End If
        ' Checked periods are ORed inside one outer bracket. With no earlier condition and two
        ' checked rows, the text becomes " (( bank_date >= 'A' and bank_date <= 'B') or (bank_date
        ' >= 'C' and bank_date <= 'D')) ". counter makes only the first checked row open the
        ' bracket, and when an earlier condition exists that first row starts with " and ((".
        For i = 0 To ListView2.Items.Count - 1
            If ListView2.Items(i).Checked = True Then

                If praquery = "" Then
                    praquery &= " (( bank_date >= '" & toSQLDate(ListView2.Items(i).SubItems(1).Text) & "' and bank_date <= '" & toSQLDate(ListView2.Items(i).SubItems(2).Text) & "')"
                    ada = True
                Else
                    If counter = 0 Then
                        praquery &= " and (( bank_date >= '" & toSQLDate(ListView2.Items(i).SubItems(1).Text) & "' and bank_date <= '" & toSQLDate(ListView2.Items(i).SubItems(2).Text) & "')"
                    Else
                        praquery &= " or (bank_date >= '" & toSQLDate(ListView2.Items(i).SubItems(1).Text) & "' and bank_date <= '" & toSQLDate(ListView2.Items(i).SubItems(2).Text) & "')"
                    End If
                    ada = True
                End If
                counter += 1
            End If
            ' The closing bracket is added once, on the last row of the list, and only if some row
            ' was checked, whichever row that was.
            If i = ListView2.Items.Count - 1 And ada = True Then
                praquery &= ") "
            End If
        Next
        ' Without a checked period, the year typed in TextBox3 is matched as a substring of
        ' bank_date after MySqlHelper escaping.
        If ada = False Then
            If praquery = "" Then
                praquery &= " bank_date like '%" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TextBox3.Text) & "%'"
            Else

                praquery &= " and bank_date like '%" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TextBox3.Text) & "%'"
            End If
        End If
        ' Tag holds the status code as text and VB compares it with 4 numerically, so "All" (code
        ' 4) adds no status condition. This filter is ANDed with any status search from the search
        ' rows, so a row must satisfy both.
        If ToolStripComboBox1.Tag <> 4 Then
            If praquery = "" Then
                praquery &= " status_LHI = '" & ToolStripComboBox1.Tag & "'"
            Else
                praquery &= " and status_LHI = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If
        If kode_branc <> "" Then
            If praquery = "" Then
                praquery &= " nomor like '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(kode_branc) & "-%'"
            Else
                praquery &= " and nomor like '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(kode_branc) & "-%'"
            End If
        End If


        ' Columns are rebuilt before the grid is filled.
        DataGrid_datafield()


            If praquery <> "" Then
                praquery = " where " & praquery
            End If
            ' Stored without a limit so the navigation buttons can append their own limit clauses
            ' later.
            commandsql_umum = "select * from entry_collection " & praquery & " order by nomor_lhi,bank_date asc "

            queryfull = commandsql_umum & " limit " & limit_awal & "," & interval

            If execute_commandsql(queryfull, "select", "") = "done" Then
            End If

            ' The count uses the same WHERE text, so the total in the paging label matches the
            ' listed rows.
            commandsql_umumqount = "select count(*) from entry_collection " & praquery & " order by nomor_lhi,bank_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")


    End Sub
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        If ListView1.Items.Count <> 0 Then
            If ListView1.SelectedItems.Count <> 0 Then

            End If
        End If
    End Sub

    ''' <summary>
    ''' Repeats the search of Button1_Click while building, in kriteria, the same conditions in
    ''' report selection formula syntax ({entry_collection.field}, CDate, * wildcards). It refreshes
    ''' the grid, asks for a layout through pilihan_cetak and passes the formula to form_cetak. Both
    ''' strings must receive the same pieces in the same order so the printed report matches the
    ''' grid.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' 0= process
        ' 1= accept
        ' 2= reject
        ' 3= cancel
        ' 4= all
        Dim praquery As String = ""
        Dim kriteria As String = ""
        Dim report As String
        Dim kondisi, kriteria2, query, pilihan As String
        Dim a As pilihan_cetak

        pilihan = "1"
        Dim ada As Boolean = False
        Dim counter As Integer = 0

        conn.Close()
        limit_awal = 0
        limit_akhir = interval

        ' The branch text for the report heading comes from ComboBox3 for ADM users. For other
        ' users it is the part of the main status label after " : ", which must contain that
        ' separator.
        Dim kode_cabang1 As String = ""
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            kode_cabang1 = ComboBox3.Text
        Else
            kode_cabang1 = Split(Menu_Utama.ToolStripStatusLabel5.Text, " : ")(1)
        End If
        If Replace(TextBox3.Text, " ", "") = "" Then
            MsgBox("Please, Fill of Year", MsgBoxStyle.Information, "Information")
            Exit Sub
        End If
        If ListView2.Items.Count = 0 Then
            Exit Sub
        End If
        ' menarik syntax untuk combo 1
        praquery &= Split(cek_combobox("1"), vbNullChar)(0)
        ' Field 1 of the cek_combobox result is the formula half, kept in step with the SQL half
        ' in field 0.
        kriteria &= Split(cek_combobox("1"), vbNullChar)(1)
        If praquery = "" Then
            praquery &= Split(cek_combobox("2"), vbNullChar)(0)
            kriteria &= Split(cek_combobox("2"), vbNullChar)(1)
        Else
            If Split(cek_combobox("2"), vbNullChar)(0) <> "" Then
                praquery &= " and " & Split(cek_combobox("2"), vbNullChar)(0)
                kriteria &= " and " & Split(cek_combobox("2"), vbNullChar)(1)
            End If
        End If
        ' membuat syntax sql untuk memfilter collection
        For i As Integer = 0 To ListView2.Items.Count - 1
            If ListView2.Items(i).Checked = True Then
                If praquery = "" Then
                    praquery &= " (( bank_date >= '" & toSQLDate(ListView2.Items(i).SubItems(1).Text) & "' and bank_date <= '" & toSQLDate(ListView2.Items(i).SubItems(2).Text) & "')"
                    kriteria &= " (({entry_collection.bank_date} >= CDate('" & toSQLDate(ListView2.Items(i).SubItems(1).Text) & "') and {entry_collection.bank_date} <= CDate('" & toSQLDate(ListView2.Items(i).SubItems(2).Text) & "'))"
                    ada = True
                Else
                    If counter = 0 Then
                        praquery &= " and (( bank_date >= '" & toSQLDate(ListView2.Items(i).SubItems(1).Text) & "' and bank_date <= '" & toSQLDate(ListView2.Items(i).SubItems(2).Text) & "')"
                        kriteria &= " and (({entry_collection.bank_date} >= CDate('" & toSQLDate(ListView2.Items(i).SubItems(1).Text) & "') and {entry_collection.bank_date} <= CDate('" & toSQLDate(ListView2.Items(i).SubItems(2).Text) & "'))"
                    Else
                        praquery &= " or (bank_date >= '" & toSQLDate(ListView2.Items(i).SubItems(1).Text) & "' and bank_date <= '" & toSQLDate(ListView2.Items(i).SubItems(2).Text) & "')"
                        kriteria &= " or ({entry_collection.bank_date} >= CDate('" & toSQLDate(ListView2.Items(i).SubItems(1).Text) & "') and {entry_collection.bank_date} <= CDate('" & toSQLDate(ListView2.Items(i).SubItems(2).Text) & "'))"
                    End If
                    ada = True
                End If
                counter += 1
            End If
            If i = ListView2.Items.Count - 1 And ada = True Then
                praquery &= ") "
                kriteria &= ") "
            End If
        Next
        If ada = False Then
            If praquery = "" Then
                praquery &= " bank_date like '%" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TextBox3.Text) & "%'"
                ' The formula compares the year of bank_date with the typed year as a number,
                ' while the SQL half matches the year as text inside bank_date.
                kriteria &= " year({entry_collection.bank_date}) = val('" & formula_teks(TextBox3.Text) & "')"
            Else

                praquery &= " and bank_date like '%" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TextBox3.Text) & "%'"
                kriteria &= " and year({entry_collection.bank_date}) = val('" & formula_teks(TextBox3.Text) & "')"
            End If
        End If
        If ToolStripComboBox1.Tag <> 4 Then
            If praquery = "" Then
                praquery &= " status_LHI = '" & ToolStripComboBox1.Tag & "'"
                kriteria &= " {entry_collection.status_LHI} = '" & ToolStripComboBox1.Tag & "'"
            Else
                praquery &= " and status_LHI = '" & ToolStripComboBox1.Tag & "'"
                kriteria &= " and {entry_collection.status_LHI} = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If
        If kode_branc <> "" Then
            If praquery = "" Then
                praquery &= " nomor like '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(kode_branc) & "-%'"
                ' In the formula the wildcard is *, where SQL uses %.
                kriteria &= " {entry_collection.nomor} like '" & formula_teks(kode_branc) & "-*'"
            Else
                praquery &= " and nomor like '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(kode_branc) & "-%'"
                kriteria &= " and {entry_collection.nomor} like '" & formula_teks(kode_branc) & "-*'"
            End If
        End If
        DataGrid_datafield()

        If praquery <> "" Then
            praquery = " where " & praquery
        End If
        commandsql_umum = "select * from entry_collection " & praquery & " order by nomor_lhi,bank_date asc "
        query = commandsql_umum & " limit " & limit_awal & "," & interval

        If execute_commandsql(query, "select", "") = "done" Then
        End If

        commandsql_umumqount = "select count(*) from entry_collection " & praquery & " order by nomor_lhi,bank_date asc "
        execute_commandsql(commandsql_umumqount, "navigasi", "")

        report = kriteria

        ' pilihan is always "4" by the time it is packed into the print request.
        pilihan = "4"

        a = New pilihan_cetak

        a.RadioButton1.Text = "Not Show Detail 1"
        a.RadioButton2.Text = "Not Show Detail 2"
        a.RadioButton3.Text = "Show Detail"
        a.RadioButton3.Visible = True
        ' The dialog is resized so that all three options show.
        a.Height = 136
        a.GroupBox1.Height = 80
        a.ShowDialog()

        ' An empty value means no choice was made, and nothing is printed. The values 1, 2 and 3
        ' pick the first summary, the second summary and the detail report file from the
        ' application folder.
        If a.value <> "" Then
            If a.value = "1" Then
                ' form_cetak reads its request from Tag as "|"-separated fields: title, report
                ' file path, selection formula, pilihan, and the status strip Tag followed by the
                ' branch text.
                form_cetak.Tag = "Print Of Closing Collection" & "|" & App_Path() & "entry_collection_cetak.rpt" & "|" & report & "|" & pilihan & "|" & menu_utama.StatusStrip.Tag & " " & kode_cabang1
            ElseIf a.value = "2" Then
                form_cetak.Tag = "Print Of Closing Collection" & "|" & App_Path() & "entry_collection_cetak2.rpt" & "|" & report & "|" & pilihan & "|" & menu_utama.StatusStrip.Tag & " " & kode_cabang1
            ElseIf a.value = "3" Then
                form_cetak.Tag = "Print Of Closing Collection" & "|" & App_Path() & "entry_collection_cetak_detail.rpt" & "|" & report & "|" & pilihan & "|" & menu_utama.StatusStrip.Tag & " " & kode_cabang1
            End If
            form_cetak.ShowDialog()
        End If

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Moves back one page, never below offset 0. From offset 200 it goes to 100 with limit_akhir
    ''' 200, and from 50 it goes to 0 with limit_akhir 100. It then reloads the page from
    ''' commandsql_umum and recounts for the label and buttons.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles previous1.Click
        Dim queryfull As String

        If limit_awal - interval >= 0 Then
            limit_awal = (limit_awal - interval)
            limit_akhir = (limit_awal + interval)
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        queryfull = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(queryfull, "select", "")

        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Moves forward one page using the total from the last count. With 250 records and limit_akhir
    ''' 100 it goes to offset 100 and end 200. From end 200 the next step would pass 250, so
    ''' limit_akhir becomes 250 and the offset 200.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles next1.Click
        Dim queryfull As String

        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = (limit_akhir + interval)
            limit_awal = (limit_akhir - interval)
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        queryfull = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(queryfull, "select", "")

        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' The limit count here is limit_akhir, which equals interval after the reset, so the query
    ''' ends in "limit 0,100".
    ''' </summary>
    Private Sub first1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles first1.Click
        Dim queryfull As String

        limit_awal = 0
        limit_akhir = interval
        queryfull = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(queryfull, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Starts the last page at the highest multiple of interval below the total: 250 records give
    ''' 249 - 49 = 200. A total of interval or less gives offset 0.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles last1.Click
        Dim queryfull As String

        If jumlah_record - interval > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If

        limit_akhir = jumlah_record
        ' The limit count here is the full total, which still returns only the remaining rows, for
        ' example 50 rows from offset 200 of 250.
        queryfull = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(queryfull, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Returns the sql condition and the formula condition for search row 1 or 2, joined by
    ''' vbNullChar. Both halves are empty when the search box holds only spaces or the combo text
    ''' matches no case. Callers test the SQL
    ''' half for "" to decide whether to prefix " and ".
    ''' </summary>
    Public Function cek_combobox(ByVal no_combo As String) As String
        Dim praquery As String = ""
        Dim kriteria As String = ""

        Select Case no_combo
            ' Row 1 reads ComboBox1 and TextBox1, and text that is blank or only spaces adds no
            ' condition.
            Case "1"
                ' menarik syntax untuk combo 1
                If Len(Replace(TextBox1.Text, " ", "")) <> 0 Then
                    ' The combo text selects the column; a text matching none of these cases
                    ' leaves both halves empty.
                    Select Case ComboBox1.Text
                        Case "No LHI"
                            ' Text search is a contains match: SQL gets the MySqlHelper-escaped
                            ' text between % signs, and the formula gets the quote-doubled text
                            ' between * signs.
                            praquery = "nomor_lhi like '%" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            kriteria = "{entry_collection.nomor_lhi} like '*" & formula_teks(TextBox1.Text) & "*'"
                        Case "Collector Code"
                            praquery = "collector_code like '%" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            kriteria = "{entry_collection.collector_code} like '*" & formula_teks(TextBox1.Text) & "*'"
                        Case "LHI Status"
                            ' Status text is matched the other way round: each status word that
                            ' contains the typed text, ignoring case, adds its code. Typing "ce"
                            ' matches Process, Accept and Cancel and gives "( status_LHI = '0' or
                            ' status_LHI = '1' or status_LHI = '3')".
                            If LCase("Process").Contains(LCase(TextBox1.Text)) Then
                                praquery = " status_LHI = '0'"
                                kriteria = "{entry_collection.status_LHI} = '0'"
                            End If
                            If LCase("Accept").Contains(LCase(TextBox1.Text)) Then
                                If praquery = "" Then
                                    praquery = "status_LHI = '1'"
                                    kriteria = "{entry_collection.status_LHI} = '1'"
                                Else
                                    praquery &= " or status_LHI = '1'"
                                    kriteria &= " or {entry_collection.status_LHI} = '1'"
                                End If
                            End If
                            If LCase("Reject").Contains(LCase(TextBox1.Text)) Then
                                If praquery = "" Then
                                    praquery = "status_LHI = '2'"
                                    kriteria = "{entry_collection.status_LHI} = '2'"
                                Else
                                    praquery &= " or status_LHI = '2'"
                                    kriteria &= " or {entry_collection.status_LHI} = '2'"
                                End If
                            End If
                            If LCase("Cancel").Contains(LCase(TextBox1.Text)) Then
                                If praquery = "" Then
                                    praquery = "status_LHI = '3'"
                                    kriteria = "{entry_collection.status_LHI} = '3'"
                                Else
                                    praquery &= " or status_LHI = '3'"
                                    kriteria &= " or {entry_collection.status_LHI} = '3'"
                                End If
                            End If
                            If LCase("Posting").Contains(LCase(TextBox1.Text)) Then
                                If praquery = "" Then
                                    praquery = "status_LHI = '4'"
                                    kriteria = "{entry_collection.status_LHI} = '4'"
                                Else
                                    praquery &= " or status_LHI = '4'"
                                    kriteria &= " or {entry_collection.status_LHI} = '4'"
                                End If
                            End If
                            ' The OR list is bracketed so that callers joining it with " and "
                            ' keep it as one condition.
                            If praquery <> "" Then
                                praquery = "(" & praquery & ")"
                                kriteria = "(" & kriteria & ")"
                            End If
                    End Select

                End If
            Case "2"
                ' menarik syntax untuk combo 2
                If Len(Replace(TextBox2.Text, " ", "")) <> 0 Then
                    Select Case ComboBox2.Text
                        Case "No LHI"
                            praquery = "nomor_lhi like '%" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            kriteria = "{entry_collection.nomor_lhi} like '*" & formula_teks(TextBox2.Text) & "*'"
                        Case "Collector Code"
                            praquery = "collector_code like '%" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            kriteria = "{entry_collection.collector_code} like '*" & formula_teks(TextBox2.Text) & "*'"
                        ' Row 2 reacts to the "SP Status" entry, where row 1 uses "LHI Status";
                        ' the matching rules are the same.
                        Case "SP Status"
                            If LCase("Process").Contains(LCase(TextBox2.Text)) Then
                                praquery = " status_LHI = '0'"
                                kriteria = "{entry_collection.status_LHI} = '0'"
                            End If
                            If LCase("Accept").Contains(LCase(TextBox2.Text)) Then
                                If praquery = "" Then
                                    praquery = "status_LHI = '1'"
                                    kriteria = "{entry_collection.status_LHI} = '1'"
                                Else
                                    praquery &= " or status_LHI = '1'"
                                    kriteria &= " or {entry_collection.status_LHI} = '1'"
                                End If
                            End If
                            If LCase("Reject").Contains(LCase(TextBox2.Text)) Then
                                If praquery = "" Then
                                    praquery = "status_LHI = '2'"
                                    kriteria = "{entry_collection.status_LHI} = '2'"
                                Else
                                    praquery &= " or status_LHI = '2'"
                                    kriteria &= " or {entry_collection.status_LHI} = '2'"
                                End If
                            End If
                            If LCase("Cancel").Contains(LCase(TextBox2.Text)) Then
                                If praquery = "" Then
                                    praquery = "status_LHI = '3'"
                                    kriteria = "{entry_collection.status_LHI} = '3'"
                                Else
                                    praquery &= " or status_LHI = '3'"
                                    kriteria &= " or {entry_collection.status_LHI} = '3'"
                                End If
                            End If
                            If LCase("Posting").Contains(LCase(TextBox2.Text)) Then
                                If praquery = "" Then
                                    praquery = "status_LHI = '4'"
                                    kriteria = "{entry_collection.status_LHI} = '4'"
                                Else
                                    praquery &= " or status_LHI = '4'"
                                    kriteria &= " or {entry_collection.status_LHI} = '4'"
                                End If
                            End If
                            If praquery <> "" Then
                                praquery = "(" & praquery & ")"
                                kriteria = "(" & kriteria & ")"
                            End If
                    End Select

                End If
        End Select
        ' vbNullChar separates the two halves, and callers split on it to take field 0 or field 1.
        Return praquery & vbNullChar & kriteria
    End Function
    ''' <summary>
    ''' Parses the text with CDate, which follows the current culture, and rebuilds it as
    ''' "yyyy-MM-dd HH:mm:ss" with each part padded to two digits, so month 3 and day 5 become "03"
    ''' and "05". The ListView2 dates are shown as dd/MM/yyyy, so the result depends on the culture
    ''' reading that order.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput)
        Dim varYear As String = Year(CDate(dateInput))
        Dim varMonth As String = Month(CDate(dateInput))
        Dim varDay As String = Microsoft.VisualBasic.Day(CDate(dateInput))
        Dim varHour As String = Hour(CDate(dateInput))
        Dim varMinute As String = Minute(CDate(dateInput))
        Dim Varsecond As String = Second(CDate(dateInput))

        Dim outputStr

        If Len(varHour) = 1 Then
            varHour = "0" & varHour
        ElseIf Len(varHour) = 0 Then
            varHour = "00"
        End If

        If Len(varMinute) = 1 Then
            varMinute = "0" & varMinute
        ElseIf Len(varMinute) = 0 Then
            varMinute = "00"
        End If

        If Len(Varsecond) = 1 Then
            Varsecond = "0" & Varsecond
        ElseIf Len(Varsecond) = 0 Then
            Varsecond = "00"
        End If

        If Len(varDay) = 1 Then
            varDay = "0" & varDay
        ElseIf Len(varDay) = 0 Then
            varDay = "00"
        End If

        If Len(varMonth) = 1 Then
            varMonth = "0" & varMonth
        ElseIf Len(varMonth) = 0 Then
            varMonth = "00"
        End If
        outputStr = varYear & "-" & varMonth & "-" & varDay & " " & varHour & ":" & varMinute & ":" & Varsecond
        toSQLDate = outputStr
        Return toSQLDate
    End Function
    ''' <summary>
    ''' Doubles single quotes for literals inside the report formula, so a'b becomes a''b.
    ''' </summary>
    Private Function formula_teks(ByVal nilai As String) As String
        Return Replace(nilai, "'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds both column sets so widths keep their percentages after a resize; rows already
    ''' shown keep their cells.
    ''' </summary>
    Private Sub report_sales_order_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        DataGrid_datafield()
        DataGrid_datafield2()

    End Sub
    ''' <summary>
    ''' Maps the status choice to its code in Tag. "All" is 4, which the search and print buttons
    ''' treat as no status filter, and unknown text falls back to Process (0).
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged

        Select Case ToolStripComboBox1.Text
            Case "Process"
                ToolStripComboBox1.Tag = "0"
            Case "Accept"
                ToolStripComboBox1.Tag = "1"
            Case "Reject"
                ToolStripComboBox1.Tag = "2"
            Case "Cancel"
                ToolStripComboBox1.Tag = "3"
            Case "All"
                ToolStripComboBox1.Tag = "4"
            Case Else
                ToolStripComboBox1.Tag = "0"
        End Select
    End Sub

    ''' <summary>
    ''' Replacing the typed apostrophe, after a beep, keeps it out of the year box; other characters
    ''' pass through unchanged.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Runs on every change of the year text, including the one made by the Load handler, and
    ''' reloads ListView2 with that year's periods from cut_off_date_collector through a query
    ''' parameter. Clearing the list drops any check marks, so periods must be checked again after
    ''' the year changes.
    ''' </summary>
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim reader As MySql.Data.MySqlClient.MySqlDataReader
        Dim commandsql As String
        Dim i As Integer
        Dim tanggal As DateTime = New DateTime


        ' Opens the shared connection only if it is not open already; it is closed at the end of
        ' the handler.
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If

        commandsql = "select *from cut_off_date_collector where year = @year"
        cmd = New MySql.Data.MySqlClient.MySqlCommand(commandsql, conn)
        cmd.Parameters.AddWithValue("@year", TextBox3.Text)
        reader = cmd.ExecuteReader()
        i = 0
        DataGrid_datafield2()
        ListView2.Items.Clear()
        Do While (reader.Read())
            item = ListView2.Items.Add(bulan(reader.GetString("month"), "angka"))
            tanggal = reader.GetString("starting_date")
            item.SubItems.Add(Format(tanggal, ("dd/MM/yyyy")))
            tanggal = reader.GetString("ending_date")
            item.SubItems.Add(Format(tanggal, ("dd/MM/yyyy")))
            tanggal = reader.GetString("end_of_week1")
            ' A stored year of 9998 shows as an empty cell instead of a date.
            If tanggal.Year = 9998 Then
                item.SubItems.Add("")
            Else
                item.SubItems.Add(Format(tanggal, ("dd/MM/yyyy")))
            End If
            tanggal = reader.GetString("end_of_week2")
            If tanggal.Year = 9998 Then
                item.SubItems.Add("")
            Else
                item.SubItems.Add(Format(tanggal, ("dd/MM/yyyy")))
            End If
            tanggal = reader.GetString("end_of_week3")
            If tanggal.Year = 9998 Then
                item.SubItems.Add("")
            Else
                item.SubItems.Add(Format(tanggal, ("dd/MM/yyyy")))
            End If
            tanggal = reader.GetString("end_of_week4")
            If tanggal.Year = 9998 Then
                item.SubItems.Add("")
            Else
                item.SubItems.Add(Format(tanggal, ("dd/MM/yyyy")))
            End If
            tanggal = reader.GetString("end_of_week5")
            If tanggal.Year = 9998 Then
                item.SubItems.Add("")
            Else
                item.SubItems.Add(Format(tanggal, ("dd/MM/yyyy")))
            End If
            ' Tag is first set from column 0 and then replaced by the nomor column through index
            ' i.
            item.Tag = reader.GetString(0)

            ListView2.Items(i).Tag = reader.GetString("nomor")
            If (i Mod 2 = 0) Then
                ListView2.Items(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView2.Items(i).BackColor = Color.White
            End If

            i += 1
        Loop

        reader.Close()
        cmd.Dispose()
        conn.Close()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub
    ''' <summary>
    ''' Fills ComboBox3 with every branch name, preceded by an empty entry that stands for no branch
    ''' filter. Always returns True.
    ''' </summary>
    Public Function cek_branc()
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim commandsql As String
        Dim reader As MySql.Data.MySqlClient.MySqlDataReader

        Dim pencocokan As Integer = 0

        conn.Open()
        commandsql = "select *from master_cabang"
        cmd = New MySql.Data.MySqlClient.MySqlCommand(commandsql, conn)
        ComboBox3.Items.Clear()

        reader = cmd.ExecuteReader()
        ComboBox3.Items.Add("")
        Do While (reader.Read())
            ComboBox3.Items.Add(reader.GetString("nama_cabang"))
        Loop

        reader.Close()
        cmd.Dispose()

        conn.Close()
        Return True
    End Function

    ''' <summary>
    ''' Translates the chosen branch name into kode_branc, and the blank entry clears the filter.
    ''' When several rows share the name the last one read wins, and when none matches, kode_branc
    ''' keeps its earlier value.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim commandsql As String
        Dim reader As MySql.Data.MySqlClient.MySqlDataReader

        If ComboBox3.Text = "" Then
            kode_branc = ""
        Else
            conn.Open()
            commandsql = "select *from master_cabang where nama_cabang = @nama_cabang"
            cmd = New MySql.Data.MySqlClient.MySqlCommand(commandsql, conn)
            cmd.Parameters.AddWithValue("@nama_cabang", ComboBox3.Text)
            reader = cmd.ExecuteReader()
            Do While (reader.Read())
                kode_branc = reader.GetString("kode_cabang")
            Loop

            reader.Close()
            cmd.Dispose()
            conn.Close()
        End If
    End Sub
End Class
