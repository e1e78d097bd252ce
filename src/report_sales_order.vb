' Lists sales orders from entry_sales_order or entry_sales_order_backup in pages of 100 rows. The
' list can be filtered by two free-text criteria, an order-date range, a status and a branch, and
' the same filter can be passed to a printed report. Button1_Click and Button2_Click build a SQL
' WHERE clause; Button2_Click also builds a matching report formula. Both store the unpaged query
' in commandsql_umum and its count query in commandsql_umumqount, then call execute_commandsql
' twice: first in "select" mode to fill ListView1, then in "navigasi" mode to set the pager label
' and buttons. The first, previous, next and last handlers only move limit_awal and limit_akhir
' and rerun those two stored queries, so paging depends on a search having set them.
' execute_commandsql reconnects through konek_database each time it runs.
Imports MySql.Data.MySqlClient
Public Class report_sales_order
    ''' <summary>
    ''' commandsql_umum holds the full select with WHERE and ORDER BY but no LIMIT, and
    ''' commandsql_umumqount holds the count over the same WHERE; both are written by the two
    ''' buttons and reused by every paging handler.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    ''' <summary>
    ''' Zero-based offset of the first row on the current page, passed as the LIMIT offset.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' End of the current page, used by the navigasi branch for the label and button states. It is
    ''' kept at limit_awal + interval except on the last page, where next1 and last1 set it to the
    ''' record total.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total matching rows from the most recent count query; next1_Click and last1_Click compute
    ''' their offsets from it.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size, used as the LIMIT row count, e.g. offset 200 gives "limit 200,100".
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Shared row variable, reassigned for each record the select loop adds.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' Branch code prefix; when not empty, every search adds nomor like 'code-%'. For non-ADM users
    ''' it comes from the status label tag, and for ADM users from the ComboBox3 lookup; empty means
    ''' all branches.
    ''' </summary>
    Dim kode_branc As String

    ''' <summary>
    ''' Returns True only when the connection file exists, its content is not the marker "rusak",
    ''' and connect_database1 succeeds with the server, user, password and port read from that
    ''' content.
    ''' </summary>
    Public Function konek_database() As Boolean

        Dim username As String
        Dim password As String
        Dim port As String
        Dim server As String

        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' The content is split on "|" and fields 1 to 4 are used while field 0 is skipped,
                ' so it needs at least five fields or the index raises an exception; the file is
                ' read again for each field.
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
    ''' Rebuilds the 17 column headers in the order that execute_commandsql adds SubItems, so a
    ''' column added or moved here must be matched there. It runs on load, before each search and on
    ''' every resize, so widths follow the current list width.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ' Widths are percentages of ListView1.Width: fourteen columns at 5 and three at 10 add up
        ' to 100, e.g. a 1000 px list gives 50 px and 100 px columns.
        ListView1.Columns.Add("No Order", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Delivery Date", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Order Date", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Name", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Address", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("ASM Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("ASM Name", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("TM Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("TM Name", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("DB Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("DB Name", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("PD Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("PD Name", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Twoinone Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Twoinone Name", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Status Sales Order", pengaturan(5), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    Public Function pengaturan(ByVal persen As Integer) As Integer
        ' Int truncates the scaled width, e.g. width 937 at 5 percent gives 46.85, which becomes
        ' 46.
        Return Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Enables the print button only when field 0 of the pipe-separated Tag on the main menu's
    ''' ButtonItem58 is not "0"; a Tag starting "0|" leaves printing disabled.
    ''' </summary>
    Public Function autorisasi_user() As Boolean


        If Split(Menu_Utama.ButtonItem58.Tag, "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If

    End Function
    ''' <summary>
    ''' Resets paging to the first page, sets default filters, shows both date pickers as today in
    ''' dd/MM/yyyy, chooses how the branch is picked from the user's role, then builds the columns,
    ''' applies the print permission and logs the opening.
    ''' </summary>
    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        limit_awal = 0
        limit_akhir = interval

        ' The pager label reads "first - last dari total"; this is the empty state before any
        ' search.
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ' Tag is set alongside the text because searches read the status code from Tag, not from
        ' the text, so "Process" must start as code "0".
        ToolStripComboBox1.Text = "Process"
        ToolStripComboBox1.Tag = "0"
        ToolStripComboBox2.Text = "Existing"
        ' Each criterion starts on its first entry, so both combo boxes need at least one item.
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


        ' A status label tag of "ADM" lets the user pick any branch from ComboBox3, and kode_branc
        ' stays unset until one is chosen. Any other tag is itself the branch code, so those users
        ' always see their own branch only.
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
        logging("Open form of report sales order")

    End Sub
    ''' <summary>
    ''' Runs commandsql on a fresh connection in the mode named by jenis_query. "select" refills
    ''' ListView1, "count" stores the total and returns it as text, "navigasi" stores the total and
    ''' updates the pager, and any other value just executes the statement. Returns "done" or the
    ''' count text, or "fail" when konek_database cannot connect.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim mysqlcomand As MySqlCommand
        Dim resultquery As MySqlDataReader
        Dim customer_detail As String = ""
        Dim hasil As String = ""
        ' Closing first lets the Open below run even when an earlier call left conn open, since
        ' opening an already open MySqlConnection throws.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            mysqlcomand = New MySqlCommand(commandsql, conn)

            Select Case jenis_query
                Case "select"
                    ' Clearing here makes each page replace the previous rows instead of adding to
                    ' them, which noRow below relies on to index the new rows from 0.
                    ListView1.Items.Clear()

                    resultquery = mysqlcomand.ExecuteReader
                    Dim noRow As Integer = 0
                    While resultquery.Read
                        ' The first column takes no_order; every later SubItems.Add must follow
                        ' the header order set in DataGrid_datafield.
                        item = ListView1.Items.Add(resultquery.GetString("no_order"))

                        ' Dates are read as text, parsed by CDate under the current culture and
                        ' reshaped to dd/MM/yyyy for display.
                        item.SubItems.Add(Format(CDate(resultquery.GetString("deli_date")), "dd/MM/yyyy"))
                        item.SubItems.Add(Format(CDate(resultquery.GetString("order_date")), "dd/MM/yyyy"))
                        item.SubItems.Add(resultquery.GetString("customer_code"))
                        ' customer_detail returns a pipe-separated string; fields 1 and 2 form the
                        ' name column and fields 3 and 4 the address, e.g. "x|A|B|C|D" shows "A /
                        ' B" and "C / D".
                        customer_detail = global1.customer_detail(resultquery.GetString("customer_code"))
                        item.SubItems.Add(Split(customer_detail, "|")(1) & " / " & Split(customer_detail, "|")(2))
                        item.SubItems.Add(Split(customer_detail, "|")(3) & " / " & Split(customer_detail, "|")(4))
                        item.SubItems.Add(resultquery.GetString("asm_code"))
                        ' Each code column is followed by a name column taken from field 1 of the
                        ' matching global1 detail lookup.
                        item.SubItems.Add(Split(global1.asm_detail(resultquery.GetString("asm_code")), "|")(1))
                        item.SubItems.Add(resultquery.GetString("tm_code"))
                        item.SubItems.Add(Split(global1.tm_detail2(resultquery.GetString("tm_code")), "|")(1))
                        item.SubItems.Add(resultquery.GetString("db_code"))
                        item.SubItems.Add(Split(global1.db_detail2(resultquery.GetString("db_code")), "|")(1))
                        item.SubItems.Add(resultquery.GetString("pd_code"))
                        item.SubItems.Add(Split(global1.pd_detail2(resultquery.GetString("pd_code")), "|")(1))
                        item.SubItems.Add(resultquery.GetString("twoinone_code"))
                        item.SubItems.Add(Split(global1.twoinone_detail2(resultquery.GetString("twoinone_code")), "|")(1))
                        ' Status codes 0 to 4 become their labels; any other value adds no
                        ' subitem, so that row's status cell stays blank.
                        If resultquery.GetString("status_sales_order") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf resultquery.GetString("status_sales_order") = "1" Then
                            item.SubItems.Add("Accept")
                        ElseIf resultquery.GetString("status_sales_order") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf resultquery.GetString("status_sales_order") = "3" Then
                            item.SubItems.Add("Cancel")
                        ElseIf resultquery.GetString("status_sales_order") = "4" Then
                            item.SubItems.Add("Posting")
                        End If

                        ' Tag carries nomor, the key that ToolStripButton1_Click passes to the
                        ' detail form.
                        item.Tag = resultquery.GetString("nomor")

                        ' Because the list was cleared before the loop, index noRow is the item
                        ' just added, so this sets the same Tag again before colouring the row.
                        ListView1.Items.Item(noRow).Tag = resultquery.GetString("nomor")

                        ' Rows alternate colour by position on the page: even rows are Lavender,
                        ' odd rows White.
                        If noRow Mod 2 = 0 Then
                            ListView1.Items.Item(noRow).BackColor = Color.Lavender
                        Else
                            ListView1.Items.Item(noRow).BackColor = Color.White
                        End If


                        noRow += 1

                    End While
                    resultquery.Close()
                    mysqlcomand.Dispose()
                    hasil = "done"

                Case "count"
                    ' ExecuteScalar's result is converted to Integer implicitly, and Str gives a
                    ' leading space for non-negative numbers, e.g. 42 becomes " 42".
                    jumlah_record = mysqlcomand.ExecuteScalar
                    hasil = Str(jumlah_record)
                    mysqlcomand.Dispose()

                ' Compares the total with limit_awal, interval and limit_akhir to write the label
                ' and enable the buttons. For example, with total 250, offset 0 and end 100, the
                ' last branch applies: the label reads "1 - 100 dari 250", first and previous are
                ' disabled, and next and last are enabled.
                Case "navigasi"
                    jumlah_record = mysqlcomand.ExecuteScalar
                    ' Covers an empty result: with 0 rows at offset 0 the label reads "0 - 0 dari
                    ' 0" and every button is disabled.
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
                        ToolStripLabel1.Text = limit_awal + 1 & " - " & limit_akhir & " dari " & jumlah_record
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
                    mysqlcomand.Dispose()
                    hasil = "done"


                Case Else  'Update and delete
                    ' Statements other than selects and counts go through ExecuteReader, and the
                    ' reader is closed immediately.
                    resultquery = mysqlcomand.ExecuteReader
                    resultquery.Close()
                    mysqlcomand.Dispose()
                    hasil = "done"
            End Select

            ' Both shared connections are closed after every mode, so the next call always
            ' reconnects.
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
    ''' Starts a new search: it resets to the first page, joins criteria 1 and 2, the date range,
    ''' the status and the branch into one WHERE clause, then fills the first page and the pager
    ''' from the table chosen in ToolStripComboBox2. The unpaged query is shown in TextBox3.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim commandsql, commandsql_cari As String
        commandsql_cari = ""
        conn.Close()

        ' Any new search starts again at offset 0, whatever page was shown before.
        limit_awal = 0
        limit_akhir = interval

        ' cek_combobox returns sql and formula joined by vbNullChar, and only field 0, the SQL
        ' condition, is used for the list. When criterion 1 is empty, criterion 2 stands alone.
        commandsql_cari = commandsql_cari & (Split(cek_combobox("1"), vbNullChar)(0))

        If commandsql_cari = "" Then

            commandsql_cari = commandsql_cari & (Split(cek_combobox("2"), vbNullChar)(0))
        Else
            ' cek_combobox is called again here and reads the form controls afresh; criterion 2 is
            ' added with " and " only when it produced a condition.
            If Split(cek_combobox("2"), vbNullChar)(0) <> "" Then
                commandsql_cari = commandsql_cari & " and " & (Split(cek_combobox("2"), vbNullChar)(0))
            End If
        End If


        ' The date filter applies only when both pickers are checked; the ValueChanged handlers
        ' below keep their check boxes in step.
        If (DateTimePicker1.Checked And DateTimePicker2.Checked) = True Then
            ' The range is rejected only when the first date is on a later calendar day than the
            ' second; the same day with a later time passes, because the short date strings then
            ' match.
            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                    Else
                        MsgBox("Please Check Order Date Period (The first date is greater than the second date)")
                        Exit Sub
                    End If
                End If
            End If

            If commandsql_cari = "" Then
                ' Both bounds use .Date, so toSQLDate formats each as midnight in the form
                ' "yyyy-MM-dd 00:00:00".
                commandsql_cari = commandsql_cari & " order_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and order_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            Else
                commandsql_cari = commandsql_cari & " and order_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and order_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            End If
        End If


        ' Tag is a string, but this compares it numerically; "All" sets Tag to "4", which skips
        ' the status condition.
        If ToolStripComboBox1.Tag <> 4 Then
            If commandsql_cari = "" Then
                commandsql_cari = commandsql_cari & " status_sales_order = '" & ToolStripComboBox1.Tag & "'"
            Else
                commandsql_cari = commandsql_cari & " and status_sales_order = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If


        ' Keeps orders whose nomor starts with the branch code and a dash, e.g. code "B01" gives
        ' nomor like 'B01-%'.
        If kode_branc <> "" Then
            If commandsql_cari = "" Then
                commandsql_cari = commandsql_cari & " nomor like '" & kode_branc & "-%'"
            Else
                commandsql_cari = commandsql_cari & " and nomor like '" & kode_branc & "-%'"
            End If
        End If
        DataGrid_datafield()
        ' " where " is added only when at least one condition was built, so an empty filter lists
        ' every row.
        If commandsql_cari <> "" Then
            commandsql_cari = " where " & commandsql_cari
        End If

        ' "Existing" reads entry_sales_order and any other text reads entry_sales_order_backup,
        ' with the same WHERE clause for both.
        If ToolStripComboBox2.Text = "Existing" Then

            commandsql_umum = "select * from entry_sales_order " & commandsql_cari & " order by order_date asc "
            TextBox3.Text = commandsql_umum
            ' MySQL's LIMIT takes the offset first and the row count second, so the first page is
            ' "limit 0,100".
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql, "select", "") = "done" Then

            End If
            ' The count query runs after the page select so that jumlah_record, which next1 and
            ' last1 use, matches this filter.
            commandsql_umumqount = "select count(*) from entry_sales_order " & commandsql_cari & " order by order_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else

            commandsql_umum = "select * from entry_sales_order_backup " & commandsql_cari & " order by order_date asc "
            TextBox3.Text = commandsql_umum
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql, "select", "") = "done" Then

            End If
            commandsql_umumqount = "select count(*) from entry_sales_order_backup " & commandsql_cari & " order by order_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")

        End If
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        If ListView1.Items.Count <> 0 Then
            If ListView1.SelectedItems.Count <> 0 Then
            End If
        End If

    End Sub

    ''' <summary>
    ''' Repeats Button1's search and also builds a report formula in step with the SQL. It refreshes
    ''' the list and pager, asks through pilihan_cetak whether to print with or without detail, and
    ''' passes the report path, formula and print code to form_cetak through its Tag.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim commandsql_sementara, temp_cetak As String
        Dim commandsql_cari, commandsql_cari_cetak As String
        conn.Close()
        commandsql_cari = ""
        commandsql_cari_cetak = ""

        Dim kode_pilih_print As String
        kode_pilih_print = "1"
        limit_awal = 0
        limit_akhir = interval


        ' user_branc is the branch name printed with the report. ADM users get the ComboBox3 text,
        ' and other users get the text after " : " in the status label, e.g. "Branch : North"
        ' gives "North"; that label must contain the separator or the index fails.
        Dim user_branc As String = ""

        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            user_branc = ComboBox3.Text
        Else
            user_branc = Split(Menu_Utama.ToolStripStatusLabel5.Text, " : ")(1)
        End If
        commandsql_cari = commandsql_cari & (Split(cek_combobox("1"), vbNullChar)(0))
        ' Field 1 is the report formula; the name and product searches return it empty, so for
        ' those searches the formula carries no matching condition.
        commandsql_cari_cetak = commandsql_cari_cetak & (Split(cek_combobox("1"), vbNullChar)(1))

        If commandsql_cari = "" Then

            commandsql_cari = commandsql_cari & (Split(cek_combobox("2"), vbNullChar)(0))
            commandsql_cari_cetak = commandsql_cari_cetak & (Split(cek_combobox("2"), vbNullChar)(1))
        Else
            If Split(cek_combobox("2"), vbNullChar)(0) <> "" Then
                commandsql_cari = commandsql_cari & " and " & (Split(cek_combobox("2"), vbNullChar)(0))
                ' The formula join adds " and " only when both sides are non-empty, e.g. an empty
                ' first formula and "{entry_sales_order.asm_code} like '*A*'" keeps just the
                ' second.
                commandsql_cari_cetak = commandsql_cari_cetak & If(commandsql_cari_cetak = "" Or (Split(cek_combobox("2"), vbNullChar)(1)) = "", "", " and ") & (Split(cek_combobox("2"), vbNullChar)(1))
            End If
        End If

        If (DateTimePicker1.Checked And DateTimePicker2.Checked) = True Then
            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                    Else
                        MsgBox("Please Check Order Date Period (The first date is greater than the second date)")
                        Exit Sub
                    End If
                End If
            End If

            If commandsql_cari = "" Then
                commandsql_cari = commandsql_cari & " order_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and order_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                ' The formula compares the field with CDate of the same "yyyy-MM-dd 00:00:00" text
                ' used in the SQL bounds.
                commandsql_cari_cetak = commandsql_cari_cetak & " {entry_sales_order.order_date} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {entry_sales_order.order_date} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"
            Else
                commandsql_cari = commandsql_cari & " and order_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and order_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                ' When the formula is still empty, a leading space goes in instead of " and ", so
                ' the formula never starts with a bare conjunction.
                commandsql_cari_cetak = commandsql_cari_cetak & If(commandsql_cari_cetak = "", " ", " and ") & "{entry_sales_order.order_date} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {entry_sales_order.order_date} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"
            End If
        End If

        If ToolStripComboBox1.Tag <> 4 Then
            If commandsql_cari = "" Then
                commandsql_cari = commandsql_cari & " status_sales_order = '" & ToolStripComboBox1.Tag & "'"
                ' Adds the same status code to the formula, in field syntax, as is added to the
                ' SQL.
                commandsql_cari_cetak = commandsql_cari_cetak & " {entry_sales_order.status_sales_order} = '" & ToolStripComboBox1.Tag & "'"
            Else
                commandsql_cari = commandsql_cari & " and status_sales_order = '" & ToolStripComboBox1.Tag & "'"
                commandsql_cari_cetak = commandsql_cari_cetak & If(commandsql_cari_cetak = "", " ", " and ") & "{entry_sales_order.status_sales_order} = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If


        If kode_branc <> "" Then
            If commandsql_cari = "" Then
                commandsql_cari = commandsql_cari & " nomor like '" & kode_branc & "-%'"
                ' The formula side matches the branch code and a dash followed by anything, using
                ' Crystal's * wildcard.
                commandsql_cari_cetak = commandsql_cari_cetak & " {entry_sales_order.nomor} like '" & kode_branc & "-*'"
            Else
                commandsql_cari = commandsql_cari & " and nomor like '" & kode_branc & "-%'"
                commandsql_cari_cetak = commandsql_cari_cetak & If(commandsql_cari_cetak = "", " ", " and ") & "{entry_sales_order.nomor} like '" & kode_branc & "-*'"
            End If
        End If
        DataGrid_datafield()
        If commandsql_cari <> "" Then
            commandsql_cari = " where " & commandsql_cari
        End If

        If ToolStripComboBox2.Text = "Existing" Then

            commandsql_umum = "select * from entry_sales_order " & commandsql_cari & " order by order_date asc "

            commandsql_sementara = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql_sementara, "select", "") = "done" Then

            End If
            commandsql_umumqount = "select count(*) from entry_sales_order " & commandsql_cari & " order by order_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")

            ' kode_pilih_print is fixed at "4" before the Tag is built; the "1" set at the start
            ' is overwritten in both table branches.
            temp_cetak = commandsql_cari_cetak
            kode_pilih_print = "4"
            ' pilihan_cetak returns "1" for the first option (no detail) and "2" for the second
            ' (detail); an empty value prints nothing.
            Dim datacetak As New pilihan_cetak
            datacetak.RadioButton1.Text = "Not Show Detail"
            datacetak.RadioButton2.Text = "Show Detail"
            datacetak.ShowDialog()
            If datacetak.value <> "" Then
                If datacetak.value = "1" Then
                    ' The Tag is title, report file under App_Path, formula, print code, and the
                    ' StatusStrip tag followed by the branch name, all joined by "|".
                    form_cetak.Tag = "Print Of Sales Order|" & App_Path() & "entry_sales_order_cetak_2.rpt" & "|" & temp_cetak & "|" & kode_pilih_print & "|" & Menu_Utama.StatusStrip.Tag & " " & user_branc
                ElseIf datacetak.value = "2" Then
                    ' Only the detail choice copies the formula into TextBox3.
                    TextBox3.Text = temp_cetak
                    form_cetak.Tag = "Print Of Sales Order|" & App_Path() & "entry_sales_order_cetak_2_detail.rpt" & "|" & temp_cetak & "|" & kode_pilih_print & "|" & Menu_Utama.StatusStrip.Tag & " " & user_branc
                End If
                form_cetak.ShowDialog()
            End If
        Else

            ' In the backup branch only the list query reads the backup table; the report files
            ' and formula are the same as for Existing.
            commandsql_umum = "select * from entry_sales_order_backup " & commandsql_cari & " order by order_date asc "


            commandsql_sementara = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql_sementara, "select", "") = "done" Then

            End If
            commandsql_umumqount = "select count(*) from entry_sales_order_backup " & commandsql_cari & " order by order_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")

            temp_cetak = commandsql_cari_cetak
            kode_pilih_print = "4"
            Dim datacetak As New pilihan_cetak
            datacetak.RadioButton1.Text = "Not Show Detail"
            datacetak.RadioButton2.Text = "Show Detail"
            datacetak.ShowDialog()
            If datacetak.value <> "" Then
                If datacetak.value = "1" Then
                    form_cetak.Tag = "Print Of Sales Order|" & App_Path() & "entry_sales_order_cetak_2.rpt" & "|" & temp_cetak & "|" & kode_pilih_print & "|" & Menu_Utama.StatusStrip.Tag & " " & user_branc
                ElseIf datacetak.value = "2" Then
                    TextBox3.Text = temp_cetak
                    form_cetak.Tag = "Print Of Sales Order|" & App_Path() & "entry_sales_order_cetak_2_detail.rpt" & "|" & temp_cetak & "|" & kode_pilih_print & "|" & Menu_Utama.StatusStrip.Tag & " " & user_branc
                End If
                form_cetak.ShowDialog()
            End If
        End If

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Moves back one page and stops at the start, e.g. offset 200 becomes 100 with end 200, and
    ''' offset 50 becomes 0 with end 100. It then reruns the stored select and count.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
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

    ''' <summary>
    ''' Moves forward one page. If a full page fits, the end moves up by 100 and the offset follows
    ''' it; otherwise the end becomes the total and the offset moves up by 100. For example, with
    ''' total 250 and end 200: 300 exceeds 250, so end becomes 250 and offset 200, showing rows 201
    ''' to 250.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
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

    ''' <summary>
    ''' Returns to offset 0; here limit_akhir equals interval, so the query ends in "limit 0,100".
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
    ''' Jumps to the last page at total minus its remainder, e.g. 250 gives 200. An exact multiple
    ''' such as 300 gives 300 with no rows, so it steps back to 200. A total of 100 or less gives
    ''' offset 0.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        If jumlah_record - interval > 0 Then
            limit_awal = jumlah_record - (jumlah_record Mod interval)
            If limit_awal = jumlah_record Then
                limit_awal = jumlah_record - interval
            End If
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        Dim commandsql As String
        ' The row count here is limit_akhir, which equals the total, but rows only exist up to the
        ' total, so "limit 200,250" with 250 rows still returns rows 201 to 250.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")

        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Function aman_sql(ByVal teks As String) As String
        ' Doubles backslashes, then single quotes, for use inside a quoted MySQL literal, e.g.
        ' O'Neil\x becomes O''Neil\\x.
        Return Replace(Replace(teks, "\", "\\"), "'", "''")
    End Function

    Private Function aman_formula(ByVal teks As String) As String
        ' Doubles only single quotes, for use inside a quoted report formula string.
        Return Replace(teks, "'", "''")
    End Function

    ''' <summary>
    ''' This returns the sql condition and the report formula for criterion 1 or 2, joined by
    ''' vbNullChar. Both parts are empty when the text box is blank or holds only spaces. The name
    ''' and product searches set only the SQL part, because they filter through subqueries on other
    ''' tables.
    ''' </summary>
    Public Function cek_combobox(ByVal no_combo As String) As String
        Dim custom_where_cari, custom_where_cetak, cari_combobox_here As String

        custom_where_cari = ""
        custom_where_cetak = ""
        Select Case no_combo
            Case "1"
                ' Removing spaces before the length check treats text made only of spaces as
                ' blank, so no condition is built for it.
                If Len(Replace(TextBox1.Text, " ", "")) <> 0 Then
                    cari_combobox_here = ComboBox1.Text
                    If cari_combobox_here = "Order No" Then
                        ' Code searches match anywhere in the field: the text "12" gives no_order
                        ' like '%12%' in SQL and like '*12*' in the formula.
                        custom_where_cari = "no_order like '%" & aman_sql(TextBox1.Text) & "%'"
                        custom_where_cetak = "{entry_sales_order.no_order} like '*" & aman_formula(TextBox1.Text) & "*'"
                    ElseIf cari_combobox_here = "ASM Code" Then
                        custom_where_cari = "asm_code like '%" & aman_sql(TextBox1.Text) & "%'"
                        custom_where_cetak = "{entry_sales_order.asm_code} like '*" & aman_formula(TextBox1.Text) & "*'"
                    ElseIf cari_combobox_here = "ASM Name" Then
                        ' Name searches turn the name into a set of codes through a subquery on
                        ' the master table and keep orders whose code is in that set.
                        custom_where_cari = "asm_code = any (select asm_code from sales_asm where asm_name like '%" & aman_sql(TextBox1.Text) & "%')"
                    ElseIf cari_combobox_here = "TM Code" Then
                        custom_where_cari = "tm_code like '%" & aman_sql(TextBox1.Text) & "%'"
                        custom_where_cetak = "{entry_sales_order.tm_code} like '*" & aman_formula(TextBox1.Text) & "*'"
                    ElseIf cari_combobox_here = "TM Name" Then
                        custom_where_cari = "tm_code = any (select kode_tm from sales_tm where nama_tm like '%" & aman_sql(TextBox1.Text) & "%')"
                    ElseIf cari_combobox_here = "DB Code" Then
                        custom_where_cari = "db_code like '%" & aman_sql(TextBox1.Text) & "%'"
                        custom_where_cetak = "{entry_sales_order.db_code} like '*" & aman_formula(TextBox1.Text) & "*'"
                    ElseIf cari_combobox_here = "DB Name" Then
                        custom_where_cari = "db_code = any (select kode_db from sales_db where nama_db like '%" & aman_sql(TextBox1.Text) & "%')"
                    ElseIf cari_combobox_here = "TwoinOne Code" Then
                        custom_where_cari = "twoinone_code like '%" & aman_sql(TextBox1.Text) & "%'"
                        custom_where_cetak = "{entry_sales_order.twoinone_code} like '*" & aman_formula(TextBox1.Text) & "*'"
                    ElseIf cari_combobox_here = "TwoinOne Name" Then
                        custom_where_cari = "twoinone_code = any (select kode_twoinone from sales_twoinone where nama_twoinone like '%" & aman_sql(TextBox1.Text) & "%')"
                    ElseIf cari_combobox_here = "PD Code" Then
                        custom_where_cari = "pd_code like '%" & aman_sql(TextBox1.Text) & "%'"
                        custom_where_cetak = "{entry_sales_order.pd_code} like '*" & aman_formula(TextBox1.Text) & "*'"
                    ElseIf cari_combobox_here = "PD Name" Then
                        custom_where_cari = "pd_code = any (select kode_pd from sales_pd where nama_pd like '%" & aman_sql(TextBox1.Text) & "%')"
                    ElseIf cari_combobox_here = "SP Status" Then

                        ' Each status label that contains the typed text, ignoring case, adds an
                        ' OR condition, e.g. "ce" matches Process, Accept and Cancel, giving codes
                        ' 0, 1 and 3. Text that matches no label leaves both parts empty, so no
                        ' status condition is added.
                        If LCase("Process").Contains(LCase(TextBox1.Text)) Then
                            custom_where_cari = " status_sales_order = '0'"
                            custom_where_cetak = "{entry_sales_order.status_sales_order} = '0'"
                        End If
                        If LCase("Accept").Contains(LCase(TextBox1.Text)) Then
                            If custom_where_cari = "" Then
                                custom_where_cari = "status_sales_order = '1'"
                                custom_where_cetak = "{entry_sales_order.status_sales_order} = '1'"
                            Else
                                custom_where_cari = custom_where_cari & " or status_sales_order = '1'"
                                custom_where_cetak = custom_where_cetak & " or {entry_sales_order.status_sales_order} = '1'"
                            End If
                        End If

                        If LCase("Reject").Contains(LCase(TextBox1.Text)) Then
                            If custom_where_cari = "" Then
                                custom_where_cari = "status_sales_order = '2'"
                                custom_where_cetak = "{entry_sales_order.status_sales_order} = '2'"
                            Else
                                custom_where_cari = custom_where_cari & " or status_sales_order = '2'"
                                custom_where_cetak = custom_where_cetak & " or {entry_sales_order.status_sales_order} = '2'"
                            End If
                        End If
                        If LCase("Cancel").Contains(LCase(TextBox1.Text)) Then
                            If custom_where_cari = "" Then
                                custom_where_cari = "status_sales_order = '3'"
                                custom_where_cetak = "{entry_sales_order.status_sales_order} = '3'"
                            Else
                                custom_where_cari = custom_where_cari & " or status_sales_order = '3'"
                                custom_where_cetak = custom_where_cetak & " or {entry_sales_order.status_sales_order} = '3'"
                            End If
                        End If
                        If LCase("Posting").Contains(LCase(TextBox1.Text)) Then
                            If custom_where_cari = "" Then
                                custom_where_cari = "status_sales_order = '4'"
                                custom_where_cetak = "{entry_sales_order.status_sales_order} = '4'"
                            Else
                                custom_where_cari = custom_where_cari & " or status_sales_order = '4'"
                                custom_where_cetak = custom_where_cetak & " or {entry_sales_order.status_sales_order} = '4'"
                            End If
                        End If
                        ' Brackets keep the ORs together when the caller joins this condition with
                        ' others using " and ".
                        If custom_where_cari <> "" Then
                            custom_where_cari = "(" & custom_where_cari & ")"
                            custom_where_cetak = "(" & custom_where_cetak & ")"
                        End If
                    ElseIf cari_combobox_here = "Customer Code" Then
                        ' The SQL side adds no wildcards, so it matches the whole code unless the
                        ' text itself contains % or _, while the formula side wraps the text in *.
                        custom_where_cari = "customer_code like '" & aman_sql(TextBox1.Text) & "'"
                        custom_where_cetak = "{entry_sales_order.customer_code} like '*" & aman_formula(TextBox1.Text) & "*'"
                    ElseIf cari_combobox_here = "Costomer Name" Then
                        ' The item text "Costomer Name" must match the ComboBox1 entry exactly for
                        ' this branch to run; it matches on either of the two customer name
                        ' columns.
                        custom_where_cari = "customer_code = any (select customer_code from customer where customer_name_mr like '%" & aman_sql(TextBox1.Text) & "%' or customer_name_mrs like '%" & aman_sql(TextBox1.Text) & "%' )"

                    ElseIf cari_combobox_here = "Product Code" Then
                        ' Product searches keep orders whose nomor appears on a matching row of
                        ' entry_sales_item.
                        custom_where_cari = "nomor = any (select nomor from entry_sales_item where product_code like '%" & aman_sql(TextBox1.Text) & "%' )"
                    ElseIf cari_combobox_here = "Product Name" Then
                        custom_where_cari = "nomor = any (select nomor from entry_sales_item where product_name like '%" & aman_sql(TextBox1.Text) & "%' )"
                    End If
                End If
            ' Criterion 2 repeats criterion 1 branch for branch, reading TextBox2 and ComboBox2
            ' instead.
            Case "2"
                If Len(Replace(TextBox2.Text, " ", "")) <> 0 Then
                    cari_combobox_here = ComboBox2.Text
                    If cari_combobox_here = "Order No" Then
                        custom_where_cari = "no_order like '%" & aman_sql(TextBox2.Text) & "%'"
                        custom_where_cetak = "{entry_sales_order.no_order} like '*" & aman_formula(TextBox2.Text) & "*'"
                    ElseIf cari_combobox_here = "ASM Code" Then
                        custom_where_cari = "asm_code like '%" & aman_sql(TextBox2.Text) & "%'"
                        custom_where_cetak = "{entry_sales_order.asm_code} like '*" & aman_formula(TextBox2.Text) & "*'"
                    ElseIf cari_combobox_here = "ASM Name" Then
                        custom_where_cari = "asm_code = any (select asm_code from sales_asm where asm_name like '%" & aman_sql(TextBox2.Text) & "%')"
                    ElseIf cari_combobox_here = "TM Code" Then
                        custom_where_cari = "tm_code like '%" & aman_sql(TextBox2.Text) & "%'"
                        custom_where_cetak = "{entry_sales_order.tm_code} like '*" & aman_formula(TextBox2.Text) & "*'"
                    ElseIf cari_combobox_here = "TM Name" Then
                        custom_where_cari = "tm_code = any (select kode_tm from sales_tm where nama_tm like '%" & aman_sql(TextBox2.Text) & "%')"
                    ElseIf cari_combobox_here = "DB Code" Then
                        custom_where_cari = "db_code like '%" & aman_sql(TextBox2.Text) & "%'"
                        custom_where_cetak = "{entry_sales_order.db_code} like '*" & aman_formula(TextBox2.Text) & "*'"
                    ElseIf cari_combobox_here = "DB Name" Then
                        custom_where_cari = "db_code = any (select kode_db from sales_db where nama_db like '%" & aman_sql(TextBox2.Text) & "%')"
                    ElseIf cari_combobox_here = "TwoinOne Code" Then
                        custom_where_cari = "twoinone_code like '%" & aman_sql(TextBox2.Text) & "%'"
                        custom_where_cetak = "{entry_sales_order.twoinone_code} like '*" & aman_formula(TextBox2.Text) & "*'"
                    ElseIf cari_combobox_here = "TwoinOne Name" Then
                        custom_where_cari = "twoinone_code = any (select kode_twoinone from sales_twoinone where nama_twoinone like '%" & aman_sql(TextBox2.Text) & "%')"
                    ElseIf cari_combobox_here = "PD Code" Then
                        custom_where_cari = "pd_code like '%" & aman_sql(TextBox2.Text) & "%'"
                        custom_where_cetak = "{entry_sales_order.pd_code} like '*" & aman_formula(TextBox2.Text) & "*'"
                    ElseIf cari_combobox_here = "PD Name" Then
                        custom_where_cari = "pd_code = any (select kode_pd from sales_pd where nama_pd like '%" & aman_sql(TextBox2.Text) & "%')"
                    ElseIf cari_combobox_here = "SP Status" Then

                        If LCase("Process").Contains(LCase(TextBox2.Text)) Then
                            custom_where_cari = " status_sales_order = '0'"
                            custom_where_cetak = "{entry_sales_order.status_sales_order} = '0'"
                        End If
                        If LCase("Accept").Contains(LCase(TextBox2.Text)) Then
                            If custom_where_cari = "" Then
                                custom_where_cari = "status_sales_order = '1'"
                                custom_where_cetak = "{entry_sales_order.status_sales_order} = '1'"
                            Else
                                custom_where_cari = custom_where_cari & " or status_sales_order = '1'"
                                custom_where_cetak = custom_where_cetak & " or {entry_sales_order.status_sales_order} = '1'"
                            End If
                        End If
                        If LCase("Reject").Contains(LCase(TextBox2.Text)) Then
                            If custom_where_cari = "" Then
                                custom_where_cari = "status_sales_order = '2'"
                                custom_where_cetak = "{entry_sales_order.status_sales_order} = '2'"
                            Else
                                custom_where_cari = custom_where_cari & " or status_sales_order = '2'"
                                custom_where_cetak = custom_where_cetak & " or {entry_sales_order.status_sales_order} = '2'"
                            End If
                        End If
                        If LCase("Cancel").Contains(LCase(TextBox2.Text)) Then
                            If custom_where_cari = "" Then
                                custom_where_cari = "status_sales_order = '3'"
                                custom_where_cetak = "{entry_sales_order.status_sales_order} = '3'"
                            Else
                                custom_where_cari = custom_where_cari & " or status_sales_order = '3'"
                                custom_where_cetak = custom_where_cetak & " or {entry_sales_order.status_sales_order} = '3'"
                            End If
                        End If
                        If LCase("Posting").Contains(LCase(TextBox2.Text)) Then
                            If custom_where_cari = "" Then
                                custom_where_cari = "status_sales_order = '4'"
                                custom_where_cetak = "{entry_sales_order.status_sales_order} = '4'"
                            Else
                                custom_where_cari = custom_where_cari & " or status_sales_order = '4'"
                                custom_where_cetak = custom_where_cetak & " or {entry_sales_order.status_sales_order} = '4'"
                            End If
                        End If
                        If custom_where_cari <> "" Then
                            custom_where_cari = "(" & custom_where_cari & ")"
                            custom_where_cetak = "(" & custom_where_cetak & ")"
                        End If
                    ElseIf cari_combobox_here = "Customer Code" Then
                        custom_where_cari = "customer_code like '" & aman_sql(TextBox2.Text) & "'"
                        custom_where_cetak = "{entry_sales_order.customer_code} like '*" & aman_formula(TextBox2.Text) & "*'"
                    ElseIf cari_combobox_here = "Costomer Name" Then
                        custom_where_cari = "customer_code = any (select customer_code from customer where customer_name_mr like '%" & aman_sql(TextBox2.Text) & "%' or customer_name_mrs like '%" & aman_sql(TextBox2.Text) & "%' )"

                    ElseIf cari_combobox_here = "Product Code" Then
                        custom_where_cari = "nomor = any (select nomor from entry_sales_item where product_code like '%" & aman_sql(TextBox2.Text) & "%' )"
                    ElseIf cari_combobox_here = "Product Name" Then
                        custom_where_cari = "nomor = any (select nomor from entry_sales_item where product_name like '%" & aman_sql(TextBox2.Text) & "%' )"
                    End If
                End If
        End Select

        ' Callers split on vbNullChar and take index 0 for SQL or 1 for the formula; an unknown
        ' no_combo or blank text returns only the separator, so both parts are empty.
        Return custom_where_cari & vbNullChar & custom_where_cetak
    End Function

    ''' <summary>
    ''' Formats a date as "yyyy-MM-dd HH:mm:ss" text for SQL and formula literals, zero-padding
    ''' month, day, hour, minute and second to two digits, e.g. day 5, hour 9, minute 3 give "-05
    ''' 09:03:00".
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput) As Object
        Dim datetime As Object = ""
        Dim thisDay As String = ""
        Dim thisMonth As String = ""
        Dim thisYear As String = ""
        Dim thisHour As String = ""
        Dim thisMinute As String = ""
        Dim thisSecond As String = ""

        thisYear = Year(dateInput)
        thisMonth = Month(dateInput)
        thisDay = Microsoft.VisualBasic.Day(dateInput)
        thisHour = Hour(dateInput)
        thisMinute = Minute(dateInput)
        thisSecond = Second(dateInput)

        If Len(thisHour) = 1 Then
            thisHour = "0" & thisHour
        ElseIf Len(thisHour) = 0 Then
            thisHour = "00"
        End If
        If Len(thisMinute) = 1 Then
            thisMinute = "0" & thisMinute
        ElseIf Len(thisMinute) = 0 Then
            thisMinute = "00"
        End If

        If Len(thisSecond) = 1 Then
            thisSecond = "0" & thisSecond
        ElseIf Len(thisSecond) = 0 Then
            thisSecond = "00"
        End If

        If Len(thisDay) = 1 Then
            thisDay = "0" & thisDay
        ElseIf Len(thisDay) = 0 Then
            thisDay = "00"
        End If

        If Len(thisMonth) = 1 Then
            thisMonth = "0" & thisMonth
        ElseIf Len(thisMonth) = 0 Then
            thisMonth = "00"
        End If

        ' The year is used as Year returns it, with no padding.
        datetime = thisYear & "-" & thisMonth & "-" & thisDay & " " & thisHour & ":" & thisMinute & ":" & thisSecond
        toSQLDate = CStr(datetime)
        Return toSQLDate
    End Function

    ''' <summary>
    ''' Sets the second picker's check box to match the first, so the date filter is always on for
    ''' both pickers or off for both.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        If DateTimePicker1.Checked = False Then
            DateTimePicker2.Checked = False
        Else
            DateTimePicker2.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the handler above, so the first picker's check box follows the second.
    ''' </summary>
    Private Sub DateTimePicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        If DateTimePicker2.Checked = False Then
            DateTimePicker1.Checked = False
        Else
            DateTimePicker1.Checked = True
        End If
    End Sub

    Private Sub report_sales_order_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' Rebuilding the headers on resize keeps each column at its percentage of the new width.
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Converts the chosen status text into the code that searches read from Tag; "All" gives "4",
    ''' which removes the status filter, and any other text falls back to "0".
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        Dim status As String
        status = ToolStripComboBox1.Text
        Select Case status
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

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If ListView1.Items.Count <> 0 Then
            If ListView1.SelectedItems.Count <> 0 Then
                ' Opens the first selected order in the detail form. The Tag is "edit|nomor|table
                ' choice", so the form receives both the key and whether it comes from the
                ' existing or the backup table.
                entry_sales_order_detail.Tag = "edit" & "|" & ListView1.SelectedItems.Item(0).Tag & "|" & ToolStripComboBox2.Text
                conn.Close()
                entry_sales_order_detail.ShowDialog()
            End If
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Typing a single quote in TextBox2 beeps and the key is replaced with Chr(0); quotes that
        ' are pasted in are still escaped by aman_sql and aman_formula.
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' Sets kode_branc from the ADM user's branch choice. Choosing the blank entry clears it, so
    ''' all branches are shown.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim mysqlcomand As MySqlCommand
        Dim resultquery As MySqlDataReader
        Dim commandsql As String
        If ComboBox3.Text = "" Then
            kode_branc = ""
            Exit Sub
        End If
        ' Uses the shared conn directly, without konek_database, and passes the branch name as a
        ' parameter.
        conn.Open()
        commandsql = "select *from master_cabang where nama_cabang = @nama_cabang"
        mysqlcomand = New MySqlCommand(commandsql, conn)
        mysqlcomand.Parameters.AddWithValue("@nama_cabang", ComboBox3.Text)
        resultquery = mysqlcomand.ExecuteReader
        ' When several rows share the name, the last one read wins; when none match, kode_branc
        ' keeps its previous value.
        While resultquery.Read
            kode_branc = resultquery.GetString("kode_cabang")
        End While
        resultquery.Close()
        mysqlcomand.Dispose()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Fills ComboBox3 with a blank entry followed by each name from master_cabang, for ADM users
    ''' only, and returns True.
    ''' </summary>
    Public Function cek_branc()

        Dim mysqlcomand As MySqlCommand
        Dim resultquery As MySqlDataReader
        Dim commandsql As String

        conn.Open()
        Dim dataCount As Integer = 0
        commandsql = "select *from master_cabang"
        mysqlcomand = New MySqlCommand(commandsql, conn)
        ComboBox3.Items.Clear()
        resultquery = mysqlcomand.ExecuteReader
        ' The blank first item is the one that ComboBox3_SelectedIndexChanged maps to an empty
        ' kode_branc.
        ComboBox3.Items.Add("")
        While resultquery.Read
            ComboBox3.Items.Add(resultquery.GetString("nama_cabang"))
        End While
        resultquery.Close()
        mysqlcomand.Dispose()
        conn.Close()

        Return True
    End Function

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub
End Class
