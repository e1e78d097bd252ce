Imports MySql.Data.MySqlClient
Public Class report_log
    ''' <summary>
    ''' Hold the filtered row query (without its LIMIT clause) and the matching count query built by
    ''' the last search, so the paging buttons can rerun them with a new offset.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    ''' <summary>
    ''' Zero-based row offset of the page on screen; the label shows it plus one as the first row
    ''' number.
    ''' </summary>
    Private limit_awal As Integer = 0
    ''' <summary>
    ''' One past the last row of the current page, capped at the record total on the final page; the
    ''' navigation branch compares it with the total to pick which buttons stay enabled.
    ''' </summary>
    Private limit_akhir As Integer = 1
    ''' <summary>
    ''' Total matching rows, refreshed by each "count" or "navigasi" run of execute_commandsql;
    ''' next1 and last1 compute page bounds from it.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size in rows, used both as the LIMIT row count and as the step for previous and next.
    ''' </summary>
    Dim interval As Integer = 100
    Dim item As ListViewItem
    ''' <summary>
    ''' Reads the connection settings file, splits its content on "|" and passes fields 1 to 4 to
    ''' connect_database1 as server, user, password and port; returns False if the file is missing,
    ''' reads as "rusak", or the connection fails.
    ''' </summary>
    Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            End If
            Dim server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
            Dim username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
            Dim password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
            Dim port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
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
    ''' Rebuilds the five list columns with widths as percentages of the current list width, so it
    ''' is rerun on resize; the column order matches the subitem order filled in execute_commandsql.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("Action Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Username", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Action", pengaturan(20), HorizontalAlignment.Left)
        ListView1.Columns.Add("Note", pengaturan(20), HorizontalAlignment.Left)
        ListView1.Columns.Add("Mac and IP", pengaturan(40), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function
    ''' <summary>
    ''' Converts a percentage into pixels of the list width, truncated; with an 800 pixel list, 10
    ''' gives 80 and 40 gives 320.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        Return Int((ListView1.Width * persen) / 100)
    End Function
    'Izin Akses User For This Form
    Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem16.Tag, "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If
    End Function
    Private Sub laporan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts on the first page and sets a zeroed label before any search has run; the combo
        ' boxes need at least one item, or Items(0) fails.
        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ComboBox1.Text = ComboBox1.Items(0).ToString
        ComboBox2.Text = ComboBox2.Items(0).ToString
        DateTimePicker1.Value = Now()
        DateTimePicker1.Visible = True
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd/MM/yyyy"
        DateTimePicker2.Value = Now()
        DateTimePicker2.Visible = True
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = "dd/MM/yyyy"
        DataGrid_datafield()
        autorisasi_user() 'Izin User
        logging("Open form of report log")
    End Sub
    'Execute Command Sql
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim result As String = ""
        Dim tanggaljam As Date
        ' Closes the shared connection first so that Open cannot fail on a connection already left
        ' open by an earlier call.
        conn.Close()
        If (konek_database() = True) Then
            conn.Open()
            Dim cmd As MySqlCommand
            Dim myData As MySqlDataReader
            Dim sqlquery As String = ""
            cmd = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ' Replaces the whole list with the current page, so rows from the previous
                    ' page never remain.
                    ListView1.Items.Clear()
                    myData = cmd.ExecuteReader
                    Dim nomer As Integer = 0
                    Do While myData.Read
                        ' The raw tanggal text is parsed to a date only for display; the unparsed
                        ' string is kept in the item Tag.
                        tanggaljam = CDate(myData.GetString("tanggal"))
                        item = ListView1.Items.Add(Format(tanggaljam, "dd/MM/yyyy HH:mm:ss"))
                        item.SubItems.Add(myData.GetString("admin_id"))
                        item.SubItems.Add(myData.GetString("action"))
                        item.SubItems.Add(myData.GetString("note"))
                        item.SubItems.Add(myData.GetString("IP_mac"))
                        item.Tag = myData.GetString("tanggal")
                        ListView1.Items(nomer).Tag = myData.GetString("tanggal")
                        ' Alternates row colours by position on the page: rows 0, 2, 4 are
                        ' lavender and rows 1, 3, 5 are white.
                        If nomer Mod 2 = 0 Then
                            ListView1.Items(nomer).BackColor = Color.Lavender
                        Else
                            ListView1.Items(nomer).BackColor = Color.White
                        End If
                        nomer = nomer + 1
                    Loop
                    myData.Close()
                    cmd.Dispose()
                    result = "done"
                Case "count"
                    ' Str puts a leading space before non-negative numbers, so callers read the
                    ' result with Val rather than comparing strings.
                    jumlah_record = cmd.ExecuteScalar
                    result = Str(jumlah_record)
                    cmd.Dispose()
                Case "navigasi"
                    ' Picks the page label and button states from the total and the current
                    ' limits. For example, with 250 rows and a page size of 100, the first page
                    ' shows "1 - 100 dari 250" with only next and last enabled, and the third page
                    ' (offset 200, end 250) shows "201 - 250 dari 250" with next and last
                    ' disabled.
                    jumlah_record = cmd.ExecuteScalar
                    ' Covers an offset at or past the total, including an empty result, where the
                    ' label shows the total three times and every button is disabled.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel1.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record <= interval Then
                        ToolStripLabel1.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    Else
                        ' The current page reaches or passes the last row, so the label ends at
                        ' the total rather than at limit_akhir.
                        If jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
                            ToolStripLabel1.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
                            If limit_awal = 0 Then
                                first1.Enabled = False
                                previous1.Enabled = False
                                next1.Enabled = True
                                last1.Enabled = True
                            Else
                                If jumlah_record = limit_akhir Then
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
                            End If

                        ElseIf jumlah_record > limit_akhir Then
                            ToolStripLabel1.Text = (limit_awal + 1) & " - " & limit_akhir & " dari " & jumlah_record
                            If limit_awal = 0 Then
                                first1.Enabled = False
                                previous1.Enabled = False
                                next1.Enabled = True
                                last1.Enabled = True
                            Else
                                If jumlah_record = limit_akhir Then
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

                        End If
                    End If
                    cmd.Dispose()
                    result = "done"
                Case Else
                    ' Used for statements without a result set, such as the delete in
                    ' ToolStripButton1_Click; the reader is only opened and closed to run the
                    ' statement.
                    myData = cmd.ExecuteReader
                    myData.Close()
                    cmd.Dispose()
                    result = "done"
            End Select
            conn.Close()
            conn2.Close()
        Else
            result = "fail"
        End If
        Return result
    End Function
    'Jika Combo box satu dan filed pertama di pilih
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim sqlquery2 As String
        Dim sqlquery As String = ""
        conn.Close()
        limit_awal = 0
        limit_akhir = interval
        ' Takes only the SQL half of cek_combobox's result; the second filter is joined with "and"
        ' only if the first is non-empty, and otherwise it becomes the whole clause.
        sqlquery = sqlquery & Split(cek_combobox("1"), vbNullChar)(0)
        If sqlquery = "" Then
            sqlquery = sqlquery & Split(cek_combobox("2"), vbNullChar)(0)
        Else
            If Not Split(cek_combobox("2"), vbNullChar)(0) = "" Then
                sqlquery = sqlquery & " and " & Split(cek_combobox("2"), vbNullChar)(0)
            End If
        End If
        'Kriteria Search Time Period
        If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    ' A start later than the end is refused only when the two fall on different
                    ' days; the same day with a later time still passes, because the SQL compares
                    ' dates only.
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then
                    Else
                        MsgBox("Please Check Action Date Period (The first date is greater than the second date)")
                        Exit Sub
                    End If
                End If
            End If
            ' Both bounds are inclusive on the date part of tanggal; toSQLDate is given .Date, so
            ' the time in the literal is always 00:00:00.
            If sqlquery = "" Then
                sqlquery = sqlquery & " date(tanggal) >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and date(tanggal) <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            Else
                sqlquery = sqlquery & " and date(tanggal) >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and date(tanggal) <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            End If
        End If
        DataGrid_datafield()
        If sqlquery <> "" Then
            sqlquery = " where " & sqlquery
        End If
        ' The unpaged query is kept in the field so the paging handlers can append their own
        ' LIMIT.
        commandsql_umum = "select * from log_admin " & sqlquery & " order by tanggal asc "
        sqlquery2 = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(sqlquery2, "select", "") = "done" Then
        End If
        ' The count query shares the same WHERE clause, so the total matches the rows being paged.
        commandsql_umumqount = "select count(*) from log_admin " & sqlquery & " order by tanggal asc "
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    'Jika data di klik dua kali
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        If Not ListView1.Items.Count = 0 Then
            If Not ListView1.SelectedItems.Count = 0 Then
            End If
        End If
    End Sub
    ''' <summary>
    ''' Does the same search as Button1_Click and also builds a report-formula version of each
    ''' filter in parallel, then opens the print form with the filter packed into its Tag.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim sqlquery2, sqlquery, sqlquery_cetak As String
        sqlquery = ""
        sqlquery_cetak = ""
        Dim jenis_report As String = "1"
        conn.Close()
        limit_awal = 0
        limit_akhir = interval
        sqlquery = sqlquery & Split(cek_combobox("1"), vbNullChar)(0)
        ' Index 1 of cek_combobox's result is the report-formula form of the same filter that
        ' index 0 holds in SQL.
        sqlquery_cetak = sqlquery_cetak & Split(cek_combobox("1"), vbNullChar)(1)
        If sqlquery = "" Then
            sqlquery = sqlquery & Split(cek_combobox("2"), vbNullChar)(0)
            sqlquery_cetak = sqlquery_cetak & Split(cek_combobox("2"), vbNullChar)(1)
        Else
            If Not Split(cek_combobox("2"), vbNullChar)(0) = "" Then
                sqlquery = sqlquery & " and " & Split(cek_combobox("2"), vbNullChar)(0)
                sqlquery_cetak = sqlquery_cetak & " and " & Split(cek_combobox("2"), vbNullChar)(1)
            End If
        End If
        'Kriteria Search Time Period
        If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then
                    Else
                        MsgBox("Please Check Action Date Period (The first date is greater than the second date)")
                        Exit Sub
                    End If
                End If
            End If
            If sqlquery = "" Then
                sqlquery = sqlquery & " date(tanggal) >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and date(tanggal) <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                ' The report filter uses CDate on the field and on the same date strings, so it
                ' keeps the same inclusive date bounds as the SQL query.
                sqlquery_cetak = sqlquery_cetak & " CDate({log_admin.tanggal}) >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and CDate({log_admin.tanggal}) <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"
            Else
                sqlquery = sqlquery & " and date(tanggal) >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and date(tanggal) <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                sqlquery_cetak = sqlquery_cetak & " and CDate({log_admin.tanggal}) >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and CDate({log_admin.tanggal}) <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"
            End If
        End If
        DataGrid_datafield()
        If sqlquery <> "" Then
            sqlquery = " where " & sqlquery
        End If
        commandsql_umum = "select * from log_admin " & sqlquery & " order by tanggal asc "
        sqlquery2 = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(sqlquery2, "select", "") = "done" Then
        End If
        commandsql_umumqount = "select count(*) from log_admin " & sqlquery & " order by tanggal asc "
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        Dim crQuery As String
        crQuery = sqlquery_cetak
        ' The Tag holds four "|"-separated fields: a title, the report file path, the filter
        ' formula and "1"; this is why cek_combobox replaces "|" in user text.
        form_cetak.Tag = "Print Of Log|" & App_Path() & "log_cetak.rpt|" & crQuery & "|1"
        form_cetak.ShowDialog()
    End Sub
    'Jika tombol sebelumnya di klik
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        Dim sqlquery As String
        ' Steps back one page and clamps at the first page; from offset 100 with size 100 it goes
        ' to offset 0, end 100.
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        sqlquery = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(sqlquery, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    'Jika tombol berikutnya di klik
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        Dim sqlquery As String
        ' Moves forward one full page if it fits inside the total; otherwise the end is capped at
        ' the total. With 250 rows at offset 100, 300 exceeds 250, so the offset becomes 200 and
        ' the end 250.
        If (limit_akhir + interval <= jumlah_record) Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        sqlquery = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(sqlquery, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    'Jika tombol awal di klik
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        Dim sqlquery As String
        ' The row count in this LIMIT is limit_akhir, which here equals interval.
        limit_awal = 0
        limit_akhir = interval
        sqlquery = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(sqlquery, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    'Jika tombol akhir di klik
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        Dim sqlquery As String
        ' Finds the offset of the last page by rounding the last row index down to a multiple of
        ' the page size: with 250 rows, 249 - (249 Mod 100) = 200.
        If (jumlah_record - interval > 0) Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        ' LIMIT is given the total as its row count, but it starts at the last page's offset, so
        ' only the remaining rows come back (50 in the example above).
        limit_akhir = jumlah_record
        sqlquery = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(sqlquery, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    'Amankan teks sebelum dimasukkan ke query sql
    Private Function amankan_teks(ByVal teks As String) As String
        Return Replace(Replace(teks, "\", "\\"), "'", "''")
    End Function
    'Cek perubahan pada combo box
    Function cek_combobox(ByVal no_combo As String) As String
        Dim where_query, where_query_cetak As String
        where_query = ""
        where_query_cetak = ""
        Select Case no_combo
            Case "1"
                If Not Len(Replace(TextBox1.Text, " ", "")) = 0 Then
                    Select Case ComboBox1.Text
                        Case "Username"
                            where_query = "admin_id like '%" & amankan_teks(TextBox1.Text) & "%'"
                            ' The report version doubles single quotes and replaces "|" with "?"
                            ' so the text cannot split the "|"-separated Tag that Button2_Click
                            ' passes to the print form.
                            where_query_cetak = "{log_admin.admin_id} like '*" & TextBox1.Text.Replace("'", "''").Replace("|", "?") & "*'"
                        Case "Action"
                            where_query = "action like '%" & amankan_teks(TextBox1.Text) & "%'"
                            where_query_cetak = "{log_admin.action} like '*" & TextBox1.Text.Replace("'", "''").Replace("|", "?") & "*'"
                        Case "Note"
                            where_query = "note like '%" & amankan_teks(TextBox1.Text) & "%'"
                            where_query_cetak = "{log_admin.note} like '*" & TextBox1.Text.Replace("'", "''").Replace("|", "?") & "*'"
                    End Select
                End If
            Case "2"
                If Not Len(Replace(TextBox2.Text, " ", "")) = 0 Then
                    Select Case ComboBox2.Text
                        Case "Username"
                            where_query = "admin_id like '%" & amankan_teks(TextBox2.Text) & "%'"
                            where_query_cetak = "{log_admin.admin_id} like '*" & TextBox2.Text.Replace("'", "''").Replace("|", "?") & "*'"
                        Case "Action"
                            where_query = "action like '%" & amankan_teks(TextBox2.Text) & "%'"
                            where_query_cetak = "{log_admin.action} like '*" & TextBox2.Text.Replace("'", "''").Replace("|", "?") & "*'"
                        Case "Note"
                            where_query = "note like '%" & amankan_teks(TextBox2.Text) & "%'"
                            where_query_cetak = "{log_admin.note} like '*" & TextBox2.Text.Replace("'", "''").Replace("|", "?") & "*'"
                    End Select
                End If
        End Select
        Return where_query & vbNullChar & where_query_cetak
    End Function
    'Konversi Date Tipe ke yyyy-mm-dd hh:MM:ss (Misalnya 2010-08-02 13:00:00)
    Public Function toSQLDate(ByVal dateInput As Object)
        Dim retVal, yr, mnth, dy, hr, mn, sec As String
        yr = Year(dateInput)
        mnth = Month(dateInput)
        dy = Microsoft.VisualBasic.Day(dateInput)
        hr = Hour(dateInput)
        mn = Minute(dateInput)
        sec = Second(dateInput)
        ' Year, Month and the other parts come back as numbers turned into strings, so each
        ' single-digit part gets a leading zero.
        If Len(hr) = 1 Then
            hr = "0" + hr
        ElseIf Len(hr) = 0 Then
            hr = "00"
        End If
        If Len(mn) = 1 Then
            mn = "0" + mn
        ElseIf Len(mn) = 0 Then
            mn = "00"
        End If
        If Len(sec) = 1 Then
            sec = "0" + sec
        ElseIf Len(sec) = 0 Then
            sec = "00"
        End If
        If Len(dy) = 1 Then
            dy = "0" + dy
        ElseIf Len(dy) = 0 Then
            dy = "00"
        End If
        If Len(mnth) = 1 Then
            mnth = "0" + mnth
        ElseIf Len(mnth) = 0 Then
            mnth = "00"
        End If
        retVal = yr & "-" & mnth & "-" & dy & " " & hr & ":" & mn & ":" & sec
        toSQLDate = retVal
    End Function
    ''' <summary>
    ''' Keeps the two checkboxes in step, so the period is always either fully on or fully off;
    ''' DateTimePicker2_ValueChanged does the same in the other direction.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        If DateTimePicker1.Checked = False Then
            DateTimePicker2.Checked = False
        Else
            DateTimePicker2.Checked = True
        End If
    End Sub

    Private Sub DateTimePicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        If DateTimePicker2.Checked = False Then
            DateTimePicker1.Checked = False
        Else
            DateTimePicker1.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the columns so that their percentage widths follow the new form size.
    ''' </summary>
    Private Sub report_sales_order_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub
    'Menu- Clear Log
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim sqlquery As String
        Dim logic As Boolean = True
        Dim pilih As Integer
        If Not ListView1.Items.Count = 0 Then
            pilih = MsgBox("Are you sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Information")
            ' MsgBox returns 7 when No is chosen.
            If pilih = 7 Then Exit Sub
            sqlquery = "select count(*) from log_admin "
            ' execute_commandsql returns the count as text with a leading space, or "fail", and
            ' Val turns both into numbers, so a failed connection reads as zero and the delete is
            ' skipped.
            If Not Val(execute_commandsql(sqlquery, "count", "")) = 0 Then
                sqlquery = "delete from log_admin"
                If execute_commandsql(sqlquery, "delete", "") = "done" Then
                    ListView1.Items.Clear()
                    limit_awal = 0
                    limit_akhir = interval
                    ToolStripLabel1.Text = "0 - 0 dari 0"
                    logging("Clear Log")
                    MsgBox("Done", MsgBoxStyle.Information, "Information")
                Else
                    ListView1.Items.Clear()
                    limit_awal = 0
                    limit_akhir = interval
                    ToolStripLabel1.Text = "0 - 0 dari 0"
                    MsgBox("Log can not be empty", MsgBoxStyle.Information, "Information")
                End If
            Else
                MsgBox("Log was empty", MsgBoxStyle.Information, "Information")
            End If
        Else
            MsgBox("Sorry,Record was empty", MsgBoxStyle.Information, "Information")
        End If
        ' Replaces the saved count query with an unfiltered one, so later paging counts the whole
        ' table.
        commandsql_umumqount = "select count(*) from log_admin"
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        'Jika Karakater = keluar dengan menghilangkan karakter yang di pencet
        '                       atau pencet enter
        If e.KeyChar = Chr(39) Then
            Beep()
            e.KeyChar = ""
            Exit Sub
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        'Jika Karakater = keluar dengan menghilangkan karakter yang di pencet
        '                       atau pencet enter
        If e.KeyChar = Chr(39) Then
            Beep()
            e.KeyChar = ""
            Exit Sub
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
End Class
