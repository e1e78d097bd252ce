' Searches billing detail rows where installment is 1 and kredit differs from debet, optionally
' narrowed to a due-date range and a branch code prefix, and shows them 100 per page in a
' ListView. Button1 and Button2 build the MySQL WHERE clause and store the base select and count
' queries in form fields. They then call execute_commandsql twice: first in "select" mode to fill
' the page, then in "navigasi" mode to count the rows and set the paging label and buttons. The
' first, previous, next and last handlers move limit_awal and limit_akhir and repeat the same two
' calls on the stored queries, so a search must run before paging works. Button2 also packs an
' equivalent report selection formula into form_cetak.Tag before opening it.
Imports MySql.Data.MySqlClient


Public Class tool_cek_dp
    ''' <summary>
    ''' Base select with its WHERE and ORDER BY but no LIMIT, stored by Button1 or Button2 so the
    ''' paging handlers can append a new LIMIT to it.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Count query over the same filter, rerun in "navigasi" mode after every page change to
    ''' refresh jumlah_record and the paging controls.
    ''' </summary>
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' Zero-based offset of the current page, used as the first LIMIT argument; the label shows it
    ''' plus one.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' End of the current page, one past its last row; for the final page it is set to the total
    ''' row count.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Row total from the latest count query; next1 and last1 read it, so it only holds a current
    ''' value once a search has run.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size used in every LIMIT and in all the offset arithmetic.
    ''' </summary>
    Dim interval As Integer = 100
    Dim item As ListViewItem
    ''' <summary>
    ''' Branch code matched as the part of nomor_sales_order before the first "-"; an empty value
    ''' turns the branch filter off.
    ''' </summary>
    Dim kode_branc As String

    ''' <summary>
    ''' Returns False when the connection file is missing or baca_file_koneksi reports "rusak".
    ''' Otherwise it passes pipe-separated fields 1 to 4 of that file to connect_database1 as
    ''' server, username, password and port, and returns that call's result. execute_commandsql
    ''' calls it before each query.
    ''' </summary>
    Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                konek_database = False
            Else
                ' The file is read again for each field, and field 0 is not used here.
                Dim server As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                Dim username As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                Dim password As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                Dim port As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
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
    ''' Rebuilds the nine columns to fit the current ListView width. The percentages passed to
    ''' pengaturan add up to 100, so the columns together fill the control. It runs on load, on
    ''' every resize and before each search.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True

        ListView1.Columns.Add("No Order", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Invoice Number", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Kuitansi Number", pengaturan(20), HorizontalAlignment.Left)
        ListView1.Columns.Add("Due Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Installment", pengaturan(5), HorizontalAlignment.Center)
        ListView1.Columns.Add("Debet", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add("Kredit", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add("Balance", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add("CN", pengaturan(10), HorizontalAlignment.Right)

        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function

    ''' <summary>
    ''' Turns a percentage into a pixel width, truncated by Int; for example, a width of 800 at 15
    ''' percent gives 120.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        pengaturan = Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Enables the print button unless the first pipe-separated field of ButtonItem75.Tag on the
    ''' main menu is "0".
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem75.Tag, "|")(0) = "0" Then
            Button2.Enabled = False

        Else
            Button2.Enabled = True
        End If
    End Function

    ''' <summary>
    ''' Starts on the first page with the "Existing" table selected and both date pickers set to now
    ''' and shown as dd/MM/yyyy.
    ''' </summary>
    Private Sub laporan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ToolStripComboBox2.Text = "Existing"
        DateTimePicker1.Value = Now

        DateTimePicker1.Visible = True
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd/MM/yyyy"

        DateTimePicker2.Value = Now

        DateTimePicker2.Visible = True
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = "dd/MM/yyyy"

        ' When the status tag is "ADM", the branch combo is shown and filled, and kode_branc stays
        ' empty until a branch is chosen. For any other tag, that tag itself becomes the fixed
        ' branch code and the combo is hidden.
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

        logging("Open form of Tool Cek DP")

    End Sub

    ''' <summary>
    ''' Runs one query on a fresh connection and returns "done", or "fail" if konek_database returns
    ''' False. The mode picks what happens: "select" refills the ListView, "count" returns the
    ''' scalar as a string, "navigasi" stores the scalar and updates the paging label and buttons,
    ''' and any other mode runs the reader and discards it.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim hasil As String = ""
        Dim status As String = ""
        Dim commandd As MySqlCommand
        Dim reader As MySqlDataReader

        ' The shared connection is closed first, so a connection left open by an earlier handler
        ' does not stop the Open below.
        conn.Close()
        If konek_database() Then
            conn.Open()
            commandd = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ' The list is cleared first, so the counter no matches each new item's index
                    ' in ListView1.Items.
                    ListView1.Items.Clear()
                    reader = commandd.ExecuteReader
                    Dim no As Integer = 0
                    Dim saldo As Integer = 0
                    Dim due_date As Date
                    Dim temp_due_date As String
                    While reader.Read()
                        item = ListView1.Items.Add(reader.GetString("no_order"))

                        item.SubItems.Add(reader.GetString("invoice_number"))
                        item.SubItems.Add(reader.GetString("kuitansi_number"))

                        due_date = CType(reader.GetString("due_date"), Date)
                        ' A due date in year 9998 is shown as "00/00/0000" instead of a real date.
                        If due_date.Year = 9998 Then
                            item.SubItems.Add("00/00/0000")
                        Else
                            temp_due_date = Format(due_date, "dd/MM/yyyy")
                            item.SubItems.Add(temp_due_date)
                        End If
                        item.SubItems.Add(reader.GetString("installment"))
                        item.SubItems.Add(global1.format_currency(reader.GetString("debet")))
                        item.SubItems.Add(global1.format_currency(reader.GetString("kredit")))

                        ' Debet and kredit are read as strings and converted on subtraction into
                        ' an Integer; for example, 500000 debet and 200000 kredit give a balance
                        ' of 300000.
                        saldo = reader.GetString("debet") - reader.GetString("kredit")
                        item.SubItems.Add(global1.format_currency(saldo))
                        item.SubItems.Add(global1.format_currency(reader.GetString("cn_pay")))

                        ' The sales order number goes into the row's Tag. Items(no) is the same
                        ' item, so the line below sets the same value again.
                        item.Tag = reader.GetString("nomor_sales_order")
                        ListView1.Items(no).Tag = reader.GetString("nomor_sales_order")

                        ' The second If below overwrites this colour, so even-numbered rows end up
                        ' Lavender and odd ones White.
                        If (no Mod 2 = 0) Then
                            ListView1.Items(no).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(no).BackColor = Color.White
                        End If

                        If (no Mod 2 = 0) Then
                            ListView1.Items(no).BackColor = Color.Lavender
                        Else
                            ListView1.Items(no).BackColor = Color.White
                        End If

                        no = no + 1
                    End While
                    reader.Close()
                    commandd.Dispose()
                    hasil = "done"
                Case "count"
                    jumlah_record = commandd.ExecuteScalar
                    hasil = Str(jumlah_record)
                    commandd.Dispose()
                Case "navigasi"
                    jumlah_record = commandd.ExecuteScalar
                    ' Zero rows (or an offset at or beyond the total) gives "0 - 0 dari 0" when
                    ' the total is 0, and every navigation button is disabled.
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
                    commandd.Dispose()
                    hasil = "done"
                Case Else
                    reader = commandd.ExecuteReader
                    reader.Close()
                    commandd.Dispose()
                    hasil = "done"
            End Select

            conn.Close()
            conn2.Close()
        Else
            hasil = "fail"
        End If

        execute_commandsql = hasil
    End Function

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Runs a new search from the first page. It rebuilds the WHERE clause from the fixed
    ''' unpaid-first-installment condition, the optional date range and the optional branch prefix,
    ''' then queries either billing_detail or billing_detail_backup depending on ToolStripComboBox2.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim commandsql As String
        Dim where As String = ""
        limit_awal = 0
        limit_akhir = interval
        conn.Close()

        limit_awal = 0

        where = " (installment = '1' and kredit <> debet) "

        ' The date range applies only when both pickers are checked. A first date later than the
        ' second is rejected unless the two values fall on the same calendar day; for example, the
        ' same day at 10:00 and 09:00 is still accepted.
        If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then
                    Else
                        MsgBox("Please Check Due Date Period (The first date is greater than the second date)")
                        Exit Sub
                    End If

                End If
            End If
            If where = "" Then
                ' The range is inclusive, and both bounds are midnight because .Date drops the
                ' time before toSQLDate formats it.
                where = where & " due_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and due_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            Else
                where = where & " and due_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and due_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            End If

        End If

        If kode_branc <> "" Then

            If where = "" Then
                ' The branch code is escaped and followed by "-%", so code X matches sales order
                ' numbers that start with "X-".
                where = where & " nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc) & "-%'"
            Else
                where = where & " and nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc) & "-%'"
            End If
        End If

        DataGrid_datafield()


        If where <> "" Then
            where = " where " & where
        End If


        ' Any text other than "Existing" in ToolStripComboBox2 selects the backup table.
        If ToolStripComboBox2.Text = "Existing" Then
            commandsql_umum = "select * from billing_detail " & where & " order by no_order,due_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

            If execute_commandsql(commandsql, "select", "") = "done" Then
            End If
            commandsql_umumqount = "select count(*) from billing_detail " & where & " order by no_order,due_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
            commandsql_umum = "select * from billing_detail_backup " & where & " order by no_order,due_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

            If execute_commandsql(commandsql, "select", "") = "done" Then
            End If
            commandsql_umumqount = "select count(*) from billing_detail_backup " & where & " order by no_order,due_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        End If
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If

        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If



    End Sub

    ''' <summary>
    ''' Runs the same search as Button1 and then prints it. Alongside the SQL WHERE it builds
    ''' whereselect, the same filter in report formula syntax, using {table.field} references, CDate
    ''' around the bounds and * as the wildcard instead of %. The branch name printed in the header
    ''' comes from ComboBox3 for "ADM" users, and otherwise from the text after " : " in the status
    ''' label.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim commandsql As String
        Dim where As String = ""
        Dim whereselect As String = ""
        Dim whereprint As String
        Dim pilihan_basic As String = "1"
        Dim nama_branc As String
        limit_awal = 0
        limit_akhir = interval
        conn.Close()

        limit_awal = 0

        nama_branc = ""

        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            nama_branc = ComboBox3.Text
        Else
            nama_branc = Split(Menu_Utama.ToolStripStatusLabel5.Text, " : ")(1)
        End If

        where = " (installment = '1' and kredit <> debet) "
        whereselect = whereselect & " ({billing_detail.installment} = 1 and {billing_detail.kredit} <> {billing_detail.debet}) "
        If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then
                    Else
                        MsgBox("Please Check Due Date Period (The first date is greater than the second date)")
                        Exit Sub
                    End If

                End If
            End If
            If where = "" Then
                where = where & " due_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and due_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                whereselect = whereselect & " {billing_detail.due_date} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {billing_detail.due_date} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"
            Else
                where = where & " and due_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and due_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                whereselect = whereselect & " and {billing_detail.due_date} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {billing_detail.due_date} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"
            End If

        End If

        If kode_branc <> "" Then

            If where = "" Then
                where = where & " nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc) & "-%'"
                ' Unlike the SQL filter, the branch code is placed in the report formula
                ' unescaped.
                whereselect = whereselect & " {billing_detail.nomor_sales_order} like '" & kode_branc & "-*'"
            Else
                where = where & " and nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc) & "-%'"
                whereselect = whereselect & " and {billing_detail.nomor_sales_order} like '" & kode_branc & "-*'"
            End If
        End If

        DataGrid_datafield()


        If where <> "" Then
            where = " where " & where
        End If

        If ToolStripComboBox2.Text = "Existing" Then
            commandsql_umum = "select * from billing_detail " & where & " order by no_order,due_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

            If execute_commandsql(commandsql, "select", "") = "done" Then
            End If
            commandsql_umumqount = "select count(*) from billing_detail " & where & " order by no_order,due_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")

            whereprint = whereselect
            pilihan_basic = "4"
            ' form_cetak receives its job as a pipe-separated Tag: title, report file path under
            ' App_Path, selection formula, the option "4", and the status strip tag joined with
            ' the branch name.
            form_cetak.Tag = "Print Of Check DP|" & App_Path() & "dp_check_cetak.rpt" & "|" & whereprint & "|" & pilihan_basic & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
            form_cetak.ShowDialog()
        Else
            commandsql_umum = "select * from billing_detail_backup " & where & " order by no_order,due_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

            If execute_commandsql(commandsql, "select", "") = "done" Then
            End If
            commandsql_umumqount = "select count(*) from billing_detail_backup " & where & " order by no_order,due_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")

            whereprint = whereselect
            pilihan_basic = "4"


            ' For the backup table the user first picks between two report layouts. Value "1"
            ' prints the summary report and "2" prints the detail report, while an empty value
            ' skips printing.
            Dim formnot_show_detail As pilihan_cetak
            formnot_show_detail = New pilihan_cetak
            formnot_show_detail.RadioButton1.Text = "Not Show Detail"
            formnot_show_detail.RadioButton2.Text = "Show Detail"
            formnot_show_detail.ShowDialog()

            If Not formnot_show_detail.value = "" Then

                If formnot_show_detail.value = "1" Then
                    form_cetak.Tag = "Print Of Check DP|" & App_Path() & "billing_detail_cetak.rpt" & "|" & whereprint & "|" & pilihan_basic & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc

                ElseIf formnot_show_detail.value = "2" Then
                    form_cetak.Tag = "Print Of Check DP|" & App_Path() & "billing_detail_cetak_detail.rpt" & "|" & whereprint & "|" & pilihan_basic & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                End If
                form_cetak.ShowDialog()
            End If

        End If

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Steps back one page and stops at offset 0. For example, offset 200 with end 250 becomes
    ''' offset 100 with end 200.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        Dim commandsql As String
        If (limit_awal - interval >= 0) Then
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
    ''' When a full page still fits within the total, the window moves forward by one page size.
    ''' Otherwise the end is set to the total and the offset goes up by one page; for 250 rows,
    ''' offset 100 becomes offset 200 with end 250.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        Dim commandsql As String
        If (limit_akhir + interval <= jumlah_record) Then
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
    ''' Returns to offset 0. Here limit_akhir equals interval, so the LIMIT count is still one page.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        Dim commandsql As String
        limit_awal = 0
        limit_akhir = interval
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        Dim commandsql As String
        ' The last page starts at total - 1 minus its remainder; for 250 rows and a page size of
        ' 100 that is offset 200. The count argument is the full total, which is never fewer than
        ' the rows left, so LIMIT 200,250 returns the last 50.
        If jumlah_record - interval > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        ' Setting the end to the total means the navigasi check treats this as the final page and
        ' disables next and last.
        limit_akhir = (jumlah_record)
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Formats a date as "year-MM-dd HH:mm:ss" for the SQL date comparisons, padding one-digit
    ''' parts with a leading zero; for example, day 5 becomes "05" and hour 0 becomes "00". The year
    ''' is not padded.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput) As Object
        Dim tanggal As String
        Dim bulan As String
        Dim tahun As String
        Dim jam As String
        Dim menit As String
        Dim detik As String

        tahun = CType(Year((dateInput)), String)
        bulan = CType(Month((dateInput)), String)
        tanggal = CType(Microsoft.VisualBasic.Day((dateInput)), String)

        jam = CType(Hour((dateInput)), String)
        menit = CType(Minute((dateInput)), String)
        detik = CType(Second((dateInput)), String)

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

        If Len(tanggal) = 1 Then
            tanggal = "0" & tanggal
        ElseIf Len(tanggal) = 0 Then
            tanggal = "00"
        End If

        If Len(bulan) = 1 Then
            bulan = "0" & bulan
        ElseIf Len(bulan) = 0 Then
            bulan = "00"
        End If

        toSQLDate = tahun & "-" & bulan & "-" & tanggal & " " & jam & ":" & menit & ":" & detik

        toSQLDate = (toSQLDate)

    End Function

    ''' <summary>
    ''' Each picker copies its checked state to the other, so the date filter is either fully on or
    ''' fully off.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        If Not DateTimePicker1.Checked Then
            DateTimePicker2.Checked = False
        Else
            DateTimePicker2.Checked = True
        End If
    End Sub

    Private Sub DateTimePicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        If Not DateTimePicker2.Checked Then
            DateTimePicker1.Checked = False
        Else
            DateTimePicker1.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Column widths are percentages of the ListView width, so they are recomputed whenever the
    ''' form is resized.
    ''' </summary>
    Private Sub report_sales_order_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Fills the branch combo with every nama_cabang from master_cabang, after a leading empty
    ''' entry. Picking the empty entry clears kode_branc and so removes the branch filter.
    ''' </summary>
    Public Function cek_branc()
        Dim no1 As Integer = 0
        conn.Open()
        Dim commandsql As String = "select *from master_cabang"
        Dim commandd As New MySqlCommand(commandsql, conn)
        ComboBox3.Items.Clear()
        Dim reader As MySqlDataReader = commandd.ExecuteReader
        ComboBox3.Items.Add("")
        Do While reader.Read()
            ComboBox3.Items.Add(reader.GetString("nama_cabang"))
        Loop
        reader.Close()
        commandd.Dispose()
        conn.Close()
        Return True
    End Function

    ''' <summary>
    ''' Looks up kode_cabang for the chosen branch name with a parameterised query. If several rows
    ''' match, the last one read wins; if none match, kode_branc keeps its previous value.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        If ComboBox3.Text = "" Then
            kode_branc = ""
            Exit Sub
        End If
        conn.Open()
        Dim commandsql As String = "select *from master_cabang where nama_cabang = @nama_cabang"
        Dim commandd As New MySqlCommand(commandsql, conn)
        commandd.Parameters.AddWithValue("@nama_cabang", ComboBox3.Text)

        Dim reader As MySqlDataReader = commandd.ExecuteReader
        Do While reader.Read()
            kode_branc = reader.GetString("kode_cabang")
        Loop
        reader.Close()
        commandd.Dispose()
        conn.Close()
    End Sub

End Class
