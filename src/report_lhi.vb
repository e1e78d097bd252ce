' Searches, pages through and prints rows of entry_lembar_hasil_inkaso, or of its _backup table,
' in a ListView. A search builds one WHERE clause from two free-text filters, a date range, a
' status choice and a branch prefix. It stores the resulting select and count statements in form
' fields and runs them through execute_commandsql, which reconnects on every call. The first,
' previous, next and last buttons rerun those stored statements with a new offset, so a search
' must have run before paging works. Each run in "navigasi" mode refreshes the total in
' jumlah_record and the enabled state of the paging buttons. The print button repeats the search,
' builds a matching selection formula in report syntax, and hands it to form_cetak through its
' Tag.
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.Data.OleDb
Public Class report_lhi


    ''' <summary>
    ''' Select statement of the last search, without its limit clause; the paging handlers append
    ''' "limit offset,count" to it.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Count statement of the last search, run in "navigasi" mode after every page load to refresh
    ''' jumlah_record and the paging buttons.
    ''' </summary>
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' Zero-based offset of the first row on the current page, used directly as the limit offset.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' Row position just past the current page. It is normally limit_awal + interval, or the total
    ''' on the last page.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total matching rows from the last "navigasi" run; next1 and last1 read it to decide where
    ''' the last page starts.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size. It is used both as the limit row count and as the step for previous and next.
    ''' </summary>
    Dim interval As Integer = 100

    ''' <summary>
    ''' Row currently being filled by execute_commandsql in "select" mode.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' Branch code that rows must start with in the `nomor` column, followed by a hyphen; an empty
    ''' value means no branch filter.
    ''' </summary>
    Dim kode_branc As String

    ''' <summary>
    ''' Returns True only when the connection file exists, is readable, and connect_database1
    ''' accepts the four fields; every other path returns False. Field 0 of the split is not used,
    ''' and the file is read again for each field.
    ''' </summary>
    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") Then
            Dim server, username As String
            Dim password, port As String
            ' The connection file holds "|"-separated fields. Positions 1 to 4 are the server,
            ' user, password and port. "rusak" marks a file that could not be read.
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)

                If connect_database1(server, username, password, port) Then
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
    ''' Rebuilds the eight columns from scratch, so it can be called again on resize or before a new
    ''' search without duplicating columns.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean

        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True

        ListView1.FullRowSelect = True

        ' The percentages 15+15+10+10+10+10+15+15 add up to 100, so the columns together span the
        ' ListView's width at the time of the call.
        ListView1.Columns.Add("LHI Number", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Date", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("SPV Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Coordinator Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Verificator Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collector Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collector Name", pengaturan(15), HorizontalAlignment.Left)

        ListView1.Columns.Add("Status LHI", pengaturan(15), HorizontalAlignment.Left)

        ' Clickable headers only make the header respond to clicks; this file sorts nothing.
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function
    ''' <summary>
    ''' Converts a percentage of the current ListView width to pixels and truncates with Int. For
    ''' example, a width of 803 at 15 gives 120.45, which becomes 120.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' The first "|" field of the menu item's Tag decides access: "0" disables the print button,
    ''' and any other value enables it.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem76.Tag, "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If
    End Function
    ''' <summary>
    ''' Sets the form to its first page and default filters, decides how the branch filter is
    ''' sourced, and builds the grid columns. Nothing is queried until a search button is pressed.
    ''' </summary>
    Private Sub laporan_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Starts on the first page: offset 0, with a page end of interval (100).
        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0 - 0 dari 0"

        ToolStripComboBox1.Text = "Process"
        ' Tag "0" is the status value used in the query, matching the "Process" text;
        ' ToolStripComboBox1_SelectedIndexChanged keeps the two in step later.
        ToolStripComboBox1.Tag = "0"
        ToolStripComboBox2.Text = "Existing"

        ' Both filter-field boxes start on their first item; this fails if either list has no
        ' items.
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

        ' For "ADM", the branch list is shown and loaded, and kode_branc stays empty until a
        ' branch is picked. Any other tag is itself used as the branch code.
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
        autorisasi_user()

        logging("Open form of report LHI")
    End Sub
    ''' <summary>
    ''' Runs one statement on a fresh connection and returns "done", "fail" when konek_database
    ''' fails, or the count text in "count" mode. jenis_query picks the mode: "select" fills the
    ''' grid, "count" stores a total, "navigasi" stores a total and updates the paging label and
    ''' buttons, and any other value just executes the statement.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim hasil As String = ""
        ' The connection is closed first so that Open below does not fail on a connection left
        ' open by an earlier call.
        connect.conn.Close()
        Dim i As Integer
        Dim reader As MySqlDataReader
        Dim hasil_eksekusi As String = ""

        If konek_database() Then
            connect.conn.Open()
            Dim command As MySqlCommand
            command = New MySqlCommand(commandsql, connect.conn)
            Select Case jenis_query
                Case "select"

                    ' The grid is emptied first, so the counter i below matches each new row's
                    ' index in ListView1.Items.
                    ListView1.Items.Clear()

                    reader = command.ExecuteReader
                    i = 0
                    While reader.Read
                        item = ListView1.Items.Add(reader.GetString("nomor_lhi"))
                        ' lhi_date is read as text and converted by Visual Basic's implicit
                        ' string-to-Date conversion, then shown as dd/MM/yyyy.
                        Dim lhi_date As Date = reader.GetString("lhi_date")
                        item.SubItems.Add(Format(lhi_date, "dd/MM/yyyy"))
                        item.SubItems.Add(reader.GetString("spv_code"))
                        item.SubItems.Add(reader.GetString("coordinator_code"))
                        item.SubItems.Add(reader.GetString("verificator_code"))
                        item.SubItems.Add(reader.GetString("collector_code"))
                        ' The collector name is the second "|" field of what collector_detail2
                        ' returns for this row's collector code.
                        item.SubItems.Add(Split(collector_detail2(reader.GetString("collector_code")), "|")(1))


                        ' Status codes 0 to 3 are shown as words. Any other code, such as 4, adds
                        ' no subitem, so that row's Status LHI column stays blank.
                        If reader.GetString("status_LHI") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf reader.GetString("status_LHI") = "1" Then
                            item.SubItems.Add("Done")
                        ElseIf reader.GetString("status_LHI") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf reader.GetString("status_LHI") = "3" Then
                            item.SubItems.Add("Cancel")
                        End If

                        ' Both the new item and the item at index i get the first column of the
                        ' row as their Tag.
                        item.Tag = reader.GetString(0)

                        ListView1.Items(i).Tag = reader.GetString(0)
                        ' Rows alternate colours: even indexes are Lavender and odd ones are
                        ' White.
                        If i Mod 2 = 0 Then
                            ListView1.Items(i).BackColor = Color.Lavender
                        Else
                            ListView1.Items(i).BackColor = Color.White
                        End If
                        i = i + 1
                    End While
                    reader.Close()
                    command.Dispose()
                    hasil = "done"
                Case "count"
                    ' Str puts a leading space before a non-negative number, so 25 comes back as "
                    ' 25".
                    jumlah_record = command.ExecuteScalar
                    hasil = Str(jumlah_record)
                    command.Dispose()
                Case "navigasi"
                    'data berada pada halaman awal dan data lebih kecil atau sama dengan limit 
                    jumlah_record = command.ExecuteScalar
                    ' Covers an empty result on the first page: with 0 rows and offset 0, the
                    ' label reads "0 - 0 dari 0" and every button is disabled.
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

                    command.Dispose()
                    hasil = "done"
                ' Any other mode executes the statement through a reader and closes it without
                ' reading rows.
                Case Else
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()
                    hasil = "done"
            End Select


            ' Both shared connections are closed after each call, so every call pays for a new
            ' connect.
            connect.conn.Close()
            connect.conn2.Close()
        Else
            hasil = "fail"
        End If
        Return hasil
    End Function

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Runs a new search from the first page: it builds the WHERE clause, loads one page of rows,
    ''' and then refreshes the count and paging controls.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim where_utama As String = ""
        connect.conn.Close()

        Dim commandsql_limit As String

        limit_awal = 0
        limit_akhir = interval

        'pencarian umum
        where_utama += Split(cek_combobox("1"), vbNullChar)(0)

        ' Filter 1 goes first. Filter 2 is joined with "and" only when both filters produced a
        ' clause, so an empty filter leaves no dangling "and".
        If where_utama = "" Then
            where_utama += Split(cek_combobox("2"), vbNullChar)(0)
        ElseIf Split(cek_combobox("2"), vbNullChar)(0) <> "" Then
            where_utama += " and " & Split(cek_combobox("2"), vbNullChar)(0)

        End If

        ' The date range applies only when both pickers are checked; the two ValueChanged handlers
        ' keep their check boxes in step.
        If DateTimePicker1.Checked And DateTimePicker2.Checked = True Then
            If DateTimePicker1.Value <> DateTimePicker2.Value Then

                ' A later first date is rejected only if it falls on a different calendar day, so
                ' the same day at different times passes.
                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                    Else
                        MsgBox("Please Check LHI Date Period (The first date is greater than the second date)")
                        Exit Sub
                    End If


                End If

            End If
            ' Both bounds are the chosen days at 00:00:00 from toSQLDate, and both comparisons
            ' include the bound.
            If where_utama = "" Then
                where_utama += " lhi_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and lhi_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            Else
                where_utama += " and lhi_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and lhi_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            End If

        End If
        ' Tag "4" stands for "All" and adds no status clause. The Tag holds text and is compared
        ' with the number 4 through Visual Basic's conversion.
        If ToolStripComboBox1.Tag <> 4 Then
            If where_utama = "" Then
                where_utama += " status_LHI = '" & ToolStripComboBox1.Tag & "'"
            Else
                where_utama += " and status_LHI = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If


        ' Branch filtering matches `nomor` values that begin with the branch code and a hyphen.
        If kode_branc <> "" Then

            If where_utama = "" Then
                where_utama += " nomor like '" & kode_branc & "-%'"
            Else
                where_utama += " and nomor like '" & kode_branc & "-%'"
            End If

        End If


        DataGrid_datafield()

        ' "where" is added only once at least one clause exists; otherwise the whole table is
        ' selected.
        If where_utama <> "" Then
            where_utama = " where " & where_utama
        End If


        ' "Existing" reads the live table, and any other choice reads
        ' entry_lembar_hasil_inkaso_backup with the same filters.
        If ToolStripComboBox2.Text = "Existing" Then
            commandsql_umum = "select * from entry_lembar_hasil_inkaso " & where_utama & " order by nomor_lhi,lhi_date asc "
            ' The select must run before the count: the "navigasi" call then sets jumlah_record,
            ' which next1 and last1 rely on.
            commandsql_limit = commandsql_umum & " limit " & limit_awal & "," & interval

            If execute_commandsql(commandsql_limit, "select", "") = "done" Then
            End If

            commandsql_umumqount = "select count(*) from entry_lembar_hasil_inkaso " & where_utama & " order by nomor_lhi,lhi_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
            commandsql_umum = "select * from entry_lembar_hasil_inkaso_backup " & where_utama & " order by nomor_lhi,lhi_date asc "
            commandsql_limit = commandsql_umum & " limit " & limit_awal & "," & interval

            If execute_commandsql(commandsql_limit, "select", "") = "done" Then
            End If

            commandsql_umumqount = "select count(*) from entry_lembar_hasil_inkaso_backup " & where_utama & " order by nomor_lhi,lhi_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        End If
    End Sub

    ''' <summary>
    ''' Returns early on an empty list or an empty selection, and picks the first selected item
    ''' without doing anything further with it.
    ''' </summary>
    Private Sub ListView1_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        Dim lvi As ListViewItem
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        lvi = ListView1.SelectedItems(0)

    End Sub

    ''' <summary>
    ''' Repeats the search of Button1_Click, building the SQL clause and a report-formula clause
    ''' side by side, then opens form_cetak with the formula so the printed report uses the same
    ''' filters.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim where_utama As String = ""
        Dim where_utama_agregate_dataset As String = ""
        Dim formula As String
        Dim kategori_filter As String
        Dim commandsql_limit As String
        Dim nama_branc As String

        ' Print mode passed to form_cetak as the fourth Tag field.
        kategori_filter = "4"

        connect.conn.Close()

        limit_awal = 0
        limit_akhir = interval

        Dim detail_where As String = ""

        ' For "ADM" the branch name comes from the branch box. For other users it is the text
        ' after " : " in the status label, which must contain that separator.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            nama_branc = ComboBox3.Text
        Else
            nama_branc = Split(Menu_Utama.ToolStripStatusLabel5.Text, " : ")(1)
        End If

        'pencarian umum
        where_utama += Split(cek_combobox("1"), vbNullChar)(0)
        ' cek_combobox always returns both halves joined by vbNullChar, so index 1 exists even
        ' when both halves are empty.
        where_utama_agregate_dataset += Split(cek_combobox("1"), vbNullChar)(1)

        If where_utama = "" Then
            where_utama += Split(cek_combobox("2"), vbNullChar)(0)
            where_utama_agregate_dataset += Split(cek_combobox("2"), vbNullChar)(1)

        ElseIf Split(cek_combobox("2"), vbNullChar)(0) <> "" Then
            where_utama += " and " & Split(cek_combobox("2"), vbNullChar)(0)
            where_utama_agregate_dataset += " and " & Split(cek_combobox("2"), vbNullChar)(1)

        End If

        If DateTimePicker1.Checked And DateTimePicker2.Checked = True Then
            If DateTimePicker1.Value <> DateTimePicker2.Value Then

                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                    Else
                        MsgBox("Please Check LHI Date Period (The first date is greater than the second date)")
                        Exit Sub
                    End If


                End If

            End If
            If where_utama = "" Then
                where_utama += " lhi_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and lhi_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                ' The formula half names fields as {entry_lembar_hasil_inkaso.field} and wraps
                ' each date text from toSQLDate in CDate so the report compares dates.
                where_utama_agregate_dataset += " {entry_lembar_hasil_inkaso.lhi_date} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {entry_lembar_hasil_inkaso.lhi_date} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"
            Else
                where_utama += " and lhi_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and lhi_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                where_utama_agregate_dataset += " and {entry_lembar_hasil_inkaso.lhi_date} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {entry_lembar_hasil_inkaso.lhi_date} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"
            End If

        End If
        If ToolStripComboBox1.Tag <> 4 Then
            If where_utama = "" Then
                where_utama += " status_LHI = '" & ToolStripComboBox1.Tag & "'"
                where_utama_agregate_dataset += " {entry_lembar_hasil_inkaso.status_LHI} = '" & ToolStripComboBox1.Tag & "'"
            Else
                where_utama += " and status_LHI = '" & ToolStripComboBox1.Tag & "'"
                where_utama_agregate_dataset += " and {entry_lembar_hasil_inkaso.status_LHI} = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If

        If kode_branc <> "" Then

            If where_utama = "" Then
                where_utama += " nomor like '" & kode_branc & "-%'"
                ' The formula's like uses * as the wildcard where the SQL half uses %.
                where_utama_agregate_dataset += " {entry_lembar_hasil_inkaso.nomor} like '" & kode_branc & "-*'"
            Else
                where_utama += " and nomor like '" & kode_branc & "-%'"
                where_utama_agregate_dataset += " and {entry_lembar_hasil_inkaso.nomor} like '" & kode_branc & "-*'"
            End If

        End If


        DataGrid_datafield()
        If where_utama <> "" Then
            where_utama = " where " & where_utama

        End If


        If ToolStripComboBox2.Text = "Existing" Then
            commandsql_umum = "select * from entry_lembar_hasil_inkaso " & where_utama & " order by nomor_lhi,lhi_date asc "

            commandsql_limit = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql_limit, "select", "") = "done" Then
            End If

            commandsql_umumqount = "select count(*) from entry_lembar_hasil_inkaso " & where_utama & " order by nomor_lhi,lhi_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
            ' The formula never gets a "where" prefix; only the SQL half does.
            formula = where_utama_agregate_dataset
            ' The print form receives its settings as one "|"-separated string: title, report file
            ' path, selection formula, print mode, then the status-strip tag and the branch name.
            form_cetak.Tag = "Print Of entry_lembar_hasil_inkaso|" & App_Path() & "entry_lembar_hasil_inkaso_cetak.rpt" & "|" & formula & "|" & kategori_filter & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
            form_cetak.ShowDialog()

        Else
            commandsql_umum = "select * from entry_lembar_hasil_inkaso_backup " & where_utama & " order by nomor_lhi,lhi_date asc "

            commandsql_limit = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql_limit, "select", "") = "done" Then
            End If

            commandsql_umumqount = "select count(*) from entry_lembar_hasil_inkaso_backup " & where_utama & " order by nomor_lhi,lhi_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")

            formula = where_utama_agregate_dataset
            form_cetak.Tag = "Print Of entry_lembar_hasil_inkaso|" & App_Path() & "entry_lembar_hasil_inkaso_cetak.rpt" & "|" & formula & "|" & kategori_filter & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
            form_cetak.ShowDialog()
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Steps back one page and clamps at offset 0. From offset 200 it moves to 100, with an end of
    ''' 200.
    ''' </summary>
    Private Sub previous1_Click(sender As Object, e As EventArgs) Handles previous1.Click

        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval

        Else
            limit_awal = 0
            limit_akhir = interval
        End If


        Dim commandsql_limit As String
        ' Reuses the stored statement from the last search with the new offset and a fixed row
        ' count of interval.
        commandsql_limit = commandsql_umum & " limit " & limit_awal & "," & interval

        execute_commandsql(commandsql_limit, "select", "")

        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps forward one page or, if a full page does not fit, to the final partial page.
    ''' </summary>
    Private Sub next1_Click(sender As Object, e As EventArgs) Handles next1.Click
        ' With 250 rows and a current end of 100, 200 is at most 250, so the window moves to 100
        ' to 200.
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval

        Else
            ' With 250 rows and a current end of 200, 300 is over 250, so the end becomes 250 and
            ' the offset 200; the query then returns rows 201 to 250.
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval

        End If


        Dim commandsql_limit As String
        commandsql_limit = commandsql_umum & " limit " & limit_awal & "," & interval

        execute_commandsql(commandsql_limit, "select", "")

        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Returns to offset 0. The row count in the limit is limit_akhir, which equals interval here.
    ''' </summary>
    Private Sub first1_Click(sender As Object, e As EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval

        Dim commandsql_limit As String
        commandsql_limit = commandsql_umum & " limit " & limit_awal & "," & limit_akhir

        execute_commandsql(commandsql_limit, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Jumps to the start of the last page: offset = (total - 1) - ((total - 1) Mod interval).
    ''' For 250 records that is 249 - 49 = 200. The row count passed to limit is the full total,
    ''' which is at least the number of rows left, so rows 201 to 250 come back. With 100 records
    ''' or fewer the offset is 0.
    ''' </summary>
    Private Sub last1_Click(sender As Object, e As EventArgs) Handles last1.Click
        If jumlah_record - interval > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0

        End If
        ' The end is set to the total so that "navigasi" sees the total inside the window and
        ' disables next and last.
        limit_akhir = jumlah_record


        Dim commandsql_limit As String
        commandsql_limit = commandsql_umum & " limit " & limit_awal & "," & limit_akhir

        execute_commandsql(commandsql_limit, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub
    ''' <summary>
    ''' Returns the sql clause and the report formula clause for filter box 1 or 2, joined by
    ''' vbNullChar. Both halves are empty when the box holds only spaces. Only the SQL half passes
    ''' through MySqlHelper.EscapeString.
    ''' </summary>
    Public Function cek_combobox(ByVal no_combo As String) As String
        Dim hasil, hasil2 As String
        hasil = ""
        hasil2 = ""

        Select Case no_combo
            Case "1"
                ' A box holding only spaces yields no clause, so an empty filter does not narrow
                ' the search.
                If Len(Replace(TextBox1.Text, " ", "")) <> 0 Then
                    Select Case ComboBox1.Text
                        Case "No LHI"
                            hasil = "nomor_lhi like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            hasil2 = "{entry_lembar_hasil_inkaso.nomor_lhi} like '*" & TextBox1.Text & "*'"


                        Case "Collector Code"
                            hasil = "collector_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            hasil2 = "{entry_lembar_hasil_inkaso.collector_code} like '*" & TextBox1.Text & "*'"

                        Case "SP Status"
                            ' Status words match by case-insensitive substring, and each match
                            ' adds one status with "or". Typing "p" matches Process, Accept and
                            ' Posting, giving "( status_LHI = '0' or status_LHI = '1' or
                            ' status_LHI = '4')". Text found in none of the words gives no clause.
                            If LCase("Process").Contains(LCase(TextBox1.Text)) Then
                                hasil = " status_LHI = '0'"
                                hasil2 = "{entry_lembar_hasil_inkaso.status_LHI} = '0'"

                            End If
                            If LCase("Accept").Contains(LCase(TextBox1.Text)) Then
                                If hasil = "" Then
                                    hasil = "status_LHI = '1'"
                                    hasil2 = "{entry_lembar_hasil_inkaso.status_LHI} = '1'"

                                Else
                                    hasil += " or status_LHI = '1'"
                                    hasil2 += " or {entry_lembar_hasil_inkaso.status_LHI} = '1'"
                                End If

                            End If
                            If LCase("Reject").Contains(LCase(TextBox1.Text)) Then
                                If hasil = "" Then
                                    hasil = "status_LHI = '2'"
                                    hasil2 = "{entry_lembar_hasil_inkaso.status_LHI} = '2'"

                                Else
                                    hasil += " or status_LHI = '2'"
                                    hasil2 += " or {entry_lembar_hasil_inkaso.status_LHI} = '2'"
                                End If

                            End If

                            If LCase("Cancel").Contains(LCase(TextBox1.Text)) Then
                                If hasil = "" Then
                                    hasil = "status_LHI = '3'"
                                    hasil2 = "{entry_lembar_hasil_inkaso.status_LHI} = '3'"

                                Else
                                    hasil += " or status_LHI = '3'"
                                    hasil2 += " or {entry_lembar_hasil_inkaso.status_LHI} = '3'"
                                End If

                            End If

                            If LCase("Posting").Contains(LCase(TextBox1.Text)) Then
                                If hasil = "" Then
                                    hasil = "status_LHI = '4'"
                                    hasil2 = "{entry_lembar_hasil_inkaso.status_LHI} = '4'"

                                Else
                                    hasil += " or status_LHI = '4'"
                                    hasil2 += " or {entry_lembar_hasil_inkaso.status_LHI} = '4'"

                                End If

                            End If

                            ' The or-list is wrapped in parentheses so it stays grouped when the
                            ' callers join it to other clauses with "and".
                            If hasil <> "" Then
                                hasil = "(" & hasil & ")"
                                hasil2 = "(" & hasil2 & ")"
                            End If

                    End Select
                End If

            ' Same rules as filter 1, applied to TextBox2 and ComboBox2.
            Case "2"
                If Len(Replace(TextBox2.Text, " ", "")) <> 0 Then
                    Select Case ComboBox2.Text
                        Case "No LHI"
                            hasil = "nomor_lhi like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            hasil2 = "{entry_lembar_hasil_inkaso.nomor_lhi} like '*" & TextBox2.Text & "*'"

                        Case "Collector Code"
                            hasil = "collector_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            hasil2 = "{entry_lembar_hasil_inkaso.collector_code} like '*" & TextBox2.Text & "*'"

                        Case "SP Status"

                            If LCase("Process").Contains(LCase(TextBox2.Text)) Then
                                hasil = " status_LHI = '0'"
                                hasil2 = "{entry_lembar_hasil_inkaso.status_LHI} = '0'"

                            End If
                            If LCase("Accept").Contains(LCase(TextBox2.Text)) Then
                                If hasil = "" Then
                                    hasil = "status_LHI = '1'"
                                    hasil2 = "{entry_lembar_hasil_inkaso.status_LHI} = '1'"

                                Else
                                    hasil += " or status_LHI = '1'"
                                    hasil2 += " or {entry_lembar_hasil_inkaso.status_LHI} = '1'"
                                End If

                            End If
                            If LCase("Reject").Contains(LCase(TextBox2.Text)) Then
                                If hasil = "" Then
                                    hasil = "status_LHI = '2'"
                                    hasil2 = "{entry_lembar_hasil_inkaso.status_LHI} = '2'"

                                Else
                                    hasil += " or status_LHI = '2'"
                                    hasil2 += " or {entry_lembar_hasil_inkaso.status_LHI} = '2'"
                                End If

                            End If

                            If LCase("Cancel").Contains(LCase(TextBox2.Text)) Then
                                If hasil = "" Then
                                    hasil = "status_LHI = '3'"
                                    hasil2 = "{entry_lembar_hasil_inkaso.status_LHI} = '3'"

                                Else
                                    hasil += " or status_LHI = '3'"
                                    hasil2 += " or {entry_lembar_hasil_inkaso.status_LHI} = '3'"
                                End If

                            End If

                            If LCase("Posting").Contains(LCase(TextBox2.Text)) Then
                                If hasil = "" Then
                                    hasil = "status_LHI = '4'"
                                    hasil2 = "{entry_lembar_hasil_inkaso.status_LHI} = '4'"

                                Else
                                    hasil += " or status_LHI = '4'"
                                    hasil2 += " or {entry_lembar_hasil_inkaso.status_LHI} = '4'"

                                End If

                            End If

                            If hasil <> "" Then
                                hasil = "(" & hasil & ")"
                                hasil2 = "(" & hasil2 & ")"
                            End If

                    End Select
                End If
        End Select
        ' The SQL clause comes first and the formula clause second; callers split on vbNullChar to
        ' get them apart.
        Return hasil & vbNullChar & hasil2
    End Function
    ''' <summary>
    ''' Formats a date as "year-MM-dd HH:mm:ss" with two-digit month, day and time parts. Day 7,
    ''' month 3, hour 9, minute 5 and second 3 become "07", "03", "09:05:03"; the year is not
    ''' padded.
    ''' </summary>
    Function toSQLDate(ByVal dateInput) As Object
        Dim cYear As String = Year(CDate(dateInput))
        Dim cMonth As String = Month(CDate(dateInput))
        Dim cDay As String = Microsoft.VisualBasic.Day(CDate(dateInput))
        Dim cHour As String = Hour(CDate(dateInput))
        Dim cMinute As String = Minute(CDate(dateInput))
        Dim cSecond As String = Second(CDate(dateInput))

        'Ensure that the h,m,s value are always double digit
        If Len(cHour) = 1 Then
            cHour = "0" & cHour
        ElseIf Len(cHour) = 0 Then
            cHour = "00"
        End If

        If Len(cMinute) = 1 Then
            cMinute = "0" & cMinute
        ElseIf Len(cMinute) = 0 Then
            cMinute = "00"
        End If


        If Len(cSecond) = 1 Then
            cSecond = "0" & cSecond
        ElseIf Len(cSecond) = 0 Then
            cSecond = "00"
        End If

        If Len(cDay) = 1 Then
            cDay = "0" & cDay
        ElseIf Len(cDay) = 0 Then
            cDay = "00"
        End If


        If Len(cMonth) = 1 Then
            cMonth = "0" & cMonth
        ElseIf Len(cMonth) = 0 Then
            cMonth = "00"
        End If

        ' The 24-hour clock from Hour gives text such as "... 00:00:00" for the .Date values the
        ' search handlers pass.
        Dim sqlDate = cYear & "-" & cMonth & "-" & cDay & " " & cHour & ":" & cMinute & ":" & cSecond

        toSQLDate = sqlDate
        Return toSQLDate
    End Function

    ''' <summary>
    ''' Mirrors this picker's check box onto the other, so the search date range is always applied
    ''' through both pickers or through neither.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged
        If DateTimePicker1.Checked = False Then
            DateTimePicker2.Checked = False
        Else
            DateTimePicker2.Checked = True

        End If

    End Sub

    Private Sub DateTimePicker2_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker2.ValueChanged
        If DateTimePicker2.Checked = False Then
            DateTimePicker1.Checked = False
        Else
            DateTimePicker1.Checked = True

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the columns so their widths follow the new ListView width.
    ''' </summary>
    Private Sub report_sales_order_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Maps the status choice to the Tag that the search handlers put into the query; any text not
    ''' listed falls back to "0".
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged

        Select Case ToolStripComboBox1.Text
            Case "Process"
                ToolStripComboBox1.Tag = "0"
            Case "Done"
                ToolStripComboBox1.Tag = "1"
            Case "All"
                ' "4" tells the search handlers to add no status clause.
                ToolStripComboBox1.Tag = "4"
            Case Else
                ToolStripComboBox1.Tag = "0"
        End Select

    End Sub

    Private Sub ToolStripComboBox1_Click(sender As Object, e As EventArgs) Handles ToolStripComboBox1.Click

    End Sub

    ''' <summary>
    ''' Swallows a typed apostrophe by replacing the key with Chr(0), and beeps.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Fills the branch box with every nama_cabang, opening connect.conn as it stands without
    ''' calling konek_database first.
    ''' </summary>
    Public Function cek_branc()
        Dim commandsql As String
        Dim reader As MySqlDataReader
        Dim counter As Integer = 0
        connect.conn.Open()
        commandsql = "select *from master_cabang"
        Dim command As MySqlCommand
        command = New MySqlCommand(commandsql, connect.conn)
        ComboBox3.Items.Clear()
        reader = command.ExecuteReader
        ' The blank first entry lets an admin choose no branch, which clears kode_branc through
        ' ComboBox3_SelectedIndexChanged.
        ComboBox3.Items.Add("")
        While reader.Read
            ComboBox3.Items.Add(reader.GetString("nama_cabang"))
        End While
        reader.Close()
        command.Dispose()
        connect.conn.Close()
        Return True
    End Function

    ''' <summary>
    ''' Looks up the code for the chosen branch name with a parameterised query and stores it in
    ''' kode_branc for the next search or print.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim commandsql As String
        Dim reader As MySqlDataReader
        ' A blank choice clears the branch filter without touching the database.
        If ComboBox3.Text = "" Then
            kode_branc = ""
            Exit Sub
        End If
        connect.conn.Open()
        commandsql = "select *from master_cabang where nama_cabang = @nama_cabang"
        Dim command As MySqlCommand
        command = New MySqlCommand(commandsql, connect.conn)
        command.Parameters.AddWithValue("@nama_cabang", ComboBox3.Text)
        reader = command.ExecuteReader
        ' If several rows share the name, the last one read wins. If none match, kode_branc keeps
        ' its previous value.
        While reader.Read
            kode_branc = reader.GetString("kode_cabang")
        End While
        reader.Close()
        command.Dispose()
        connect.conn.Close()
    End Sub
End Class
