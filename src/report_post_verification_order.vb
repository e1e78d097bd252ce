' Searches post-verification order records in MySQL, shows them one page at a time in ListView1,
' and for printing builds a matching report selection formula. Button1 and Button2 turn the two
' search rows (cek_combobox), the checked date range, the status Tag and the branch code into one
' WHERE clause. They keep the full select and count text in commandsql_umum and
' commandsql_umumqount, then call execute_commandsql twice: "select" fills the page, and
' "navigasi" counts rows and sets the pager label and buttons. first1, previous1, next1 and last1
' reuse those stored queries and only move limit_awal and limit_akhir, so a search must run before
' paging. Button2 also sends a Crystal selection formula and a report path to form_cetak through
' its Tag.
Imports MySql.Data.MySqlClient
Public Class report_post_verification_order
    ''' <summary>
    ''' Select text for the last search with its WHERE and ORDER BY but no LIMIT, so the pager
    ''' handlers can append a new LIMIT to it.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Count query with the same WHERE as commandsql_umum, so the total shown in the pager matches
    ''' the rows being paged.
    ''' </summary>
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' Zero-based offset of the first row of the current page, sent as the first LIMIT argument and
    ''' shown as limit_awal + 1 in the label.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' End of the current page: offset plus interval, or the total row count once the last page is
    ''' reached; navigasi compares it with jumlah_record to pick the label and buttons.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total row count from the last "count" or "navigasi" query; next1 and last1 read it to cap
    ''' the page end.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size: the row count of every LIMIT built from it, and the step size of next1 and
    ''' previous1.
    ''' </summary>
    Dim interval As Integer = 100
    Dim item As ListViewItem
    ''' <summary>
    ''' Branch code prefix; an empty value means no branch filter, otherwise only rows whose
    ''' nomor_sales_order starts with this code and a hyphen are kept.
    ''' </summary>
    Dim kode_branc As String
    ''' <summary>
    ''' Returns False when the connection file is missing or reads as "rusak". Otherwise it rereads
    ''' the file for each field, splits on "|", and passes fields 1 to 4 to connect_database1 as
    ''' server, username, password and port. A value with fewer than five fields makes the index 4
    ''' lookup throw.
    ''' </summary>
    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                Dim server As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                Dim username As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                Dim password As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                Dim port As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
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
    ''' Rebuilds the 14 columns on each call. Their order must match the SubItems order in the
    ''' select loop of execute_commandsql, or values land under the wrong header. Widths are
    ''' percentages of the current ListView width, so calling this again after a resize rescales
    ''' them.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean

        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True

        ListView1.Columns.Add("No Order", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("SPV Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("SPV Name", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Coordinator Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Coordinator Name", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Verificator Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Verificator Name", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collector code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collector code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Veri Date", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Due Date", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Memo Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Status Verification", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Note", pengaturan(5), HorizontalAlignment.Left)


        Me.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function

    ''' <summary>
    ''' Converts a percentage into a pixel width, truncated by Int. Example: on an 800 pixel
    ''' ListView, persen 10 gives 80 and persen 5 gives 40.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' Reads the first "|" field of the menu item's Tag. "0" disables the print button Button2, and
    ''' any other value enables it.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem71.Tag, "|")(0) = "0" Then
            Button2.Enabled = False

        Else
            Button2.Enabled = True
        End If
    End Function
    ''' <summary>
    ''' Load resets the pager, sets the default filters, sets both date pickers to today in
    ''' dd/MM/yyyy, sets up the branch filter, and then builds the columns and applies the print
    ''' permission. ComboBox1 and ComboBox2 must each hold at least one item, or Items(0) throws.
    ''' </summary>
    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ToolStripComboBox1.Text = "Process"
        ' The searches filter on the Tag, not the text, so the Tag is set to "0" here to match the
        ' "Process" text.
        ToolStripComboBox1.Tag = "0"
        ToolStripComboBox2.Text = "Existing"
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
        ' An "ADM" user gets the branch combo, filled by cek_branc, and kode_branc stays empty
        ' (all branches) until a branch is picked. Any other user is fixed to the label's Tag as
        ' branch code.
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
        logging("Open form of report post verification order")
    End Sub
    ''' <summary>
    ''' jenis_query picks the mode. "select" replaces the ListView rows and returns "done". "count"
    ''' stores the total and returns Str of it, which has a leading space for non-negative numbers.
    ''' "navigasi" stores the total and updates the pager. Any other value runs the command through
    ''' a reader and discards the rows. "fail" is returned when konek_database fails, and then the
    ''' UI is left untouched.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim i As Integer
        Dim jumlah As String = ""
        Dim readers As MySqlDataReader
        Dim status As String = ""
        ' conn is shared across the form. It is closed first so the Open below does not throw on a
        ' connection left open, and konek_database runs before every query, so each call rereads
        ' the connection file.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            Dim coms As New MySqlCommand(commandsql, conn)

            Select Case jenis_query
                Case "select"
                    ' Clearing before reading means each page replaces the previous one, and the
                    ' row counter i then equals each new item's index in Items.
                    ListView1.Items.Clear()
                    readers = coms.ExecuteReader
                    i = 0

                    Do While readers.Read
                        item = ListView1.Items.Add(readers.GetString("no_order"))
                        item.SubItems.Add(readers.GetString("spv_code"))
                        ' Each name column comes from a lookup helper whose result is split on
                        ' "|", and field 1 is shown, so the result must contain at least one "|"
                        ' or the index throws.
                        item.SubItems.Add(Split(spv_detail(readers.GetString("spv_code")), "|")(1))
                        item.SubItems.Add(readers.GetString("coordinator_code"))
                        item.SubItems.Add(Split(coordinator_detail2(readers.GetString("coordinator_code")), "|")(1))
                        item.SubItems.Add(readers.GetString("verificator_code"))
                        item.SubItems.Add(Split(verificator_detail2(readers.GetString("verificator_code")), "|")(1))
                        item.SubItems.Add(readers.GetString("collector_code"))
                        item.SubItems.Add(Split(collector_detail2(readers.GetString("collector_code")), "|")(1))
                        ' veri_date and due_date are read as text and converted to Date by the
                        ' implicit culture-based conversion, then rewritten as dd/MM/yyyy for
                        ' display.
                        Dim tanggal1 As Date = readers.GetString("veri_date")
                        item.SubItems.Add(Format(tanggal1, "dd/MM/yyyy"))
                        Dim tanggal2 As Date = readers.GetString("due_date")
                        item.SubItems.Add(Format(tanggal2, "dd/MM/yyyy"))
                        item.SubItems.Add(readers.GetString("memo_code"))
                        ' Status codes 0 to 4 show as Process, Accept, Reject, Cancel and Posting;
                        ' any other value adds no status subitem for that row.
                        If readers.GetString("status_post_verificator") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf readers.GetString("status_post_verificator") = "1" Then
                            item.SubItems.Add("Accept")
                        ElseIf readers.GetString("status_post_verificator") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf readers.GetString("status_post_verificator") = "3" Then
                            item.SubItems.Add("Cancel")
                        ElseIf readers.GetString("status_post_verificator") = "4" Then
                            item.SubItems.Add("Posting")

                        End If
                        item.SubItems.Add(readers.GetString("note"))
                        ' The Tag keeps the row's first table column, and it is set again through
                        ' Items(i), which names the same item because the list was cleared before
                        ' the loop.
                        item.Tag = readers.GetString(0)
                        ListView1.Items(i).Tag = readers.GetString(0)
                        ' Row colours alternate on i, which counts rows within this page from
                        ' 0.
                        If i Mod 2 = 0 Then
                            ListView1.Items(i).BackColor = Color.Lavender
                        Else
                            ListView1.Items(i).BackColor = Color.White
                        End If
                        i = i + 1
                    Loop
                    readers.Close()
                    coms.Dispose()
                    status = "done"
                Case "count"
                    ' ExecuteScalar returns the count, which the assignment converts to Integer
                    ' for jumlah_record.
                    jumlah_record = coms.ExecuteScalar
                    status = Str(jumlah_record)
                    coms.Dispose()
                Case "navigasi"
                    jumlah_record = coms.ExecuteScalar

                    ' Trace with 250 rows and pages of 100. The first page (0, 100) takes the last
                    ' branch: "1 - 100 dari 250" with next and last on. After next (100, 200) it
                    ' shows "101 - 200 dari 250" with all buttons on. This branch covers a total
                    ' at or below the offset, including an empty result on the first page, which
                    ' shows "0 - 0 dari 0" with every button off.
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
                    coms.Dispose()
                    status = "done"
                Case Else
                    readers = coms.ExecuteReader
                    readers.Close()
                    coms.Dispose()
                    status = "done"
            End Select
            ' Both shared connections are closed after every mode, so the next call starts from a
            ' closed state.
            conn.Close()
            conn2.Close()
        Else
            status = "fail"
        End If
        Return status
    End Function

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' A new search always starts on the first page. Filters are ANDed in a fixed order: search row
    ''' 1, search row 2, date range, status, branch. When row 1 is empty, row 2 stands alone with no
    ''' leading "and".
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim commandsql As String
        Dim pencarian As String = ""
        conn.Close()
        limit_awal = 0
        limit_akhir = interval

        ' Only the SQL half (index 0) of cek_combobox is needed here, because this button does not
        ' print.
        pencarian += Split(cek_combobox("1"), vbNullChar)(0)
        If pencarian = "" Then
            pencarian += Split(cek_combobox("2"), vbNullChar)(0)
        Else
            If Not Split(cek_combobox("2"), vbNullChar)(0) = "" Then
                pencarian += " and " & Split(cek_combobox("2"), vbNullChar)(0)
            End If
        End If

        ' The date filter applies only when both pickers are checked. A start later than the end
        ' is rejected unless both fall on the same calendar date. Example: the same day at 10:00
        ' and 09:00 passes, while a start one day after the end shows the message and ends the
        ' search. Both bounds use .Date, so toSQLDate writes them as midnight of the chosen days.
        If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                    Else
                        MsgBox("Please Check Veri. Date Period (The first date is greater than the second date)")
                        Exit Sub
                    End If

                End If

            End If

            If pencarian = "" Then
                pencarian += " veri_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and veri_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"

            Else
                pencarian += " and veri_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and veri_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"

            End If


        End If
        ' Tag "4" stands for "All" and adds no status filter. The comparison with the number 4
        ' converts the Tag string to a number.
        If ToolStripComboBox1.Tag <> 4 Then
            If pencarian = "" Then
                pencarian += " status_post_verificator = '" & ToolStripComboBox1.Tag & "'"
            Else
                pencarian += " and status_post_verificator = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If

        ' LIKE 'code-%' keeps only order numbers that begin with the branch code and a hyphen.
        ' Example: code A1 matches A1-0005 but not A10-0005.
        If Not kode_branc = "" Then
            If pencarian = "" Then
                pencarian += " nomor_sales_order like '" & kode_branc & "-%'"
            Else
                pencarian += " and nomor_sales_order like '" & kode_branc & "-%'"
            End If

        End If

        DataGrid_datafield()
        If Not pencarian = "" Then
            pencarian = " where " & pencarian
        End If
        ' "Existing" reads entry_post_verification_order, and any other text reads the _backup
        ' table with the same columns. In both cases the unlimited text is kept for the pager
        ' before LIMIT is added.
        If ToolStripComboBox2.Text = "Existing" Then
            commandsql_umum = "select * from entry_post_verification_order " & pencarian & " order by no_order,veri_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql, "select", "") = "done" Then
            End If
            ' The count reuses the same WHERE, so jumlah_record matches the pages of
            ' commandsql_umum.
            commandsql_umumqount = "select count(*) from entry_post_verification_order " & pencarian & " order by no_order,veri_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
            commandsql_umum = "select * from entry_post_verification_order_backup " & pencarian & " order by no_order,veri_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql, "select", "") = "done" Then
            End If
            commandsql_umumqount = "select count(*) from entry_post_verification_order_backup " & pencarian & " order by no_order,veri_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")

        End If

    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        If Not ListView1.Items.Count = 0 Then
            If Not ListView1.SelectedItems.Count = 0 Then
            End If
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Runs the same search as Button1, builds the report formula pencarian2 in step with each SQL
    ''' filter, and then asks for summary or detail printing. branc is only heading text: for ADM it
    ''' is the ComboBox3 text, and otherwise it is the part of the status label after " : ", which
    ''' must be present or the index throws.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim commandsql As String
        Dim pencarian As String = ""
        Dim pencarian2 As String = ""
        Dim jenis_cetak As String = "1"
        Dim branc As String
        conn.Close()
        limit_awal = 0
        limit_akhir = interval
        branc = ""
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            branc = ComboBox3.Text
        Else
            branc = Split(Menu_Utama.ToolStripStatusLabel5.Text, " : ")(1)
        End If
        pencarian += Split(cek_combobox("1"), vbNullChar)(0)
        ' Index 1 always exists, because cek_combobox always returns a string containing vbNullChar.
        pencarian2 += Split(cek_combobox("1"), vbNullChar)(1)

        If pencarian = "" Then
            pencarian += Split(cek_combobox("2"), vbNullChar)(0)
            pencarian2 += Split(cek_combobox("2"), vbNullChar)(1)
        Else
            If Not Split(cek_combobox("2"), vbNullChar)(0) = "" Then
                pencarian += " and " & Split(cek_combobox("2"), vbNullChar)(0)
                ' The formula joins with " and " only when both sides are non-empty, because name
                ' searches add no formula half. Example: row 1 "SPV Name" with row 2 "Order No"
                ' leaves pencarian2 as just the no_order clause.
                pencarian2 += If(pencarian2 = "" Or Split(cek_combobox("2"), vbNullChar)(1) = "", "", " and ") & Split(cek_combobox("2"), vbNullChar)(1)
            End If
        End If

        If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
            If DateTimePicker1.Value <> DateTimePicker2.Value Then

                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                    Else
                        MsgBox("Please Check Veri. Date Period (The first date is greater than the second date)")
                        Exit Sub
                    End If

                End If

            End If

            If pencarian = "" Then
                pencarian += " veri_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and veri_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                ' The formula uses the report's own syntax: the field name in braces and CDate
                ' around the same midnight bounds used in the SQL.
                pencarian2 += " {entry_post_verification_order.veri_date} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {entry_post_verification_order.veri_date} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"
            Else
                pencarian += " and veri_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and veri_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                pencarian2 += If(pencarian2 = "", " ", " and ") & "{entry_post_verification_order.veri_date} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {entry_post_verification_order.veri_date} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"
            End If


        End If
        If ToolStripComboBox1.Tag <> 4 Then
            If pencarian = "" Then
                pencarian += " status_post_verificator = '" & ToolStripComboBox1.Tag & "'"
                pencarian2 += " {entry_post_verification_order.status_post_verificator} = '" & ToolStripComboBox1.Tag & "'"
            Else
                pencarian += " and status_post_verificator = '" & ToolStripComboBox1.Tag & "'"
                pencarian2 += If(pencarian2 = "", " ", " and ") & "{entry_post_verification_order.status_post_verificator} = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If
        If Not kode_branc = "" Then
            If pencarian = "" Then
                pencarian += " nomor_sales_order like '" & kode_branc & "-%'"
                ' The formula's LIKE uses * as its wildcard where the SQL uses %.
                pencarian2 += " {entry_post_verification_order.nomor_sales_order} like '" & kode_branc & "-*'"
            Else
                pencarian += " and nomor_sales_order like '" & kode_branc & "-%'"
                pencarian2 += If(pencarian2 = "", " ", " and ") & "{entry_post_verification_order.nomor_sales_order} like '" & kode_branc & "-*'"
            End If

        End If

        DataGrid_datafield()
        If Not pencarian = "" Then
            pencarian = " where " & pencarian
        End If
        If ToolStripComboBox2.Text = "Existing" Then
            commandsql_umum = "select * from entry_post_verification_order " & pencarian & " order by no_order,veri_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql, "select", "") = "done" Then
            End If
            commandsql_umumqount = "select count(*) from entry_post_verification_order " & pencarian & " order by no_order,veri_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
            Dim pencarian1p As String = pencarian2
            Dim jeniscetak As String = "4"

            Dim pilihan As New pilihan_cetak()

            pilihan.RadioButton1.Text = "Not Show Detail"
            pilihan.RadioButton2.Text = "Show Detail"
            pilihan.ShowDialog()
            ' An empty value means the choice dialog closed without a pick, so nothing is printed.
            ' "1" selects the summary report and "2" selects the detail report. form_cetak.Tag
            ' packs title, report path, formula, print type "4" and heading text with branch as
            ' five "|"-separated fields.
            If Not pilihan.value = "" Then
                If pilihan.value = "1" Then
                    form_cetak.Tag = "Print Of Post Verification Order" & "|" & App_Path() & "entry_post_verification_order_cetak.rpt" & "|" & pencarian1p & "|" & jeniscetak & "|" & Menu_Utama.StatusStrip.Tag & " " & branc
                ElseIf pilihan.value = "2" Then
                    form_cetak.Tag = "Print Of Post Verification Order" & "|" & App_Path() & "entry_post_verification_order_cetak_detail.rpt" & "|" & pencarian1p & "|" & jeniscetak & "|" & Menu_Utama.StatusStrip.Tag & " " & branc
                End If
                form_cetak.ShowDialog()
            End If
        Else
            ' The backup table branch repeats the same search and print steps as the branch above,
            ' with only the table name in the SQL changed.
            commandsql_umum = "select * from entry_post_verification_order_backup " & pencarian & " order by no_order,veri_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql, "select", "") = "done" Then
            End If
            commandsql_umumqount = "select count(*) from entry_post_verification_order_backup " & pencarian & " order by no_order,veri_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
            Dim pencarian1p As String = pencarian2
            Dim jeniscetak As String = "4"

            Dim pilihan As New pilihan_cetak()

            pilihan.RadioButton1.Text = "Not Show Detail"
            pilihan.RadioButton2.Text = "Show Detail"
            pilihan.ShowDialog()
            If Not pilihan.value = "" Then
                If pilihan.value = "1" Then
                    form_cetak.Tag = "Print Of Post Verification Order" & "|" & App_Path() & "entry_post_verification_order_cetak.rpt" & "|" & pencarian1p & "|" & jeniscetak & "|" & Menu_Utama.StatusStrip.Tag & " " & branc
                ElseIf pilihan.value = "2" Then
                    form_cetak.Tag = "Print Of Post Verification Order" & "|" & App_Path() & "entry_post_verification_order_cetak_detail.rpt" & "|" & pencarian1p & "|" & jeniscetak & "|" & Menu_Utama.StatusStrip.Tag & " " & branc
                End If
                form_cetak.ShowDialog()
            End If

        End If

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Steps back one page and clamps at the start. Example: from (100, 200) it goes to (0, 100);
    ''' from (50, 150) it goes to (0, 100) as well, because 50 - 100 is below zero.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        If Not limit_awal - interval < 0 Then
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

    ''' <summary>
    ''' If a full page still fits, both limits move forward by interval; otherwise limit_akhir is
    ''' capped at jumlah_record, so navigasi sees the end of the results. Example with 250 rows:
    ''' from (100, 200), 300 &gt; 250, so the page becomes (200, 250). LIMIT still asks for interval
    ''' rows.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        If Not limit_akhir + interval > jumlah_record Then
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

    ''' <summary>
    ''' Returns to offset 0. Here the second LIMIT argument is limit_akhir, which equals interval at
    ''' this point, so the first 100 rows are fetched.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        Dim commandsql As String
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Jumps to the page holding the leftover rows. Example: with 250 rows the offset is 249 - (249
    ''' Mod 100) = 200 and limit_akhir is 250, so LIMIT 200,250 returns the last 50 rows. With 100
    ''' rows or fewer the offset is 0.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        ' The offset formula only applies when there is more than one page; with exactly 100 rows,
        ' 100 - 100 is not above zero, so the offset stays 0.
        If jumlah_record - interval > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        ' Setting limit_akhir to the total makes navigasi take its end-of-results branch, turning
        ' next and last off.
        limit_akhir = jumlah_record
        Dim commandsql As String
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Returns the MySQL clause and the matching Crystal selection clause for one search row,
    ''' joined by vbNullChar. Text that is empty or only spaces gives two empty halves, and the
    ''' callers skip it. LIKE uses %text% for a contains match, and EscapeString leaves % and _
    ''' active as MySQL wildcards. Name searches go through a subquery and return only the SQL half.
    ''' </summary>
    Public Function cek_combobox(ByVal no_combo As String) As String
        Dim kalimat As String = ""
        Dim kalimat2 As String = ""
        Select Case no_combo
            Case "1"
                ' Only spaces are stripped for the emptiness test, so text made of tabs still
                ' counts as a search term.
                If Not Len(Replace(TextBox1.Text, " ", "")) = 0 Then
                    Select Case ComboBox1.Text
                        Case "Order No"
                            ' EscapeString protects the quotes in the text, and the %...% around
                            ' it makes a contains match on the code.
                            kalimat = "no_order like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            kalimat2 = "{entry_post_verification_order.no_order} like '*" & teks_formula(TextBox1.Text) & "*'"
                        Case "SPV Code"
                            kalimat = "spv_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            kalimat2 = "{entry_post_verification_order.spv_code} like '*" & teks_formula(TextBox1.Text) & "*'"
                        Case "SPV Name"
                            ' "= any" keeps a row when its spv_code equals any code whose spv_name
                            ' contains the text; if no name matches, the subquery is empty and no
                            ' rows pass.
                            kalimat = "spv_code = any (select spv_code from operation_spv where spv_name like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                        Case "Coordinator Code"
                            kalimat = "coordinator_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            kalimat2 = "{entry_post_verification_order.coordinator_code} like '*" & teks_formula(TextBox1.Text) & "*'"
                        Case "Coordinator Name"
                            kalimat = "coordinator_code = any (select kode_coordinator from operation_coordinator where nama_coordinator like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                        Case "Verificator Code"
                            kalimat = "verificator_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            kalimat2 = "{entry_post_verification_order.verificator_code} like '*" & teks_formula(TextBox1.Text) & "*'"
                        Case "Verificator Name"
                            kalimat = "verificator_code = any (select kode_verificator from operation_verificator where nama_verificator like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                        ' The text is matched case-insensitively as a substring of each status
                        ' word, and every hit is ORed. Example: "ce" is found in Process, Accept
                        ' and Cancel, giving codes 0, 1 and 3. Text found in no word leaves both
                        ' halves empty, so the row adds no filter.
                        Case "SP Status"
                            If LCase("Process").Contains(LCase(TextBox1.Text)) Then
                                kalimat = " status_post_verificator = '0'"
                                kalimat2 = "{entry_post_verification_order.status_post_verificator} = '0'"
                            End If
                            If LCase("Accept").Contains(LCase(TextBox1.Text)) Then
                                If kalimat = "" Then
                                    kalimat = "status_post_verificator = '1'"
                                    kalimat2 = "{entry_post_verification_order.status_post_verificator} = '1'"
                                Else
                                    kalimat = kalimat & " or status_post_verificator = '1'"
                                    kalimat2 = kalimat2 & " or {entry_post_verification_order.status_post_verificator} = '1'"

                                End If

                            End If
                            If LCase("Reject").Contains(LCase(TextBox1.Text)) Then
                                If kalimat = "" Then
                                    kalimat = "status_post_verificator = '2'"
                                    kalimat2 = "{entry_post_verification_order.status_post_verificator} = '2'"
                                Else
                                    kalimat = kalimat & " or status_post_verificator = '2'"
                                    kalimat2 = kalimat2 & " or {entry_post_verification_order.status_post_verificator} = '2'"
                                End If

                            End If
                            If LCase("Cancel").Contains(LCase(TextBox1.Text)) Then
                                If kalimat = "" Then
                                    kalimat = "status_post_verificator = '3'"
                                    kalimat2 = "{entry_post_verification_order.status_post_verificator} = '3'"
                                Else
                                    kalimat = kalimat & " or status_post_verificator = '3'"
                                    kalimat2 = kalimat2 & " or {entry_post_verification_order.status_post_verificator} = '3'"
                                End If

                            End If
                            If LCase("Posting").Contains(LCase(TextBox1.Text)) Then
                                If kalimat = "" Then
                                    kalimat = "status_post_verificator = '4'"
                                    kalimat2 = "{entry_post_verification_order.status_post_verificator} = '4'"
                                Else
                                    kalimat = kalimat & " or status_post_verificator = '4'"
                                    kalimat2 = kalimat2 & " or {entry_post_verification_order.status_post_verificator} = '4'"
                                End If

                            End If

                    End Select
                End If
            ' Row 2 follows the same rules as row 1, reading TextBox2 and ComboBox2.
            Case "2"
                If Not Len(Replace(TextBox2.Text, " ", "")) = 0 Then
                    Select Case ComboBox2.Text
                        Case "Order No"
                            kalimat = "no_order like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            kalimat2 = "{entry_post_verification_order.no_order} like '*" & teks_formula(TextBox2.Text) & "*'"
                        Case "SPV Code"
                            kalimat = "spv_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            kalimat2 = "{entry_post_verification_order.spv_code} like '*" & teks_formula(TextBox2.Text) & "*'"
                        Case "SPV Name"
                            kalimat = "spv_code = any (select spv_code from operation_spv where spv_name like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                        Case "Coordinator Code"
                            kalimat = "coordinator_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            kalimat2 = "{entry_post_verification_order.coordinator_code} like '*" & teks_formula(TextBox2.Text) & "*'"
                        Case "Coordinator Name"
                            kalimat = "coordinator_code = any (select kode_coordinator from operation_coordinator where nama_coordinator like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                        Case "Verificator Code"
                            kalimat = "verificator_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            kalimat2 = "{entry_post_verification_order.verificator_code} like '*" & teks_formula(TextBox2.Text) & "*'"
                        Case "Verificator Name"
                            kalimat = "verificator_code = any (select kode_verificator from operation_verificator where nama_verificator like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                        Case "SP Status"
                            If LCase("Process").Contains(LCase(TextBox2.Text)) Then
                                kalimat = " status_post_verificator = '0'"
                                kalimat2 = "{entry_post_verification_order.status_post_verificator} = '0'"
                            End If
                            If LCase("Accept").Contains(LCase(TextBox2.Text)) Then
                                If kalimat = "" Then
                                    kalimat = "status_post_verificator = '1'"
                                    kalimat2 = "{entry_post_verification_order.status_post_verificator} = '1'"
                                Else
                                    kalimat = kalimat & " or status_post_verificator = '1'"
                                    kalimat2 = kalimat2 & " or {entry_post_verification_order.status_post_verificator} = '1'"
                                End If

                            End If
                            If LCase("Reject").Contains(LCase(TextBox2.Text)) Then
                                If kalimat = "" Then
                                    kalimat = "status_post_verificator = '2'"
                                    kalimat2 = "{entry_post_verification_order.status_post_verificator} = '2'"
                                Else
                                    kalimat = kalimat & " or status_post_verificator = '2'"
                                    kalimat2 = kalimat2 & " or {entry_post_verification_order.status_post_verificator} = '2'"
                                End If

                            End If
                            If LCase("Cancel").Contains(LCase(TextBox2.Text)) Then
                                If kalimat = "" Then
                                    kalimat = "status_post_verificator = '3'"
                                    kalimat2 = "{entry_post_verification_order.status_post_verificator} = '3'"
                                Else
                                    kalimat = kalimat & " or status_post_verificator = '3'"
                                    kalimat2 = kalimat2 & " or {entry_post_verification_order.status_post_verificator} = '3'"
                                End If

                            End If
                            If LCase("Posting").Contains(LCase(TextBox2.Text)) Then
                                If kalimat = "" Then
                                    kalimat = "status_post_verificator = '4'"
                                    kalimat2 = "{entry_post_verification_order.status_post_verificator} = '4'"
                                Else
                                    kalimat = kalimat & " or status_post_verificator = '4'"
                                    kalimat2 = kalimat2 & " or {entry_post_verification_order.status_post_verificator} = '4'"
                                End If

                            End If

                    End Select
                End If
        End Select


        ' vbNullChar separates the halves, so callers take Split(...)(0) for SQL and (1) for the
        ' formula; both indexes exist even when the halves are empty.
        Return kalimat & vbNullChar & kalimat2
    End Function
    ''' <summary>
    ''' Doubles single quotes so text inside the formula's quoted literal stays one string. The
    ''' KeyPress handlers block typing a quote, but pasted text can still hold one.
    ''' </summary>
    Private Function teks_formula(ByVal teks As String) As String
        Return Replace(teks, "'", "''")
    End Function
    ''' <summary>
    ''' Builds "yyyy-MM-dd HH:mm:ss" text by zero-padding the parts below 10. Example: month 3
    ''' becomes "03" and hour 9 becomes "09". The callers pass .Date values, so the time part is
    ''' always "00:00:00" here.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput) As Object
        Dim tahun As String = CStr(Year(dateInput))
        Dim bulan As String = CStr(Month(dateInput))
        Dim hari As String = CStr(Microsoft.VisualBasic.Day(dateInput))
        Dim jam As String = CStr(Hour(dateInput))
        Dim menit As String = CStr(Minute(dateInput))
        Dim detik As String = CStr(Second(dateInput))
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
        Dim dateOutput As Object = tahun & "-" & bulan & "-" & hari & " " & jam & ":" & menit & ":" & detik

        Return dateOutput
    End Function
    ''' <summary>
    ''' Checking or unchecking either picker copies that state to the other, so the date filter in
    ''' the searches always applies to both bounds or to neither.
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
    ''' Rebuilding the columns on resize keeps their widths proportional to the new ListView width.
    ''' </summary>
    Private Sub report_sales_order_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()

    End Sub

    ''' <summary>
    ''' Maps the status text to the Tag that the searches filter on. "All" gives "4", which the
    ''' searches treat as no status filter, and any unlisted text falls back to "0".
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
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
    ''' A typed apostrophe beeps and is replaced, so it never reaches the query text.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = Chr(39) Then
            Beep()
            e.KeyChar = ""

        End If

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = Chr(39) Then
            Beep()
            e.KeyChar = ""

        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox3 with an empty first entry, which ComboBox3_SelectedIndexChanged treats as
    ''' all branches, followed by every nama_cabang from master_cabang. Unlike execute_commandsql,
    ''' it opens conn without calling konek_database first.
    ''' </summary>
    Function cek_branc()
        conn.Open()
        Dim commandsql As String
        Dim coms As MySqlCommand
        Dim readers As MySqlDataReader
        Dim i As Integer = 0
        commandsql = "select *from master_cabang"
        coms = New MySqlCommand(commandsql, conn)
        ComboBox3.Items.Clear()
        readers = coms.ExecuteReader
        ComboBox3.Items.Add("")
        Do While readers.Read
            ComboBox3.Items.Add(readers.GetString("nama_cabang"))
        Loop
        readers.Close()
        coms.Dispose()
        conn.Close()
        Return True
    End Function

    ''' <summary>
    ''' Empty text clears the branch filter. Otherwise the chosen name is looked up with a bound
    ''' parameter. If several rows share the name, the last one read wins, and if none matches,
    ''' kode_branc keeps its previous value.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        If ComboBox3.Text = "" Then
            kode_branc = ""
        Else
            conn.Open()
            Dim commandsql As String
            Dim coms As MySqlCommand
            Dim readers As MySqlDataReader

            commandsql = "select *from master_cabang where nama_cabang = @nama_cabang"
            coms = New MySqlCommand(commandsql, conn)
            coms.Parameters.AddWithValue("@nama_cabang", ComboBox3.Text)
            readers = coms.ExecuteReader
            Do While readers.Read
                kode_branc = readers.GetString("kode_cabang")
            Loop
            readers.Close()
            coms.Dispose()
            conn.Close()
        End If
    End Sub
End Class
