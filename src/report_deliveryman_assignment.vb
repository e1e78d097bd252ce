' Shows a paged, filtered list of deliveryman assignment records read from MySQL, and can hand a
' matching selection formula to a print form. The two search buttons build a MySQL WHERE clause
' from two free-text search fields, a date range, a status and a branch code. They store the
' finished query text in commandsql_umum and commandsql_umumqount so the first, previous, next and
' last buttons can re-run it with a different LIMIT. execute_commandsql connects through
' konek_database, fills ListView1 for "select" and sets the page label and navigation buttons for
' "navigasi", storing the total in jumlah_record for later paging. Button2 also builds a parallel
' Crystal formula and opens form_cetak with it.
Imports MySql.Data.MySqlClient

Public Class report_deliveryman_assignment
    ''' <summary>
    ''' commandsql_umum is the last list query without its LIMIT clause, and commandsql_umumqount is
    ''' the count query with the same filter; Button1 or Button2 sets both, and the paging buttons
    ''' reuse them unchanged, adding only a new LIMIT.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    ''' <summary>
    ''' Zero-based offset of the first row on the current page, sent as the first LIMIT value.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' End position of the current page: limit_awal + interval on full pages, or the total row
    ''' count after last1 or a short next1 step; navigasi compares it with jumlah_record to choose
    ''' which buttons stay enabled.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Nothing assigned to an Integer gives 0; the "count" and "navigasi" queries overwrite it with
    ''' the ExecuteScalar total, which next1 and last1 then read.
    ''' </summary>
    Dim jumlah_record As Integer = Nothing
    ''' <summary>
    ''' Rows per page, used as the LIMIT row count and as the paging step.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Shared holder for the ListViewItem being filled inside the select loop of
    ''' execute_commandsql.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' Branch code used as the prefix of nomor_sales_order ("code-%"). ADM users set it through
    ''' ComboBox3, and an empty value means no branch filter; other users get the status label Tag.
    ''' </summary>
    Dim kode_branc As String

    ''' <summary>
    ''' Returns False when the connection file is missing, when it reads as "rusak", or when
    ''' connect_database1 fails. Otherwise returns True once connect_database1 succeeds with the
    ''' file's fields.
    ''' </summary>
    Public Function konek_database() As Boolean
        ' The connection file holds pipe-delimited fields: host, user, password and port are
        ' fields 1 to 4. "rusak" marks an unreadable file.
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                Dim server, username, password, port As String
                ' Each field calls baca_file_koneksi again and splits the result; index 0 is not
                ' used, and a file with fewer than five pipe-separated fields makes the index
                ' access throw.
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
    ''' Rebuilds ListView1's columns from scratch, each width a percentage of the list's current
    ''' width through pengaturan. It runs on load, before every search and on every resize, so the
    ''' widths follow the form. The column order must match the order in which execute_commandsql
    ''' adds subitems.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ' The percentages add up to 100 (10+5+15+5+15+5+10+10+10+5+10), so together the columns
        ' span the list's whole width.
        ListView1.Columns.Add("No Order", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Deliveryman Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Deliveryman Name", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Helper Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Helper Name", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Truck Number", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("No SPB", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("No RO", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Delivery Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Status Deli. Assignment", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Note", pengaturan(10), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        ' Return Nothing in a Boolean function yields False; no caller uses the result.
        Return Nothing
    End Function

    ''' <summary>
    ''' Converts a percentage of ListView1's width to pixels, truncated by Int: an 850-pixel list at
    ''' 15 gives Int(127.5) = 127.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Disables Button2, the search-and-print button, when the first pipe field of
    ''' Menu_Utama.ButtonItem72.Tag is "0", and enables it otherwise; both paths return False.
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem72.Tag, "|")(0) = "0" Then
            Button2.Enabled = False
            Exit Function
        End If
        Button2.Enabled = True
        Return Nothing
    End Function

    ''' <summary>
    ''' Resets paging to the first page and sets the default filters. These are status "Process"
    ''' with Tag "0", the "Existing" table, the first entry of each search-field combo, and today in
    ''' both date pickers shown as dd/MM/yyyy. No query runs here, so the list stays empty until a
    ''' search button is pressed.
    ''' </summary>
    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ToolStripComboBox1.Text = "Process"
        ToolStripComboBox1.Tag = "0"
        ToolStripComboBox2.Text = "Existing"
        ' Items(0) throws if the combo has no items; the first entry becomes the default search
        ' field.
        ComboBox1.Text = ComboBox1.Items(0).ToString
        ComboBox2.Text = ComboBox2.Items(0).ToString
        DateTimePicker1.Value = Now
        DateTimePicker1.Visible = True
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd/MM/yyyy"
        DateTimePicker2.Value = Now
        DateTimePicker2.Visible = True
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = "dd/MM/yyyy"
        ' ADM users can pick any branch from ComboBox3; until they do, kode_branc stays unset,
        ' which compares equal to an empty string, so no branch condition is added.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Label4.Visible = True
            ComboBox3.Visible = True
            ' cek_branc opens the shared conn directly, without going through konek_database.
            cek_branc()
        Else
            Label4.Visible = False
            ComboBox3.Visible = False
            ' Non-ADM users are always limited to the branch whose code is held in the status
            ' label Tag.
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If

        DataGrid_datafield()
        autorisasi_user()
        logging("Open form of report delivery assignment")
    End Sub
    ''' <summary>
    ''' Runs one SQL statement on the shared conn; jenis_query picks the handling. It returns "done"
    ''' for "select", "navigasi" and any other kind, the count as a string for "count", and "fail"
    ''' when konek_database cannot connect. It closes conn and conn2 after a successful run.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim jumlah As Integer
        Dim hasil As String = ""
        Dim hasil_user As String = ""
        Dim myReader As MySqlDataReader
        Dim tgl As Date
        ' Closing first means conn.Open below never runs on an already open connection, which
        ' MySqlConnection rejects.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            Dim msc As MySqlCommand = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ' The old rows are cleared first, so each call shows exactly one page.
                    ListView1.Items.Clear()
                    myReader = msc.ExecuteReader
                    jumlah = 0
                    Do While myReader.Read = True
                        ' no_order is the item text, and the subitems follow in the column order
                        ' from DataGrid_datafield. GetString throws on NULL, so each column read
                        ' here must hold a value for the row to load.
                        item = ListView1.Items.Add(myReader.GetString("no_order"))
                        item.SubItems.Add(myReader.GetString("deliveryman_code"))
                        ' The name column is field 1 of the pipe-split result of
                        ' deliveryman_detail for that code; helper names come the same way from
                        ' helper_detail.
                        item.SubItems.Add(Split(deliveryman_detail(myReader.GetString("deliveryman_code")), "|")(1))
                        item.SubItems.Add(myReader.GetString("helper_code"))
                        item.SubItems.Add(Split(helper_detail(myReader.GetString("helper_code")), "|")(1))
                        item.SubItems.Add(myReader.GetString("truck_number"))
                        item.SubItems.Add(myReader.GetString("no_spb"))
                        item.SubItems.Add(myReader.GetString("no_ro"))
                        ' The deli_date string is converted to Date implicitly, using the current
                        ' culture, then reformatted as dd/MM/yyyy.
                        tgl = myReader.GetString("deli_date")
                        item.SubItems.Add(Format(tgl, "dd/MM/yyyy"))

                        ' Codes "0" to "4" map to Process, Accept, Reject, Cancel and Posting. Any
                        ' other value adds no subitem, so the note would land in the status
                        ' column.
                        If myReader.GetString("status_deliveryman_assignment") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf myReader.GetString("status_deliveryman_assignment") = "1" Then
                            item.SubItems.Add("Accept")
                        ElseIf myReader.GetString("status_deliveryman_assignment") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf myReader.GetString("status_deliveryman_assignment") = "3" Then
                            item.SubItems.Add("Cancel")
                        ElseIf myReader.GetString("status_deliveryman_assignment") = "4" Then
                            item.SubItems.Add("Posting")
                        End If

                        item.SubItems.Add(myReader.GetString("note"))

                        ' ListView1.Items(jumlah) is the item just added, because jumlah counts
                        ' rows since the Clear above; the Tag holds the first column of the select
                        ' * row.
                        item.Tag = myReader.GetString(0)
                        ListView1.Items(jumlah).Tag = myReader.GetString(0)
                        ' Rows are banded: rows 0, 2, 4 and so on are Lavender, the odd rows
                        ' White.
                        If jumlah Mod 2 = 0 Then
                            ListView1.Items(jumlah).BackColor = Color.Lavender
                        Else
                            ListView1.Items(jumlah).BackColor = Color.White
                        End If
                        jumlah += 1

                    Loop
                    myReader.Close()
                    msc.Dispose()
                    hasil = "done"
                ' Str puts a leading space before a non-negative number, so a count of 250 is
                ' returned as " 250".
                Case "count"
                    jumlah_record = msc.ExecuteScalar
                    hasil = Str(jumlah_record)
                    msc.Dispose()
                ' Stores the total from the count query, then writes "start - end dari total" and
                ' enables navigation buttons by comparing the total with limit_awal and
                ' limit_akhir. The first matching branch wins.
                Case "navigasi"
                    jumlah_record = msc.ExecuteScalar
                    ' No rows at or after the offset; with 0 rows the label reads "0 - 0 dari 0"
                    ' and all four buttons are off.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel1.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record <= interval Then
                        ToolStripLabel1.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
                        ToolStripLabel1.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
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
                    msc.Dispose()
                    hasil = "done"
                ' Any other jenis_query runs the statement through a reader and discards any rows
                ' it returns.
                Case Else
                    myReader = msc.ExecuteReader
                    myReader.Close()
                    msc.Dispose()
                    hasil = "done"
            End Select
            conn.Close()
            conn2.Close()
        Else
            ' Nothing is executed and the list keeps its previous rows.
            hasil = "fail"
        End If
        Return hasil
    End Function

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Searches without printing. It resets to the first page and joins the conditions with " and "
    ''' in a fixed order: search field 1, search field 2, date range, status (unless "All") and
    ''' branch prefix. It then runs the paged select and the navigasi count on the table chosen in
    ''' ToolStripComboBox2.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim where_mysql As String = ""
        conn.Close()
        limit_awal = 0
        limit_akhir = interval
        ' cek_combobox returns the MySQL condition and the Crystal formula separated by
        ' vbNullChar; only index 0, the MySQL part, is used here.
        where_mysql = where_mysql + Split(cek_combobox("1"), vbNullChar)(0)
        If where_mysql = "" Then
            where_mysql = where_mysql + Split(cek_combobox("2"), vbNullChar)(0)
        ElseIf Split(cek_combobox("2"), vbNullChar)(0) <> "" Then
            where_mysql = where_mysql & " and " & Split(cek_combobox("2"), vbNullChar)(0)
        End If
        ' This parses as DateTimePicker1.Checked And (DateTimePicker2.Checked = True), so the date
        ' range applies only when both pickers are checked; their ValueChanged handlers keep the
        ' two checks in step.
        If DateTimePicker1.Checked And DateTimePicker2.Checked = True Then

            ' A start later than the end is rejected only when the calendar days differ. The same
            ' day with a later start time, such as 10:00 against 09:00, passes.
            If (DateTimePicker1.Value <> DateTimePicker2.Value) Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then

                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                    Else
                        MsgBox("Please Check Deli Date Period (The first date is greater than the second date)")
                        Return
                    End If

                End If
            End If
            ' .Date cuts both bounds to midnight before toSQLDate formats them, and both bounds
            ' are inclusive.
            If where_mysql = "" Then
                where_mysql = where_mysql & " deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            Else
                where_mysql = where_mysql & " and deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            End If
        End If

        ' Tag "4", which the status combo sets for "All", leaves out the status condition; any
        ' other Tag is compared as a quoted string.
        If ToolStripComboBox1.Tag <> 4 Then
            If where_mysql = "" Then
                where_mysql = where_mysql & " status_deliveryman_assignment = '" & ToolStripComboBox1.Tag & "'"
            Else
                where_mysql = where_mysql & " and status_deliveryman_assignment = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If
        ' Matches sales order numbers that begin with the branch code followed by a hyphen.
        If kode_branc <> "" Then
            If where_mysql = "" Then
                where_mysql = where_mysql & " nomor_sales_order like '" & kode_branc & "-%'"
            Else
                where_mysql = where_mysql & " and nomor_sales_order like '" & kode_branc & "-%'"
            End If
        End If
        DataGrid_datafield()
        If where_mysql <> "" Then
            where_mysql = " where " & where_mysql
        End If
        ' "Existing" reads entry_deliveryman_assignment; any other choice reads
        ' entry_deliveryman_assignment_backup with the same filter.
        If ToolStripComboBox2.Text = "Existing" Then
            commandsql_umum = "select * from entry_deliveryman_assignment " & where_mysql & " order by no_order,deli_date asc "
            ' "limit offset,count" returns interval rows starting at limit_awal; the result string
            ' is not used.
            If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") = "done" Then

            End If
            ' The count uses the same WHERE clause, so the navigasi total matches the rows being
            ' paged; the ORDER BY does not change the count.
            commandsql_umumqount = "select count(*) from entry_deliveryman_assignment " & where_mysql & " order by no_order,deli_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
            commandsql_umum = "select * from entry_deliveryman_assignment_backup " & where_mysql & " order by no_order,deli_date asc "
            If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") = "done" Then

            End If
            commandsql_umumqount = "select count(*) from entry_deliveryman_assignment_backup " & where_mysql & " order by no_order,deli_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        End If


    End Sub

    ''' <summary>
    ''' When a row is selected, this sets the shared isi_form flag; On Error Resume Next lets any
    ''' error in these checks pass silently.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        If ListView1.Items.Count = 0 Then Exit Sub
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        isi_form = True
    End Sub

    ''' <summary>
    ''' Builds the same MySQL filter as Button1 and, in where_mysql2, a parallel Crystal formula
    ''' with braced field names, CDate bounds and * wildcards. After the list refresh it asks
    ''' through pilihan_cetak for a report with or without detail and opens form_cetak. branc2 is
    ''' the branch name for the report header.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim where_mysql As String = ""
        Dim where_mysql2 As String = ""
        Dim command_sql2, kategori_filter As String
        ' Overwritten with "4" before printing; it travels as the fourth pipe field of
        ' form_cetak.Tag.
        kategori_filter = "1"
        conn.Close()
        limit_awal = 0
        limit_akhir = interval
        Dim branc2 As String = ""
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            branc2 = ComboBox3.Text
        Else
            ' Non-ADM users take the text after " : " in the status label; a label without that
            ' separator makes index 1 throw.
            branc2 = Split(Menu_Utama.ToolStripStatusLabel5.Text, " : ")(1)
        End If


        where_mysql = where_mysql + Split(cek_combobox("1"), vbNullChar)(0)
        ' Index 1 is the Crystal part. Name searches return an empty Crystal part, so only the
        ' list query carries them.
        where_mysql2 = where_mysql2 + Split(cek_combobox("1"), vbNullChar)(1)

        If where_mysql = "" Then
            where_mysql = where_mysql + Split(cek_combobox("2"), vbNullChar)(0)
            where_mysql2 = where_mysql2 + Split(cek_combobox("2"), vbNullChar)(1)

        ElseIf Split(cek_combobox("2"), vbNullChar)(0) <> "" Then
            where_mysql = where_mysql & " and " & Split(cek_combobox("2"), vbNullChar)(0)
            ' The MySQL part can be non-empty while the Crystal part is empty, so the Crystal side
            ' checks its own emptiness before adding " and ".
            If where_mysql2 = "" Then
                where_mysql2 = Split(cek_combobox("2"), vbNullChar)(1)
            ElseIf Split(cek_combobox("2"), vbNullChar)(1) <> "" Then
                where_mysql2 = where_mysql2 & " and " & Split(cek_combobox("2"), vbNullChar)(1)
            End If
        End If
        If DateTimePicker1.Checked And DateTimePicker2.Checked = True Then
            If (DateTimePicker1.Value <> DateTimePicker2.Value) Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then

                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                    Else
                        MsgBox("Please Check Deli Date Period (The first date is greater than the second date)")
                        Return
                    End If

                End If
            End If
            If where_mysql = "" Then
                where_mysql = where_mysql & " deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                ' Crystal field references are written in braces and compared against CDate of the
                ' same date string that the MySQL part uses.
                where_mysql2 = where_mysql2 & " {entry_deliveryman_assignment.deli_date} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {entry_deliveryman_assignment.deli_date} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"
            Else
                where_mysql = where_mysql & " and deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                ' If(where_mysql2 = "", " ", " and ") prevents a leading "and" when earlier
                ' conditions existed only on the MySQL side.
                where_mysql2 = where_mysql2 & If(where_mysql2 = "", " ", " and ") & "{entry_deliveryman_assignment.deli_date} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {entry_deliveryman_assignment.deli_date} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"
            End If
        End If

        If ToolStripComboBox1.Tag <> 4 Then
            If where_mysql = "" Then
                where_mysql = where_mysql & " status_deliveryman_assignment = '" & ToolStripComboBox1.Tag & "'"
                where_mysql2 = where_mysql2 & " {entry_deliveryman_assignment.status_deliveryman_assignment} = '" & ToolStripComboBox1.Tag & "'"
            Else
                where_mysql = where_mysql & " and status_deliveryman_assignment = '" & ToolStripComboBox1.Tag & "'"
                where_mysql2 = where_mysql2 & If(where_mysql2 = "", " ", " and ") & "{entry_deliveryman_assignment.status_deliveryman_assignment} = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If
        If kode_branc <> "" Then
            If where_mysql = "" Then
                where_mysql = where_mysql & " nomor_sales_order like '" & kode_branc & "-%'"
                ' Crystal LIKE uses * as its wildcard where MySQL uses %.
                where_mysql2 = where_mysql2 & " {entry_deliveryman_assignment.nomor_sales_order} like '" & kode_branc & "-*'"
            Else
                where_mysql = where_mysql & " and nomor_sales_order like '" & kode_branc & "-%'"
                where_mysql2 = where_mysql2 & If(where_mysql2 = "", " ", " and ") & "{entry_deliveryman_assignment.nomor_sales_order} like '" & kode_branc & "-*'"
            End If
        End If
        DataGrid_datafield()
        If where_mysql <> "" Then
            where_mysql = " where " & where_mysql
        End If

        If ToolStripComboBox2.Text = "Existing" Then
            commandsql_umum = "select * from entry_deliveryman_assignment " & where_mysql & " order by no_order,deli_date asc "
            If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") = "done" Then

            End If
            commandsql_umumqount = "select count(*) from entry_deliveryman_assignment " & where_mysql & " order by no_order,deli_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
            ' The formula has no "where" prefix.
            command_sql2 = where_mysql2
            kategori_filter = "4"
            ' An empty value from pilihan_cetak means nothing is printed. "1" selects the summary
            ' report file and "2" the detail report file; form_cetak is then shown modally.
            Dim lihat_detail As pilihan_cetak = New pilihan_cetak
            lihat_detail.RadioButton1.Text = "Not Show Detail"
            lihat_detail.RadioButton2.Text = "Show Detail"
            lihat_detail.ShowDialog()
            If lihat_detail.value <> "" Then
                If lihat_detail.value = "1" Then
                    ' form_cetak.Tag is pipe-delimited: title, report file path, selection
                    ' formula, kategori_filter, and header text with the branch.
                    form_cetak.Tag = "Print Of Deliveryman Assignment|" & App_Path() & "entry_deliveryman_assignment_cetak.rpt|" & command_sql2 & "|" & kategori_filter & "|" & Menu_Utama.StatusStrip.Tag & " " & branc2
                ElseIf lihat_detail.value = "2" Then
                    form_cetak.Tag = "Print Of Deliveryman Assignment|" & App_Path() & "entry_deliveryman_assignment_cetak_detail.rpt|" & command_sql2 & "|" & kategori_filter & "|" & Menu_Utama.StatusStrip.Tag & " " & branc2
                End If
                form_cetak.ShowDialog()
            End If

        Else
            ' The backup branch passes the same formula, with entry_deliveryman_assignment field
            ' names, and the same report files.
            commandsql_umum = "select * from entry_deliveryman_assignment_backup " & where_mysql & " order by no_order,deli_date asc "
            If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") = "done" Then

            End If
            commandsql_umumqount = "select count(*) from entry_deliveryman_assignment_backup " & where_mysql & " order by no_order,deli_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
            command_sql2 = where_mysql2
            kategori_filter = "4"
            Dim lihat_detail As pilihan_cetak = New pilihan_cetak
            lihat_detail.RadioButton1.Text = "Not Show Detail"
            lihat_detail.RadioButton2.Text = "Show Detail"
            lihat_detail.ShowDialog()
            If lihat_detail.value <> "" Then
                If lihat_detail.value = "1" Then
                    form_cetak.Tag = "Print Of Deliveryman Assignment|" & App_Path() & "entry_deliveryman_assignment_cetak.rpt|" & command_sql2 & "|" & kategori_filter & "|" & Menu_Utama.StatusStrip.Tag & " " & branc2
                ElseIf lihat_detail.value = "2" Then
                    form_cetak.Tag = "Print Of Deliveryman Assignment|" & App_Path() & "entry_deliveryman_assignment_cetak_detail.rpt|" & command_sql2 & "|" & kategori_filter & "|" & Menu_Utama.StatusStrip.Tag & " " & branc2
                End If
                form_cetak.ShowDialog()
            End If
        End If

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Steps back one page, clamped at 0: offset 200 becomes 100 with end 200, and offset 50
    ''' becomes 0 with end 100. It then re-runs the stored select and the count.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Moves forward one page; the step uses the total from the last navigasi. For 250 rows, end
    ''' 100 becomes end 200 at offset 100. From end 200, 300 exceeds 250, so the end becomes 250 and
    ''' the offset 200.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Here the LIMIT row count is limit_akhir, which equals interval on the first page.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Jumps to the page holding the last row, then refreshes the list and the navigation state.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        ' Start of the last partial page. For 250 rows, 249 - (249 Mod 100) = 200. The second
        ' LIMIT value is a row count, not an end index, so passing the total returns all remaining
        ' rows.
        If jumlah_record - interval > 0 Then
            ' For 200 rows: 199 - (199 Mod 100) = 100, so the last page shows rows 101 to 200.
            limit_awal = jumlah_record - 1 - ((jumlah_record - 1) Mod interval)
        Else
            ' With interval rows or fewer, the offset is 0: 100 - 100 = 0 is not positive.
            limit_awal = 0
        End If
        ' With the end equal to the total, navigasi takes its last-page branch and turns off next
        ' and last.
        limit_akhir = jumlah_record
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Builds one search condition for search field "1" or "2". The result is the mysql condition
    ''' and the Crystal selection formula, joined by vbNullChar. If the box is empty or holds only
    ''' spaces, both are empty. The MySQL part is escaped with EscapeString; the Crystal part uses
    ''' the raw text with * wildcards.
    ''' </summary>
    Function cek_combobox(ByVal no_combo As String) As String
        Dim where_mysql As String = ""
        Dim where_mysql2 As String = ""
        Dim hasil As String = ""
        Select Case no_combo
            Case "1"
                ' Text made only of spaces counts as empty, so no condition is made for that
                ' field.
                If Len(Replace(TextBox1.Text, " ", "")) <> 0 Then
                    Select Case ComboBox1.Text

                        Case "Order No"
                            where_mysql = "no_order like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            where_mysql2 = "{entry_deliveryman_assignment.no_order} like '*" & TextBox1.Text & "*'"
                        Case "Deliveryman Code"
                            where_mysql = "deliveryman_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            where_mysql2 = "{entry_deliveryman_assignment.deliveryman_code} like '*" & TextBox1.Text & "*'"
                        Case "Deliveryman Name"
                            ' Name searches match codes through a subquery on the deliveryman
                            ' table, and no Crystal part is built; Helper Name works the same way
                            ' on the helper table.
                            where_mysql = "deliveryman_code = any (select deliveryman_code from deliveryman where deliveryman_name like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"

                        Case "Helper Code"
                            where_mysql = "helper_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            where_mysql2 = "{entry_deliveryman_assignment.helper_code} like '*" & TextBox1.Text & "*'"
                        Case "Helper Name"
                            where_mysql = "helper_code = any (select helper_code from helper where helper_name like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"

                        Case "Truck Number"
                            where_mysql = "truck_number like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            where_mysql2 = "{entry_deliveryman_assignment.truck_number} like '*" & TextBox1.Text & "*'"
                        Case "No SPB"
                            where_mysql = "no_spb like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            where_mysql2 = "{entry_deliveryman_assignment.no_spb} like '*" & TextBox1.Text & "*'"
                        Case "No RO"
                            where_mysql = "no_ro like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            where_mysql2 = "{entry_deliveryman_assignment.no_ro} like '*" & TextBox1.Text & "*'"
                        ' The typed text is matched case-insensitively as a substring of each
                        ' status label, and every matching code is joined with " or ". "e" matches
                        ' Process, Accept, Reject and Cancel, giving codes 0 to 3; "post" gives
                        ' only 4.
                        Case "SP Status"
                            If LCase("Process").Contains(LCase(TextBox1.Text)) Then
                                where_mysql = " status_deliveryman_assignment = '0'"
                                where_mysql2 = "{entry_deliveryman_assignment.status_deliveryman_assignment} = '0'"

                            End If
                            If LCase("Accept").Contains(LCase(TextBox1.Text)) Then
                                If where_mysql = "" Then
                                    where_mysql = "status_deliveryman_assignment = '1'"
                                    where_mysql2 = "{entry_deliveryman_assignment.status_deliveryman_assignment} = '1'"
                                Else
                                    where_mysql = where_mysql & " or status_deliveryman_assignment = '1'"
                                    where_mysql2 = where_mysql2 & " or {entry_deliveryman_assignment.status_deliveryman_assignment} = '1'"
                                End If

                            End If
                            If LCase("Reject").Contains(LCase(TextBox1.Text)) Then
                                If where_mysql = "" Then
                                    where_mysql = "status_deliveryman_assignment = '2'"
                                    where_mysql2 = "{entry_deliveryman_assignment.status_deliveryman_assignment} = '2'"
                                Else
                                    where_mysql = where_mysql & " or status_deliveryman_assignment = '2'"
                                    where_mysql2 = where_mysql2 & " or {entry_deliveryman_assignment.status_deliveryman_assignment} = '2'"
                                End If

                            End If
                            If LCase("Cancel").Contains(LCase(TextBox1.Text)) Then
                                If where_mysql = "" Then
                                    where_mysql = "status_deliveryman_assignment = '3'"
                                    where_mysql2 = "{entry_deliveryman_assignment.status_deliveryman_assignment} = '3'"
                                Else
                                    where_mysql = where_mysql & " or status_deliveryman_assignment = '3'"
                                    where_mysql2 = where_mysql2 & " or {entry_deliveryman_assignment.status_deliveryman_assignment} = '3'"
                                End If

                            End If

                            If LCase("Posting").Contains(LCase(TextBox1.Text)) Then
                                If where_mysql = "" Then
                                    where_mysql = "status_deliveryman_assignment = '4'"
                                    where_mysql2 = "{entry_deliveryman_assignment.status_deliveryman_assignment} = '4'"
                                Else
                                    where_mysql = where_mysql & " or status_deliveryman_assignment = '4'"
                                    where_mysql2 = where_mysql2 & " or {entry_deliveryman_assignment.status_deliveryman_assignment} = '4'"
                                End If

                            End If
                    End Select
                End If

            ' Field 2 follows the same rules, using TextBox2 and ComboBox2.
            Case "2"
                If Len(Replace(TextBox2.Text, " ", "")) <> 0 Then
                    Select Case ComboBox2.Text
                        Case "Order No"
                            where_mysql = "no_order like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            where_mysql2 = "{entry_deliveryman_assignment.no_order} like '*" & TextBox2.Text & "*'"
                        Case "Deliveryman Code"
                            where_mysql = "deliveryman_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            where_mysql2 = "{entry_deliveryman_assignment.deliveryman_code} like '*" & TextBox2.Text & "*'"
                        Case "Deliveryman Name"
                            where_mysql = "deliveryman_code = any (select deliveryman_code from deliveryman where deliveryman_name like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"

                        Case "Helper Code"
                            where_mysql = "helper_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            where_mysql2 = "{entry_deliveryman_assignment.helper_code} like '*" & TextBox2.Text & "*'"
                        Case "Helper Name"
                            where_mysql = "helper_code = any (select helper_code from helper where helper_name like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"

                        Case "Truck Number"
                            where_mysql = "truck_number like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            where_mysql2 = "{entry_deliveryman_assignment.truck_number} like '*" & TextBox2.Text & "*'"
                        Case "No SPB"
                            where_mysql = "no_spb like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            where_mysql2 = "{entry_deliveryman_assignment.no_spb} like '*" & TextBox2.Text & "*'"
                        Case "No RO"
                            where_mysql = "no_ro like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            where_mysql2 = "{entry_deliveryman_assignment.no_ro} like '*" & TextBox2.Text & "*'"
                        Case "SP Status"
                            If LCase("Process").Contains(LCase(TextBox2.Text)) Then
                                where_mysql = " status_deliveryman_assignment = '0'"
                                where_mysql2 = "{entry_deliveryman_assignment.status_deliveryman_assignment} = '0'"

                            End If
                            If LCase("Accept").Contains(LCase(TextBox2.Text)) Then
                                If where_mysql = "" Then
                                    where_mysql = "status_deliveryman_assignment = '1'"
                                    where_mysql2 = "{entry_deliveryman_assignment.status_deliveryman_assignment} = '1'"
                                Else
                                    where_mysql = where_mysql & " or status_deliveryman_assignment = '1'"
                                    where_mysql2 = where_mysql2 & " or {entry_deliveryman_assignment.status_deliveryman_assignment} = '1'"
                                End If

                            End If
                            If LCase("Reject").Contains(LCase(TextBox2.Text)) Then
                                If where_mysql = "" Then
                                    where_mysql = "status_deliveryman_assignment = '2'"
                                    where_mysql2 = "{entry_deliveryman_assignment.status_deliveryman_assignment} = '2'"
                                Else
                                    where_mysql = where_mysql & " or status_deliveryman_assignment = '2'"
                                    where_mysql2 = where_mysql2 & " or {entry_deliveryman_assignment.status_deliveryman_assignment} = '2'"
                                End If

                            End If
                            If LCase("Cancel").Contains(LCase(TextBox2.Text)) Then
                                If where_mysql = "" Then
                                    where_mysql = "status_deliveryman_assignment = '3'"
                                    where_mysql2 = "{entry_deliveryman_assignment.status_deliveryman_assignment} = '3'"
                                Else
                                    where_mysql = where_mysql & " or status_deliveryman_assignment = '3'"
                                    where_mysql2 = where_mysql2 & " or {entry_deliveryman_assignment.status_deliveryman_assignment} = '3'"
                                End If

                            End If

                            If LCase("Posting").Contains(LCase(TextBox2.Text)) Then
                                If where_mysql = "" Then
                                    where_mysql = "status_deliveryman_assignment = '4'"
                                    where_mysql2 = "{entry_deliveryman_assignment.status_deliveryman_assignment} = '4'"
                                Else
                                    where_mysql = where_mysql & " or status_deliveryman_assignment = '4'"
                                    where_mysql2 = where_mysql2 & " or {entry_deliveryman_assignment.status_deliveryman_assignment} = '4'"
                                End If

                            End If
                    End Select
                End If


        End Select
        ' vbNullChar separates the two parts; callers split on it and take index 0 for MySQL and
        ' index 1 for Crystal.
        hasil = where_mysql & vbNullChar & where_mysql2
        Return hasil
    End Function

    ''' <summary>
    ''' Builds a "year-MM-dd HH:mm:ss" string from any date value by zero-padding each part except
    ''' the year. Month 3, day 5 at 9:07:03 gives "03", "05" and "09:07:03". The result is returned
    ''' as Object.
    ''' </summary>
    Function toSQLDate(ByVal dateInput As Object)
        Dim resultSQLDate, tahun, bulan, hari, jam, menit, detik As String
        tahun = Year(dateInput)
        bulan = Month(dateInput)
        hari = Microsoft.VisualBasic.Day(dateInput)

        jam = Hour(dateInput)
        menit = Minute(dateInput)
        detik = Second(dateInput)

        If Len(jam) = 1 Then
            jam = "0" & jam
        ElseIf Len(jam) = 0 Then
            jam = "00"
        End If
        If Len(menit) = 1 Then
            menit = "0" & menit
        ElseIf Len(menit) = 0 Then
            menit = "00"
        End If
        If Len(detik) = 1 Then
            detik = "0" & detik
        ElseIf Len(detik) = 0 Then
            detik = "00"
        End If

        If Len(hari) = 1 Then
            hari = "0" & hari
        ElseIf Len(hari) = 0 Then
            hari = "00"
        End If
        If Len(bulan) = 1 Then
            bulan = "0" & bulan
        ElseIf Len(bulan) = 0 Then
            bulan = "00"
        End If
        resultSQLDate = tahun & "-" & bulan & "-" & hari & " " & jam & ":" & menit & ":" & detik
        toSQLDate = resultSQLDate
        Return toSQLDate
    End Function

    ''' <summary>
    ''' Ties the two pickers' checkboxes together, so the date range is always on for both or off
    ''' for both.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        If DateTimePicker1.Checked = False Then
            DateTimePicker2.Checked = False
        Else
            DateTimePicker2.Checked = True
        End If
    End Sub

    Private Sub DateTimePicker2_ValueChanged(sender As Object, e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        If DateTimePicker2.Checked = False Then
            DateTimePicker1.Checked = False
        Else
            DateTimePicker1.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilding the columns on resize keeps their percentage widths matched to the new list
    ''' width.
    ''' </summary>
    Private Sub report_sales_order_SizeChanged(sender As Object, e As System.EventArgs) Handles MyBase.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Turns the chosen status label into the code kept in Tag; "All" gives "4", which the search
    ''' buttons treat as no status filter, and unrecognised text falls back to "0".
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
    ''' A typed single quote, Chr(39), beeps and is replaced by Chr(0), so it is not entered.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = Chr(39) Then
            Beep()
            e.KeyChar = Chr(0)
        End If

    End Sub
    Private Sub TextBox1_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = Chr(39) Then
            Beep()
            e.KeyChar = Chr(0)
        End If

    End Sub

    ''' <summary>
    ''' Fills ComboBox3 with an empty first entry and then each nama_cabang from master_cabang;
    ''' choosing the empty entry clears the branch filter. It opens conn directly, and the return
    ''' value is always True.
    ''' </summary>
    Public Function cek_branc()
        Dim MySqlCommand As MySqlCommand
        Dim myreader As MySqlDataReader
        Dim jumlah As Integer = 0

        conn.Open()
        Dim commandsql As String
        commandsql = "select *from master_cabang"
        MySqlCommand = New MySqlCommand(commandsql, conn)
        ComboBox3.Items.Clear()
        myreader = MySqlCommand.ExecuteReader
        ComboBox3.Items.Add("")
        Do While myreader.Read
            ComboBox3.Items.Add(myreader.GetString("nama_cabang"))
        Loop

        myreader.Close()
        MySqlCommand.Dispose()
        conn.Close()
        Return True
    End Function

    ''' <summary>
    ''' Looks up kode_cabang for the chosen branch name through a parameter. If several rows match,
    ''' the last one read wins; if none match, kode_branc keeps its previous value. An empty choice
    ''' clears the filter without a query.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged

        Dim MySqlCommand As MySqlCommand
        Dim myreader As MySqlDataReader
        Dim commandsql As String
        If ComboBox3.Text = "" Then
            kode_branc = ""
            Exit Sub
        End If
        conn.Open()

        commandsql = "select *from master_cabang where nama_cabang = @nama_cabang"

        MySqlCommand = New MySqlCommand(commandsql, conn)
        MySqlCommand.Parameters.AddWithValue("@nama_cabang", ComboBox3.Text)
        myreader = MySqlCommand.ExecuteReader

        Do While myreader.Read
            kode_branc = myreader.GetString("kode_cabang")
        Loop

        myreader.Close()
        MySqlCommand.Dispose()

        conn.Close()

    End Sub
End Class
