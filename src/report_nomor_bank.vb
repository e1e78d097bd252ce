' Lists rows from the nomor_bank table, or from nomor_bank_backup, in a ListView 100 rows at a
' time, and can send a matching selection formula to a print form. The rows are filtered by up to
' two text searches, a date range, a status and a branch. Button1 builds a MySQL WHERE clause,
' stores the base query in commandsql_umum and the count query in commandsql_umumqount, then calls
' execute_commandsql with "select" to fill the list and with "navigasi" to count rows and set the
' pager. The four pager handlers shift limit_awal and limit_akhir and rerun both stored queries,
' so Button1 or Button2 must run first. Button2 builds the same filter and, next to it, a report
' formula, which it passes to form_cetak through its Tag.
Imports MySql.Data.MySqlClient
Public Class report_nomor_bank
    ''' <summary>
    ''' commandsql_umum holds the last select with no LIMIT, and commandsql_umumqount holds its
    ''' count query. Button1 and Button2 set both, and the pager handlers reuse them to fetch other
    ''' pages of the same result.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    ''' <summary>
    ''' limit_awal is the zero-based offset of the first row shown, and limit_akhir is the row
    ''' number where the page ends. With interval 100, the second page has limit_awal 100 and
    ''' limit_akhir 200, shown as "101 - 200".
    ''' </summary>
    Dim limit_awal As Integer = 0
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Set by the "count" and "navigasi" modes of execute_commandsql. next1_Click and last1_Click
    ''' read it to find where the last page starts.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size used in every LIMIT clause and in all pager arithmetic.
    ''' </summary>
    Dim interval As Integer = 100
    Dim item As ListViewItem
    ''' <summary>
    ''' Branch code filter. When it is empty, no cabang condition is added. Users other than ADM get
    ''' it from the main menu status tag at load, and ADM users set it through ComboBox3.
    ''' </summary>
    Dim kode_branc As String

    ''' <summary>
    ''' Returns False when cek_file_koneksi does not report the connection file or when its content
    ''' reads "rusak". Otherwise it returns whatever connect_database1 returns for the host, user,
    ''' password and port taken from the file. The file is read again for each field.
    ''' </summary>
    Public Function konek_database() As Boolean
        Dim server, username, password, port As String
        If cek_file_koneksi("vndlnx.dll") Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' Fields 1 to 4 of the pipe-separated file content are host, user name, password and
                ' port. Field 0 is not used here.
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
    ''' Rebuilds all columns each time, so a resize or a new search sizes them from the current
    ''' ListView width. Six columns at 15% plus Status at 10% fill 100% of the width. Cabang gets
    ''' pengaturan(0), a width of 0, so it is hidden but still takes a cell in each row.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("Bank Number", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("No. Deposit", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Tanggal Pembuatan", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Deposit (Rp)", pengaturan(15), HorizontalAlignment.Right)
        ListView1.Columns.Add("Deposit Of Kwitansi (Rp)", pengaturan(15), HorizontalAlignment.Right)
        ListView1.Columns.Add("Margin (Rp)", pengaturan(15), HorizontalAlignment.Right)
        ListView1.Columns.Add("Status", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Cabang", pengaturan(0), HorizontalAlignment.Left)

        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Converts a percentage of the ListView width to pixels, dropping the fraction with Int. For a
    ''' width of 805 and persen 15, 805 * 15 / 100 = 120.75, which gives 120.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        Dim Int1 As Double

        Int1 = Int(ListView1.Width * persen / 100)
        pengaturan = Int1
    End Function

    ''' <summary>
    ''' If the first pipe field of ButtonItem251.Tag on the main menu is "0", the print button
    ''' Button2 is disabled. Any other value enables it.
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem251.Tag, "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If
    End Function

    ''' <summary>
    ''' Resets paging to the first page of 100 rows. It sets the status filter to Process with Tag
    ''' "0", matching the mapping in ToolStripComboBox1_SelectedIndexChanged, and sets the table to
    ''' Existing. ComboBox1 and ComboBox2 each need at least one item, or Items(0) throws.
    ''' </summary>
    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ToolStripComboBox1.Text = "Process"
        ToolStripComboBox1.Tag = "0"
        ToolStripComboBox2.Text = "Existing"
        ComboBox1.Text = ComboBox1.Items(0).ToString
        ComboBox2.Text = ComboBox2.Items(0).ToString
        ' Both pickers start at the current time. Whether the date filter applies depends on their
        ' Checked state, not on these values.
        DateTimePicker1.Value = Now
        DateTimePicker1.Visible = True

        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd/MM/yyyy"

        DateTimePicker2.Value = Now
        DateTimePicker2.Visible = True
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = "dd/MM/yyyy"
        ' ADM users get a visible branch picker filled by cek_branc and start with no branch
        ' filter. All other users are fixed to the branch code held in the status label Tag.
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
        logging("Open form of report nomor bank")
    End Sub

    ''' <summary>
    ''' Runs one statement in one of several modes chosen by jenis_query. It reconnects through
    ''' konek_database on every call. It returns "fail" when that fails, the Str text of the count
    ''' in "count" mode (Str puts a leading space before a non-negative number), and "done"
    ''' otherwise.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim data As MySqlDataReader
        Dim hitung As Integer
        Dim sqlCom As MySqlCommand
        Dim message As String = ""
        ' Closes any connection left open by an earlier call before reconnecting, because
        ' MySqlConnection.Open throws on a connection that is already open.
        conn.Close()
        If konek_database() = True Then
            conn.Open()

            sqlCom = New MySqlCommand(commandsql, conn)

            Select Case jenis_query
                Case "select"
                    ' The list is cleared before reading, so each call shows exactly the rows of
                    ' one LIMIT page. hitung is the index of the current row in ListView1.
                    ListView1.Items.Clear()
                    data = sqlCom.ExecuteReader
                    hitung = 0
                    While data.Read

                        item = ListView1.Items.Add(data.GetString("bank_number")) 'dari kolom table
                        item.SubItems.Add(data.GetString("no_deposit")) 'dari kolom table
                        ' A stored date in year 9998 is shown as "00/00/0000" instead of being
                        ' formatted.
                        If CDate(data.GetString("tanggal_create")).Year = 9998 Then
                            item.SubItems.Add("00/00/0000")
                        Else

                            item.SubItems.Add(Format(CDate(data.GetString("tanggal_create")), "dd/MM/yyyy")) 'dari kolom table
                        End If
                        ' A value of "0" or an empty value is shown as a plain "0" without going
                        ' through format_currency. The same rule applies to deposit_kwitansi and
                        ' margin below.
                        If data.GetString("deposit") = "0" Or data.GetString("deposit") = "" Then
                            item.SubItems.Add("0") 'dari kolom table
                        Else
                            item.SubItems.Add(format_currency(data.GetString("deposit"))) 'dari kolom table
                        End If
                        If data.GetString("deposit_kwitansi") = "0" Or data.GetString("deposit_kwitansi") = "" Then
                            item.SubItems.Add("0") 'dari kolom table
                        Else
                            item.SubItems.Add(format_currency(data.GetString("deposit_kwitansi"))) 'dari kolom table
                        End If
                        If data.GetString("margin") = "0" Or data.GetString("margin") = "" Then
                            item.SubItems.Add("0") 'dari kolom table
                        Else
                            item.SubItems.Add(format_currency(data.GetString("margin"))) 'dari kolom table
                        End If
                        ' Status "0" shows Process and "1" shows Done. Any other value adds no
                        ' cell here, so the cabang value that follows lands in the Status column.
                        If data.GetString("status") = "0" Then
                            item.SubItems.Add("Process") 'dari kolom table
                        ElseIf data.GetString("status") = "1" Then
                            item.SubItems.Add("Done") 'dari kolom table
                        End If
                        item.SubItems.Add(data.GetString("cabang"))
                        ' The Tag is first set from column 0 and then replaced by the nomor column
                        ' on the next line, so each row ends up tagged with its nomor value.
                        item.Tag = data.GetString(0)
                        ListView1.Items(hitung).Tag = data.GetString("nomor")

                        ' Rows 0, 2, 4 and so on are Lavender, and rows 1, 3, 5 are White.
                        If hitung Mod 2 = 0 Then
                            'bila genap
                            ListView1.Items(hitung).BackColor = Color.Lavender

                        Else
                            ' bila ganjil
                            ListView1.Items(hitung).BackColor = Color.White

                        End If
                        hitung = hitung + 1
                    End While
                    data.Close()
                    sqlCom.Dispose()
                    message = "done"
                Case "count"
                    jumlah_record = sqlCom.ExecuteScalar
                    message = Str(jumlah_record)
                    sqlCom.Dispose()
                ' Counts the rows, then sets the "from - to dari total" label and the pager
                ' buttons. With total 0 and offset 0, the first branch shows "0 - 0 dari 0" and
                ' disables all buttons. With total 80, the second branch shows "1 - 80 dari 80".
                Case "navigasi"
                    jumlah_record = sqlCom.ExecuteScalar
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
                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
                        ToolStripLabel1.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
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
                        ToolStripLabel1.Text = (limit_awal + 1) & " - " & limit_akhir & " dari " & jumlah_record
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

                    sqlCom.Dispose()
                    message = "done"
                ' Any other mode runs the statement through a reader and closes it at once,
                ' without reading any rows.
                Case Else
                    data = sqlCom.ExecuteReader
                    data.Close()

                    sqlCom.Dispose()
                    message = "done"
            End Select
            ' Both conn and conn2 are closed after every mode, so each call starts from a closed
            ' connection.
            conn.Close()
            conn2.Close()
        Else
            message = "fail"
        End If
        Return message
    End Function

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Starts a new search from the first page. Conditions are added in a fixed order: search 1,
    ''' search 2, dates, status, branch. " and " goes in front of a condition only when another one
    ''' comes before it.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim commandsql As String
        Dim hasilcek As String
        Dim where_condition As String = ""
        conn.Close()
        limit_awal = 0
        limit_akhir = interval
        ' Index 0 of the cek_combobox result is the SQL part. Index 1, the report formula part, is
        ' only used by Button2.
        where_condition &= Split(cek_combobox("1"), vbNullChar)(0)

        If where_condition = "" Then
            where_condition &= Split(cek_combobox("2"), vbNullChar)(0)
        Else
            If Not Split(cek_combobox("2"), vbNullChar)(0) = "" Then
                where_condition = where_condition & " and " & Split(cek_combobox("2"), vbNullChar)(0)
            End If
        End If

        ' Dates filter only when both pickers are checked. The ValueChanged handlers keep their
        ' check boxes in step.
        If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
            ' The search is rejected only when the first date falls on a later calendar day. A
            ' first value of 14:00 and a second of 09:00 on the same day have equal short date
            ' strings, so the search continues.
            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then

                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then
                    Else
                        MsgBox("Please Check Bank Date Period (The first date is greater than the second date)")
                        Exit Sub
                    End If
                End If
            End If
            ' Both bounds use .Date, so after toSQLDate the range runs from 00:00:00 on the first
            ' day to 00:00:00 on the second day.
            If where_condition = "" Then
                where_condition = where_condition & " tanggal_create >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and tanggal_create <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            Else
                where_condition = where_condition & " and tanggal_create >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and tanggal_create <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            End If

        End If

        ' Tag "4" means All and adds no status condition. Tag "0" or "1" adds status = '0' or
        ' status = '1'.
        If Not ToolStripComboBox1.Tag = 4 Then
            If where_condition = "" Then
                where_condition = where_condition & " status = '" & ToolStripComboBox1.Tag & "'"
            Else
                where_condition = where_condition & " and status = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If
        If Not kode_branc = "" Then
            If where_condition = "" Then
                where_condition = where_condition & " cabang = '" & kode_branc & "'"
            Else
                where_condition = where_condition & " and cabang = '" & kode_branc & "'"
            End If
        End If
        ' Columns are rebuilt before the list is filled, so the widths follow the current form
        ' size.
        DataGrid_datafield()

        ' " where " is added only when at least one condition exists. Otherwise the query covers
        ' the whole table.
        If Not where_condition = "" Then
            where_condition = " where " & where_condition
        End If
        ' Existing reads nomor_bank. Any other choice reads nomor_bank_backup, with the same
        ' filter.
        If ToolStripComboBox2.Text = "Existing" Then
            commandsql_umum = "select * from nomor_bank " & where_condition & " order by tanggal_create asc "
            ' TextBox3 shows the query without LIMIT, which is the same text the pager reuses.
            TextBox3.Text = commandsql_umum
            ' MySQL LIMIT offset,count. Here it is "limit 0,100", which returns the first 100 rows
            ' in tanggal_create order.
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

            hasilcek = execute_commandsql(commandsql, "select", "")
            commandsql_umumqount = "select count(*) from nomor_bank " & where_condition & " order by tanggal_create asc "
            ' Must run after the select so that jumlah_record, the label and the buttons describe
            ' the same filter.
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
            commandsql_umum = "select * from nomor_bank_backup " & where_condition & " order by tanggal_create asc "
            TextBox3.Text = commandsql_umum
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

            hasilcek = execute_commandsql(commandsql, "select", "")
            commandsql_umumqount = "select count(*) from nomor_bank_backup " & where_condition & " order by tanggal_create asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        End If

    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        If ListView1.SelectedItems.Count = 0 Then Exit Sub

    End Sub

    ''' <summary>
    ''' Builds the same filter as Button1. Beside it, it builds where_condition2, a report selection
    ''' formula that uses {nomor_bank.field} names, CDate() bounds and * wildcards. It then
    ''' refreshes the list and opens form_cetak with that formula.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim where_condition As String = ""
        Dim where_condition2 As String = ""
        Dim kategori_filter As String = "1"
        Dim commandsql As String
        Dim commandsql_report As String
        Dim nama_cabang As String
        Dim hasilcek As String
        conn.Close()
        limit_awal = 0
        limit_akhir = interval
        nama_cabang = ""
        ' ADM users take the branch name from ComboBox3. For others, it is the text after " : " in
        ' the status label, and Split(...)(1) throws when that separator is missing.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            nama_cabang = ComboBox3.Text
        Else
            nama_cabang = Split(Menu_Utama.ToolStripStatusLabel5.Text, " : ")(1) ' bila bukan administrator maka kode cabang berdasarkan cabang petugas masing-masing
        End If

        where_condition &= Split(cek_combobox("1"), vbNullChar)(0)
        ' Index 1 of the cek_combobox result carries the formula for the same search, kept in step
        ' with the SQL part.
        where_condition2 &= Split(cek_combobox("1"), vbNullChar)(1)
        If where_condition = "" Then
            where_condition &= Split(cek_combobox("2"), vbNullChar)(0)
            where_condition2 &= Split(cek_combobox("2"), vbNullChar)(1)
        Else
            If Not Split(cek_combobox("2"), vbNullChar)(0) = "" Then
                where_condition = where_condition & " and " & Split(cek_combobox("2"), vbNullChar)(0)
                where_condition2 = where_condition2 & " and " & Split(cek_combobox("2"), vbNullChar)(1)
            End If

        End If

        If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then

                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then
                    Else
                        MsgBox("Please Check Bank Date Period (The first date is greater than the second date)")
                        Exit Sub
                    End If
                End If
            End If
            If where_condition = "" Then
                where_condition = where_condition & " tanggal_create >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and tanggal_create <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                ' The formula gets the same date bounds as the SQL, written as CDate('yyyy-MM-dd
                ' HH:mm:ss') comparisons.
                where_condition2 = where_condition2 & " {nomor_bank.tanggal_create} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {nomor_bank.tanggal_create} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"
            Else
                where_condition = where_condition & " and tanggal_create >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and tanggal_create <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                where_condition2 = where_condition2 & " and {nomor_bank.tanggal_create} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {nomor_bank.tanggal_create} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"
            End If

        End If

        If Not ToolStripComboBox1.Tag = 4 Then
            If where_condition = "" Then
                where_condition = where_condition & " status = '" & ToolStripComboBox1.Tag & "'"
                where_condition2 = where_condition2 & " {nomor_bank.status} = '" & ToolStripComboBox1.Tag & "'"
            Else
                where_condition = where_condition & " and status = '" & ToolStripComboBox1.Tag & "'"
                where_condition2 = where_condition2 & " and {nomor_bank.status} = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If
        If Not kode_branc = "" Then
            If where_condition = "" Then
                where_condition = where_condition & " cabang = '" & kode_branc & "'"
                where_condition2 = where_condition2 & " {nomor_bank.cabang} = '" & kode_branc & "'"
            Else
                where_condition = where_condition & " and cabang = '" & kode_branc & "'"
                where_condition2 = where_condition2 & " and {nomor_bank.cabang} = '" & kode_branc & "'"
            End If
        End If
        DataGrid_datafield()

        If Not where_condition = "" Then
            where_condition = " where " & where_condition
        End If
        If ToolStripComboBox2.Text = "Existing" Then
            commandsql_umum = "select * from nomor_bank " & where_condition & " order by tanggal_create asc "

            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

            hasilcek = execute_commandsql(commandsql, "select", "")
            commandsql_umumqount = "select count(*) from nomor_bank " & where_condition & " order by tanggal_create asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
            ' Only the formula goes to the print form. The SQL where_condition is used only for
            ' the on-screen list.
            commandsql_report = where_condition2

            kategori_filter = "4"
            ' The Tag packs five pipe-separated fields in this order: title, report file path,
            ' selection formula, kategori_filter and the status tag followed by the branch name.
            form_cetak.Tag = "Print Of Bank Number|" & App_Path() & "nomor_bank_cetak.rpt" & "|" & commandsql_report & "|" & kategori_filter & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_cabang
            ' ShowDialog blocks until the print form closes, so this handler does not finish
            ' before then.
            form_cetak.ShowDialog()
        Else
            commandsql_umum = "select * from nomor_bank_backup " & where_condition & " order by tanggal_create asc "

            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

            hasilcek = execute_commandsql(commandsql, "select", "")
            commandsql_umumqount = "select count(*) from nomor_bank_backup " & where_condition & " order by tanggal_create asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
            commandsql_report = where_condition2

            kategori_filter = "4"
            form_cetak.Tag = "Print Of Bank Number|" & App_Path() & "nomor_bank_cetak.rpt" & "|" & commandsql_report & "|" & kategori_filter & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_cabang
            form_cetak.ShowDialog()
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Steps back one page, never below offset 0. Offset 100 becomes 0 and limit_akhir becomes 100.
    ''' It then reruns the stored select and count queries.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        If (limit_awal - interval) >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' If a full next page fits inside the total, both limits move forward by 100. Otherwise
    ''' limit_akhir becomes the total. With total 250, going from 0-100 gives 100-200, and the next
    ''' click gives offset 200 and limit_akhir 250.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        If (limit_akhir + interval) <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' The LIMIT count here is limit_akhir, which equals interval at this point, so the query
    ''' matches "limit 0,100".
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click

        limit_awal = 0
        limit_akhir = interval

        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' The offset becomes the start of the page that holds the last row. Total 250 gives 249 - (249
    ''' mod 100) = 200. Total 100 is not above interval, so the offset is 0.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        If (jumlah_record - interval) > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If

        limit_akhir = jumlah_record
        ' The LIMIT count is the full total, for example "limit 200,250", and MySQL returns only
        ' the 50 rows that remain.
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' "1" reads TextBox1 and ComboBox1, and "2" reads TextBox2 and ComboBox2. If the text is blank
    ''' after removing spaces, or the combo holds neither field name, both parts are empty. For "AB"
    ''' with Bank Number, it gives bank_number like '%AB%' and {nomor_bank.bank_number} like '*AB*'.
    ''' </summary>
    Function cek_combobox(ByVal no_combo As String) As String
        Dim field_cari As String = ""
        Dim isi_cari As String = ""
        Select Case no_combo
            Case "1"
                If Not Len(Replace(TextBox1.Text, " ", "")) = 0 Then
                    Select Case ComboBox1.Text
                        Case "Bank Number"
                            ' The SQL part is escaped with MySqlHelper.EscapeString. The formula
                            ' part goes through formula_string instead.
                            field_cari = "bank_number like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            isi_cari = "{nomor_bank.bank_number} like '*" & formula_string(TextBox1.Text) & "*'"
                        Case "No Deposit"
                            field_cari = "no_deposit like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            isi_cari = "{nomor_bank.no_deposit} like '*" & formula_string(TextBox1.Text) & "*'"
                    End Select

                End If
            Case "2"
                If Not Len(Replace(TextBox2.Text, " ", "")) = 0 Then
                    Select Case ComboBox2.Text
                        Case "Bank Number"
                            field_cari = "bank_number like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            isi_cari = "{nomor_bank.bank_number} like '*" & formula_string(TextBox2.Text) & "*'"
                        Case "No Deposit"
                            field_cari = "no_deposit like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            isi_cari = "{nomor_bank.no_deposit} like '*" & formula_string(TextBox2.Text) & "*'"
                    End Select

                End If

        End Select
        ' Always returns sql, vbNullChar, formula, even when both parts are empty, so callers can read
        ' index 0 and index 1 of the Split without a bounds check.
        Return field_cari & vbNullChar & isi_cari
    End Function

    ''' <summary>
    ''' Doubles each single quote so the text can sit inside a quoted formula literal. For example,
    ''' a'b becomes a''b.
    ''' </summary>
    Private Function formula_string(ByVal nilai As String) As String
        Return Replace(nilai, "'", "''")
    End Function

    ''' <summary>
    ''' Builds "yyyy-MM-dd HH:mm:ss" text for SQL and formula literals by padding each part to two
    ''' digits. Year Y, month 3, day 5 at midnight gives "Y-03-05 00:00:00". The hour comes from
    ''' Hour, which uses the 24-hour clock.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput As Object)
        Dim strYear As String
        Dim strMonth As String
        Dim strDay As String
        Dim strHour As String
        Dim strMinute As String
        Dim strSecond As String
        Dim strDate As Object
        strYear = Year(dateInput)
        strMonth = Month(dateInput)
        strDay = Microsoft.VisualBasic.DateAndTime.Day(dateInput)
        strHour = Hour(dateInput)
        strMinute = Minute(dateInput)
        strSecond = Second(dateInput)

        If Len(strHour) = 1 Then strHour = "0" & strHour
        If Len(strHour) = 0 Then strHour = "00"
        If Len(strMinute) = 1 Then strMinute = "0" & strMinute
        If Len(strMinute) = 0 Then strMinute = "00"
        If Len(strSecond) = 1 Then strSecond = "0" & strSecond
        If Len(strSecond) = 0 Then strSecond = "00"
        If Len(strDay) = 1 Then strDay = "0" & strDay
        If Len(strDay) = 0 Then strDay = "00"
        If Len(strMonth) = 1 Then strMonth = "0" & strMonth
        If Len(strMonth) = 0 Then strMonth = "00"


        strDate = strYear & "-" & strMonth & "-" & strDay & " " & strHour & ":" & strMinute & ":" & strSecond

        toSQLDate = strDate
    End Function

    ''' <summary>
    ''' Sets the check box of the second picker to match the first, so the date filter uses either
    ''' both dates or neither.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        If DateTimePicker1.Checked = False Then
            DateTimePicker2.Checked = False
        Else
            DateTimePicker2.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Mirror of the handler above, so unchecking either picker turns the date filter off.
    ''' </summary>
    Private Sub DateTimePicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        If DateTimePicker2.Checked = False Then
            DateTimePicker1.Checked = False
        Else
            DateTimePicker1.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the columns on every resize so their percentage widths follow the new ListView
    ''' width.
    ''' </summary>
    Private Sub report_sales_order_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Call DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Maps the status text to the Tag read by both buttons: Process gives "0", Done gives "1", All
    ''' gives "4", and any other text falls back to "0".
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        Dim status As String = ToolStripComboBox1.Text
        Select Case status
            Case "Process"
                ToolStripComboBox1.Tag = "0"
            Case "Done"
                ToolStripComboBox1.Tag = "1"
            Case "All"
                ToolStripComboBox1.Tag = "4"
            Case Else
                ToolStripComboBox1.Tag = "0"
        End Select
    End Sub
    ''' <summary>
    ''' An apostrophe typed into TextBox2 makes a beep and is replaced, so that key does not add a
    ''' quote to the text.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' An empty selection clears the branch filter. Otherwise the code looks up kode_cabang by
    ''' branch name through a bound parameter. If several rows match, the last one read wins, and if
    ''' none match, kode_branc keeps its previous value. This handler opens conn directly rather
    ''' than through konek_database.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim sqlCom As MySqlCommand
        Dim sqlQuery As String

        Dim data As MySqlDataReader
        If ComboBox3.Text = "" Then
            kode_branc = ""
            Exit Sub
        End If
        conn.Open()
        sqlQuery = "select *from master_cabang where nama_cabang = @nama_cabang"
        sqlCom = New MySqlCommand(sqlQuery, conn)
        sqlCom.Parameters.AddWithValue("@nama_cabang", ComboBox3.Text)

        data = sqlCom.ExecuteReader
        While data.Read

            kode_branc = data.GetString("kode_cabang")

        End While
        data.Close()
        sqlCom.Dispose()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Fills ComboBox3 with a blank first entry followed by every nama_cabang in master_cabang.
    ''' Choosing the blank entry clears kode_branc through ComboBox3_SelectedIndexChanged. The
    ''' function always returns True.
    ''' </summary>
    Public Function cek_branc()

        Dim sqlCom As MySqlCommand
        Dim sqlQuery As String
        Dim hitung As Integer = 0
        Dim data As MySqlDataReader

        conn.Open()
        sqlQuery = "select *from master_cabang"
        sqlCom = New MySqlCommand(sqlQuery, conn)
        ComboBox3.Items.Clear()
        data = sqlCom.ExecuteReader
        ComboBox3.Items.Add("")
        While data.Read

            ComboBox3.Items.Add(data.GetString("nama_cabang"))

        End While
        data.Close()
        sqlCom.Dispose()
        conn.Close()
        Return True
    End Function

End Class
