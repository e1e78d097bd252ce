' Shows rows of the setoran_bank_checking table in a paged ListView. The rows can be filtered by
' up to two text searches, a deposit date range, a status and a cabang, and the same filter can go
' to form_cetak as a report selection formula. Button1 or Button2 builds a WHERE clause and stores
' the unpaged select in commandsql_umum and the count query in commandsql_umumqount. It then calls
' execute_commandsql twice: once in "select" mode to fill one page, and once in "navigasi" mode to
' count rows and set the page label and buttons. The four paging buttons move limit_awal and
' limit_akhir and rerun both stored queries, so a search must run before paging works. kode_branc
' is set at load or by ComboBox3 and is read by both search buttons.
Imports MySql.Data.MySqlClient
Public Class report_setoran_bank_checking
    ''' <summary>
    ''' Unpaged select saved by the last search. The paging handlers reuse it and add their own
    ''' LIMIT clause, so it stays empty until Button1 or Button2 has run.
    ''' </summary>
    Dim commandsql_umum As String
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' Zero-based offset of the first row on the current page. It goes straight into the LIMIT
    ''' clause.
    ''' </summary>
    Private limit_awal As Integer = 0
    ''' <summary>
    ''' End of the current page window. The navigasi case compares it with the row count to choose
    ''' the label and the button states.
    ''' </summary>
    Private limit_akhir As Integer = 1
    ''' <summary>
    ''' Row count from the last count query. next1 and last1 need it to size the final page.
    ''' </summary>
    Private jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size in rows, used as the LIMIT count and as the step for the paging buttons.
    ''' </summary>
    Private interval As Integer = 100
    Dim item As ListViewItem
    ''' <summary>
    ''' Cabang code used as a filter. Nothing compares equal to "" in VB, so no cabang filter
    ''' applies until a code is set.
    ''' </summary>
    Dim kode_branc As String

    ''' <summary>
    ''' Returns True only when the connection file exists, does not read back as "rusak", and
    ''' connect_database1 accepts the four fields. Each Split call reads the file again.
    ''' </summary>
    Public Function konek_database() As Boolean
        Dim port, password, username, server As String
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' Fields 1 to 4 of the "|"-separated content are host, user, password and
                ' port. Field 0 is not read here.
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
    ''' Rebuilds all ten columns at 10% of the list width each, so together they fill the view. It
    ''' is rerun on every resize and before every search.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        ' setting item coloumn dimulai
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("No. Deposit", pengaturan(10), HorizontalAlignment.Left) '0
        ListView1.Columns.Add("Deposit Date", pengaturan(10), HorizontalAlignment.Left) '1
        ListView1.Columns.Add("Deposit (Rp)", pengaturan(10), HorizontalAlignment.Right) '2
        ListView1.Columns.Add("Bank", pengaturan(10), HorizontalAlignment.Left) '3
        ListView1.Columns.Add("Account Number", pengaturan(10), HorizontalAlignment.Left) '4
        ListView1.Columns.Add("Note", pengaturan(10), HorizontalAlignment.Left) '5
        ListView1.Columns.Add("Checking Payment(Rp)", pengaturan(10), HorizontalAlignment.Right) '6
        ListView1.Columns.Add("Margin (Rp)", pengaturan(10), HorizontalAlignment.Right) '7
        ListView1.Columns.Add("Status", pengaturan(10), HorizontalAlignment.Left) '8
        ListView1.Columns.Add("Cabang", pengaturan(10), HorizontalAlignment.Left) '9
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Truncates the percentage of the current list width. For example, a width of 855 at 10 gives
    ''' Int(85.5) = 85.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function

    Function autorisasi_user() As Boolean
        ' The first "|"-separated field of that menu item's Tag controls the print button: "0"
        ' disables Button2, and any other value enables it.
        If Split(Menu_Utama.ButtonItem58.Tag, "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If
    End Function


    ' load
    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts on the first page window, 0 to interval, and shows an empty range until a search
        ' runs.
        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ' The Tag is set by hand to match "Process", so the first search filters on status "0"
        ' even before a selection change fires.
        ToolStripComboBox1.Text = "Process"
        ToolStripComboBox1.Tag = "0"
        ' Needs at least one design-time item in each box, or Items(0) throws.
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
        ' ADM users pick a cabang from ComboBox3, which cek_branc fills. Any other user is tied to
        ' the code held in the status label's Tag.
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

    ' execute command sql
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim perintah As MySqlCommand
        Dim i As Integer
        Dim reader As MySqlDataReader
        Dim hasil As String = ""
        ' Closed first so that the Open below never meets a connection left open by another
        ' handler; opening an open MySqlConnection throws.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            perintah = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ' Clearing first keeps the counter i equal to the index of the item just
                    ' added, so Items(i) below refers to the same row.
                    ListView1.Items.Clear()
                    reader = perintah.ExecuteReader
                    i = 0
                    While reader.Read
                        item = ListView1.Items.Add(reader.GetString("nomor_urut_setoran")) '0  
                        ' The string is converted to a Date implicitly. A year of 9998 is shown as
                        ' "00/00/0000" instead of a real date.
                        Dim tanggal_bank As Date = reader.GetString("tanggal_bank")
                        If tanggal_bank.Year = 9998 Then '1
                            item.SubItems.Add("00/00/0000")
                        Else
                            item.SubItems.Add(Format(tanggal_bank, "dd/MM/yyyy"))
                        End If
                        ' A zero or empty amount is shown as a plain "0" and skips
                        ' format_currency. The two amount columns below use the same rule.
                        If reader.GetString("jumlah_setoran_bank") = "0" Or reader.GetString("jumlah_setoran_bank") = "" Then '2
                            item.SubItems.Add("0")
                        Else
                            item.SubItems.Add(format_currency(reader.GetString("jumlah_setoran_bank")))
                        End If
                        item.SubItems.Add(reader.GetString("kode_bank")) '3
                        item.SubItems.Add(reader.GetString("nomor_rekening"))
                        item.SubItems.Add(reader.GetString("keterangan_setoran"))
                        If reader.GetString("jumlah_pelunasan") = "0" Or reader.GetString("jumlah_pelunasan") = "" Then
                            item.SubItems.Add("0")
                        Else
                            item.SubItems.Add(format_currency(reader.GetString("jumlah_pelunasan")))
                        End If
                        If reader.GetString("margin") = "0" Or reader.GetString("margin") = "" Then
                            item.SubItems.Add("0")
                        Else
                            item.SubItems.Add(format_currency(reader.GetString("margin")))
                        End If
                        If reader.GetString("status") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf reader.GetString("status") = "1" Then
                            item.SubItems.Add("Done")
                        ElseIf reader.GetString("status") = "2" Then
                            item.SubItems.Add("Cancel")
                        End If
                        item.SubItems.Add(reader.GetString("cabang"))
                        ' The Tag ends up holding the nomor column, because the next line
                        ' overwrites it on the same item.
                        item.Tag = reader.GetString(0)
                        ListView1.Items(i).Tag = reader.GetString("nomor")
                        ' Rows alternate colours by index: even rows are Lavender and odd rows are
                        ' White.
                        If i Mod 2 = 0 Then
                            ListView1.Items(i).BackColor = Color.Lavender
                        Else
                            ListView1.Items(i).BackColor = Color.White
                        End If
                        i = i + 1
                    End While
                    reader.Close()
                    perintah.Dispose()
                    hasil = "done"
                Case "count"
                    ' The count(*) scalar is converted implicitly to the Integer field, so the
                    ' paging handlers see the new total.
                    jumlah_record = perintah.ExecuteScalar
                    ' Str puts a leading space before positive numbers, so 42 is returned as "
                    ' 42".
                    hasil = Str(jumlah_record)
                    perintah.Dispose()
                Case "navigasi"
                    ' Sets the "from - to dari total" label and the button states from the count
                    ' and the current window, using interval = 100 in the examples. With 0 rows at
                    ' offset 0, the first branch shows "0 - 0 dari 0". With 37 rows, everything
                    ' fits one page, so the label is "1 - 37 dari 37" and all buttons are off.
                    jumlah_record = perintah.ExecuteScalar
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
                    perintah.Dispose()
                    hasil = "done"
                Case Else
                    ' Any other mode runs the statement through a reader, closes it and shows
                    ' nothing.
                    reader = perintah.ExecuteReader
                    reader.Close()
                    perintah.Dispose()
                    hasil = "done"
            End Select
            conn.Close()
            conn2.Close()
        Else
            hasil = "fail"
        End If
        Return hasil
    End Function

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Filters the list without printing. The WHERE parts are joined with " and " in this order:
    ''' search box 1, search box 2, date range, status, cabang.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim kondisi As String = ""
        Dim commandsql As String
        conn.Close()
        ' A new search always starts again on the first page.
        limit_awal = 0
        limit_akhir = interval
        ' Only the SQL half, before vbNullChar, of each cek_combobox result is used here. Box 2 is
        ' added only when it produced a condition.
        kondisi = kondisi & Split(cek_combobox("1"), vbNullChar)(0)
        If kondisi = "" Then
            kondisi = kondisi & Split(cek_combobox("2"), vbNullChar)(0)
        Else
            If Split(cek_combobox("2"), vbNullChar)(0) <> "" Then
                kondisi = kondisi & " and " + Split(cek_combobox("2"), vbNullChar)(0)
            End If
        End If

        ' The range applies only when both pickers are checked. It is refused only when the first
        ' date falls on a later calendar day. A later time on the same day passes because the
        ' short date strings are equal.
        If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                    Else
                        MsgBox("Please Check Deposit Date Period (The first date is greater than the second date)")
                        Exit Sub
                    End If
                End If
            End If
            If kondisi = "" Then
                ' Both bounds use .Date, so toSQLDate renders each as "yyyy-MM-dd 00:00:00".
                kondisi = kondisi & " tanggal_bank >= '" & Me.toSQLDate(DateTimePicker1.Value.Date) & "' and tanggal_bank <= '" & Me.toSQLDate(DateTimePicker2.Value.Date) & "'"
            Else
                kondisi = kondisi & " and tanggal_bank >= '" & Me.toSQLDate(DateTimePicker1.Value.Date) & "' and tanggal_bank <= '" & Me.toSQLDate(DateTimePicker2.Value.Date) & "'"
            End If
        End If
        ' The Tag holds a string from "0" to "4" and is compared with the number 4 through VB
        ' conversion. "4" is set for "All" and leaves status unfiltered.
        If ToolStripComboBox1.Tag <> 4 Then

            If kondisi = "" Then
                kondisi = kondisi & " status = '" & ToolStripComboBox1.Tag & "'"
            Else
                kondisi = kondisi & " and status = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If
        If kode_branc <> "" Then
            If kondisi = "" Then
                kondisi = kondisi & " cabang = '" & kode_branc & "'"
            Else
                kondisi = kondisi & " and cabang = '" & kode_branc & "'"
            End If
        End If
        DataGrid_datafield()
        If kondisi <> "" Then
            kondisi = " where " + kondisi 'pemilahan per bagian
        End If
        ' Kept without LIMIT so the paging buttons can add their own offset. TextBox3 displays
        ' this exact statement.
        commandsql_umum = "select * from setoran_bank_checking " & kondisi & " order by tanggal_bank asc "
        TextBox3.Text = commandsql_umum
        ' MySQL reads "limit offset,count", so this fetches up to interval rows starting at
        ' limit_awal.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then

        End If
        ' Uses the same WHERE as the select so the total matches the listed rows. ORDER BY does
        ' not change a single count(*) row.
        commandsql_umumqount = "select count(*) from setoran_bank_checking " & kondisi & " order by tanggal_bank asc "
        ' The navigasi run stores jumlah_record, which next1 and last1 depend on.
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        ' Only returns early when nothing is listed or selected. A double-click has no other
        ' effect.
        On Error GoTo err
        If ListView1.Items.Count = 0 Then Exit Sub
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
    err:
    End Sub

    ''' <summary>
    ''' Runs the same search as Button1 and then opens the print dialog. Alongside the SQL it builds
    ''' kondisi2, the same filter in report formula syntax: {table.field} names, CDate for dates and
    ''' * wildcards.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim commandsql As String
        Dim commandsql2 As String
        Dim kondisi As String = ""
        Dim kondisi2 As String = ""
        Dim pencet As String
        pencet = "1"
        conn.Close()
        limit_awal = 0
        limit_akhir = interval
        Dim cabang1 As String = ""
        ' Name shown on the printout. Non-ADM users get the text after " : " in the status label,
        ' which must contain that separator or index 1 throws.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            cabang1 = ComboBox3.Text
        Else
            cabang1 = Split(Menu_Utama.ToolStripStatusLabel5.Text, " : ")(1)
        End If
        kondisi = kondisi & Split(cek_combobox("1"), vbNullChar)(0)
        ' The second half of the cek_combobox result is the report-formula form of the same
        ' search.
        kondisi2 = kondisi2 & Split(cek_combobox("1"), vbNullChar)(1)
        If kondisi = "" Then
            kondisi = kondisi & Split(cek_combobox("2"), vbNullChar)(0)
            kondisi2 = kondisi2 & Split(cek_combobox("2"), vbNullChar)(1)
        Else
            If Split(cek_combobox("2"), vbNullChar)(0) <> "" Then
                kondisi = kondisi + " and " + Split(cek_combobox("2"), vbNullChar)(0)
                kondisi2 = kondisi2 + " and " + Split(cek_combobox("2"), vbNullChar)(1)
            End If
        End If

        If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                    Else
                        MsgBox("Please Check Deposit Date Period (The first date is greater than the second date)")
                        Exit Sub
                    End If
                End If
            End If
            If kondisi = "" Then
                kondisi = kondisi & " tanggal_bank >= '" & Me.toSQLDate(DateTimePicker1.Value.Date) & "' and tanggal_bank <= '" & Me.toSQLDate(DateTimePicker2.Value.Date) & "'"
                ' CDate receives the "yyyy-MM-dd HH:mm:ss" string from toSQLDate, with the time at
                ' midnight.
                kondisi2 = kondisi2 & " {setoran_bank_checking.tanggal_bank} >= CDate('" & Me.toSQLDate(DateTimePicker1.Value.Date) & "') and {setoran_bank_checking.tanggal_bank} <= CDate('" & Me.toSQLDate(DateTimePicker2.Value.Date) & "')"
            Else
                kondisi = kondisi & " and tanggal_bank >= '" & Me.toSQLDate(DateTimePicker1.Value.Date) & "' and tanggal_bank <= '" & Me.toSQLDate(DateTimePicker2.Value.Date) & "'"
                kondisi2 = kondisi2 & " and {setoran_bank_checking.tanggal_bank} >= CDate('" & Me.toSQLDate(DateTimePicker1.Value.Date) & "') and {setoran_bank_checking.tanggal_bank} <= CDate('" & Me.toSQLDate(DateTimePicker2.Value.Date) & "')"
            End If
        End If

        If ToolStripComboBox1.Tag <> 4 Then
            If kondisi = "" Then
                kondisi = kondisi & " status = '" & ToolStripComboBox1.Tag & "'"
                kondisi2 = kondisi2 & " {setoran_bank_checking.status} = '" & ToolStripComboBox1.Tag & "'"
            Else
                kondisi = kondisi & " and status = '" & ToolStripComboBox1.Tag & "'"
                kondisi2 = kondisi2 & " and {setoran_bank_checking.status} = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If
        If kode_branc <> "" Then
            If kondisi = "" Then
                kondisi = kondisi & " cabang = '" & kode_branc & "'"
                ' In the report, the cabang is matched as a prefix of the nomor field, such as the
                ' code followed by *. The SQL instead compares the cabang column.
                kondisi2 = kondisi2 & " {setoran_bank_checking.nomor} like '" & kode_branc & "*'"
            Else
                kondisi = kondisi & " and cabang = '" & kode_branc & "'"
                kondisi2 = kondisi2 & " and {setoran_bank_checking.nomor} like '" & kode_branc & "*'"
            End If
        End If
        DataGrid_datafield()
        If kondisi <> "" Then
            kondisi = " where " + kondisi 'pemilahan per bagian
        End If
        commandsql_umum = "select * from setoran_bank_checking " & kondisi & " order by tanggal_bank asc "
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then
        End If
        ' The count query refreshes jumlah_record and the nav buttons before the dialog opens, so
        ' the list behind it matches the printout.
        commandsql_umumqount = "select count(*) from setoran_bank_checking " & kondisi & " order by tanggal_bank asc "
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        commandsql2 = kondisi2
        pencet = "4"
        ' The dialog receives "|"-separated fields in this order: title, path of the .rpt file,
        ' selection formula, pencet, and the StatusStrip tag followed by the cabang name.
        form_cetak.Tag = "Print Of Deposit Bank|" & App_Path() & "setoran_bank_checking_cetak.rpt" & "|" & commandsql2 & "|" & pencet & "|" & Menu_Utama.StatusStrip.Tag & " " & cabang1
        form_cetak.ShowDialog()
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

    End Sub

    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        ' Steps back one page and clamps at the start. For example, an offset of 200 becomes 100
        ' to 200, and an offset below interval becomes 0 to interval.
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        Dim commandsql As String
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        ' Moves forward a whole page when one fits. Otherwise it ends the window at the total.
        ' With 250 rows, 0–100 becomes 100–200, then 200–250.
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        Dim commandsql As String
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        ' Jumps to offset 0. Here limit_akhir equals interval, so the LIMIT count is one page.
        limit_awal = 0
        limit_akhir = interval
        Dim commandsql As String
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        ' Starts the last page at a multiple of interval. With 250 rows, 249 − (249 Mod 100) =
        ' 200; with 200 rows, 199 − 99 = 100. With interval or fewer rows, it starts at 0.
        If jumlah_record - interval > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        Dim commandsql As String
        ' The count is jumlah_record, which is never less than the rows left after the offset, so
        ' every remaining row is returned.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Returns the listing condition and the report condition, joined by vbNullChar. Both halves
    ''' are empty when the chosen text box is blank or holds only spaces, and callers depend on that
    ''' to skip the box.
    ''' </summary>
    Function cek_combobox(ByVal no_combo As String) As String
        ' Box "1" reads TextBox1 and ComboBox1, and box "2" reads TextBox2 and ComboBox2. In the
        ' SQL half the text is escaped with MySqlHelper.EscapeString inside % wildcards. In the
        ' report half, quotes are doubled by formulaString inside * wildcards.
        Dim kondisi As String = ""
        Dim kondisi2 As String = ""
        Select Case no_combo
            Case "1"
                ' Spaces are stripped only for this test, so "   " counts as blank while "a b" is
                ' searched as typed.
                If Len(Replace(TextBox1.Text, " ", "")) <> 0 Then
                    ' ComboBox text other than "Account Bank" or "Deposit Number" leaves both
                    ' halves empty.
                    Select Case ComboBox1.Text
                        Case "Account Bank"
                            kondisi = "nomor_rekening like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            kondisi2 = "{setoran_bank_checking.nomor_rekening} like '*" & formulaString(TextBox1.Text) & "*'"
                        Case "Deposit Number"
                            kondisi = "nomor_urut_setoran like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            kondisi2 = "{setoran_bank_checking.nomor_urut_setoran} like '*" & formulaString(TextBox1.Text) & "*'"
                    End Select
                End If
            Case "2"
                If Len(Replace(TextBox2.Text, " ", "")) <> 0 Then
                    Select Case ComboBox2.Text
                        Case "Account Bank"
                            kondisi = "nomor_rekening like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            kondisi2 = "{setoran_bank_checking.nomor_rekening} like '*" & formulaString(TextBox2.Text) & "*'"
                        Case "Deposit Number"
                            kondisi = "nomor_urut_setoran like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            kondisi2 = "{setoran_bank_checking.nomor_urut_setoran} like '*" & formulaString(TextBox2.Text) & "*'"
                    End Select
                End If
        End Select
        ' vbNullChar never appears in either half, so Split on it always returns exactly two parts
        ' for callers to index as (0) and (1).
        Return kondisi & vbNullChar & kondisi2
    End Function

    ''' <summary>
    ''' Doubles single quotes so the text stays inside a quoted formula literal. For example, a'b
    ''' becomes a''b.
    ''' </summary>
    Private Function formulaString(ByVal teks As String) As String
        Return Replace(teks, "'", "''")
    End Function

    ''' <summary>
    ''' Builds "yyyy-MM-dd HH:mm:ss" from a late-bound date value, zero-padding each one-digit part.
    ''' For example, hour 9, minute 5 and second 7 become "09:05:07".
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput) As Object
        Dim strTgl, strBln, strThn, strJam, strMnt, strDtk As String
        Dim strMySQLFormat As Object
        strThn = CStr(Year(dateInput))
        strBln = CStr(Month(dateInput))
        strTgl = CStr(Microsoft.VisualBasic.Day(dateInput))
        strJam = CStr(Hour(dateInput))
        strMnt = CStr(Minute(dateInput))
        strDtk = CStr(Second(dateInput))
        If Len(strJam) = 1 Then
            strJam = "0" & strJam
        ElseIf Len(strJam) = 0 Then
            strJam = "00"
        End If
        If Len(strMnt) = 1 Then
            strMnt = "0" & strMnt
        ElseIf Len(strMnt) = 0 Then
            strMnt = "00"
        End If
        If Len(strDtk) = 1 Then
            strDtk = "0" & strDtk
        ElseIf Len(strDtk) = 0 Then
            strDtk = "00"
        End If
        If Len(strTgl) = 1 Then
            strTgl = "0" & strTgl
        ElseIf Len(strTgl) = 0 Then
            strTgl = "00"
        End If
        If Len(strBln) = 1 Then
            strBln = "0" & strBln
        ElseIf Len(strBln) = 0 Then
            strBln = "00"
        End If
        ' The year is not padded. Month and day come out as two digits after the checks above.
        strMySQLFormat = strThn & "-" & strBln & "-" & strTgl & " " & strJam & ":" & strMnt & ":" & strDtk
        toSQLDate = strMySQLFormat
        Return toSQLDate
    End Function


    ''' <summary>
    ''' Keeps both pickers checked or unchecked together, so the date filter is only ever applied as
    ''' a full range.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        If DateTimePicker1.Checked = False Then
            DateTimePicker2.Checked = False
        Else
            DateTimePicker2.Checked = True
        End If
    End Sub


    ''' <summary>
    ''' Mirrors DateTimePicker1_ValueChanged. Setting the other picker to the same state leaves
    ''' nothing for it to flip back.
    ''' </summary>
    Private Sub DateTimePicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        If DateTimePicker2.Checked = False Then
            DateTimePicker1.Checked = False
        Else
            DateTimePicker1.Checked = True
        End If
    End Sub


    Private Sub report_sales_order_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Rebuilding the columns on resize keeps each one at 10% of the new list width.
        DataGrid_datafield()
    End Sub


    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        ' Converts the visible status text into the code stored in Tag and read by the search
        ' buttons. Unknown text falls back to "0", the same as Process.
        Select Case ToolStripComboBox1.Text
            Case "Process"
                ToolStripComboBox1.Tag = "0"
            Case "Done"
                ToolStripComboBox1.Tag = "1"
            Case "Cancel"
                ToolStripComboBox1.Tag = "2"
            Case "All"
                ToolStripComboBox1.Tag = "4"
            Case Else
                ToolStripComboBox1.Tag = "0"
        End Select
    End Sub


    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Blocks apostrophes typed into TextBox2 and beeps instead.
        If CStr(e.KeyChar) = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim perintah As MySqlCommand
        Dim sqlperintah As String
        Dim reader As MySqlDataReader
        ' Choosing the blank first entry clears the cabang filter. Any other name is looked up by
        ' a parameterized query.
        If ComboBox3.Text = "" Then
            kode_branc = ""
        Else
            conn.Open()
            sqlperintah = "select *from master_cabang where nama_cabang = @nama_cabang"
            perintah = New MySqlCommand(sqlperintah, conn)
            perintah.Parameters.AddWithValue("@nama_cabang", ComboBox3.Text)
            reader = perintah.ExecuteReader
            ' If several rows share the name, the last code read wins. If none match, kode_branc
            ' keeps its previous value.
            While reader.Read
                kode_branc = reader.GetString("kode_cabang")
            End While
            reader.Close()
            perintah.Dispose()
            conn.Close()
        End If
    End Sub
    ''' <summary>
    ''' Fills ComboBox3 with a blank first entry, which clears the filter through
    ''' ComboBox3_SelectedIndexChanged, followed by every nama_cabang in master_cabang. Clearing
    ''' first stops names from piling up on a reload.
    ''' </summary>
    Public Function cek_branc()
        Dim perintah As MySqlCommand
        Dim sqlperintah As String
        Dim reader As MySqlDataReader

        conn.Open()
        sqlperintah = "select *from master_cabang"
        perintah = New MySqlCommand(sqlperintah, conn)
        ComboBox3.Items.Clear()
        reader = perintah.ExecuteReader
        ComboBox3.Items.Add("")
        While reader.Read
            ComboBox3.Items.Add(reader.GetString("nama_cabang"))
        End While
        reader.Close()
        perintah.Dispose()
        conn.Close()
        Return True
    End Function

End Class
