' Searches verification assignment rows in MySQL, shows them in ListView1 one page of up to 100 at
' a time, and can hand the same filter to a Crystal report print form. Button1 and Button2 build a
' WHERE clause from the two search rows (cek_combobox), the date pickers, the status tag and
' kode_branc. They keep the unpaged select in commandsql_umum and its count in
' commandsql_umumqount, then call execute_commandsql twice: "select" fills the list and "navigasi"
' counts rows and sets the label and pager buttons. The pager handlers reuse those stored strings
' and shift limit_awal and limit_akhir, so a search must run before any paging. Button2 also
' builds filter_mc, a Crystal selection formula kept in step with the SQL filter.
Imports MySql.Data.MySqlClient
Imports ZalneLia.global1
Imports System.Text

Public Class report_verificator_assignment
    ''' <summary>
    ''' Select for the last search without its limit clause; the pager handlers append " limit
    ''' offset,count" to it.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Count query for the same filter as commandsql_umum, rerun after every page change so the
    ''' label and buttons match the page shown.
    ''' </summary>
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' limit_awal is the zero-based offset of the first row on the page. limit_akhir is one past
    ''' the last row shown: offset + interval, or the total on the last page. Both are reset to 0
    ''' and interval by load and by each search.
    ''' </summary>
    Dim limit_awal As Integer = 0
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total rows matching the current filter, set by the "count" and "navigasi" runs and read by
    ''' next1 and last1 to bound the offset.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size in rows, used as the row count of every limit clause.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Row most recently added to ListView1 by the "select" branch of execute_commandsql.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' Branch code prefix for order numbers; empty means no branch filter. Admin users set it
    ''' through ComboBox3, others get it from the status label tag at load.
    ''' </summary>
    Dim kode_branc As String
    ''' <summary>
    ''' Reads the connection file, splits it on "|", takes fields 1 to 4 as server, username,
    ''' password and port, and passes them to connect_database1. It returns False when the file is
    ''' missing, when the reader returns "rusak", or when the connection fails. Field 0 is not used
    ''' here.
    ''' </summary>
    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            Dim password, port, server, username As String

            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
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
    ''' Rebuilds the ten column headers, each at 10% of the current list width through pengaturan,
    ''' so together they span the list. It runs on load, before every search and on each resize, so
    ''' widths follow the form size.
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
        ListView1.Columns.Add("Verificator Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Verificator Name", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Veri Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Status Verification", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Note", pengaturan(10), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable


    End Function
    ''' <summary>
    ''' Converts a percentage into a pixel width of ListView1, truncated by Int. A width of 857 and
    ''' 10 gives Int(85.7) = 85.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer

        Return Int(ListView1.Width * persen / 100)

    End Function
    ''' <summary>
    ''' Reads the first "|" field of the main menu item's Tag: "0" disables Button2 (the print
    ''' search), any other value enables it.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem64.Tag, "|")(0) = "0" Then
            Button2.Enabled = False

        Else
            Button2.Enabled = True
        End If

    End Function

    ''' <summary>
    ''' Resets paging and filter defaults before anything is queried, so a search right after
    ''' opening starts at offset 0 with the "Process" status.
    ''' </summary>
    Private Sub laporan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        limit_awal = 0
        limit_akhir = interval
        ' Label format is "first - last dari total"; it stays at zero until a search runs.
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ToolStripComboBox1.Text = "Process"
        ' Tag "0" matches the "Process" text; the search reads the Tag, not the text, for the
        ' status filter.
        ToolStripComboBox1.Tag = "0"

        ToolStripComboBox2.Text = "Existing"

        ' Both search combo boxes start at their first designer item, so each must have at least
        ' one item or this line throws.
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
        ' Tag "ADM" marks an admin: the branch picker is shown and filled, and kode_branc stays
        ' empty until a branch is picked. Other users are tied to the branch code held in the same
        ' Tag.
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
        logging("Open form of report verificator assignment")
    End Sub
    ''' <summary>
    ''' Runs one query on a fresh connection and dispatches on jenis_query: "select" fills the list,
    ''' "count" returns the total, "navigasi" counts and updates the pager, and any other value just
    ''' executes the command. It returns "done", the count text, or "fail" when konek_database
    ''' cannot connect.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim coms As MySqlCommand
        Dim i As Integer = 0
        Dim readers As MySqlDataReader
        Dim status As String = ""
        ' Closing first lets conn.Open succeed even if an earlier call left the connection open,
        ' since Open throws on an open connection.
        conn.Close()
        If konek_database() = True Then
            conn.Open()

            coms = New MySqlCommand(commandsql, conn)

            Select Case jenis_query
                Case "select"
                    ' The list is cleared before reading, so index i matches the item just added.
                    ' Each name column comes from field 1 of the "|"-joined result of the matching
                    ' detail lookup for the code.
                    ListView1.Items.Clear()
                    readers = coms.ExecuteReader
                    i = 0
                    While readers.Read
                        item = ListView1.Items.Add(readers.GetString("no_order"))
                        item.SubItems.Add(readers.GetString("spv_code"))
                        item.SubItems.Add(Split(spv_detail(readers.GetString("spv_code")), "|")(1))
                        item.SubItems.Add(readers.GetString("coordinator_code"))
                        item.SubItems.Add(Split(coordinator_detail2(readers.GetString("coordinator_code")), "|")(1))


                        item.SubItems.Add(readers.GetString("verificator_code"))
                        item.SubItems.Add(Split(verificator_detail2(readers.GetString("verificator_code")), "|")(1))
                        ' veri_date is read as text and parsed by CDate under the current culture,
                        ' then shown as dd/MM/yyyy to match the date pickers.
                        Dim tglku As Date = CDate(readers.GetString("veri_date"))
                        item.SubItems.Add(Format(tglku, "dd/MM/yyyy"))
                        ' Status codes 0 to 4 become Process, Accept, Reject, Cancel and Posting,
                        ' the same codes the status filters search for.
                        If readers.GetString("status_verificator") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf readers.GetString("status_verificator") = "1" Then
                            item.SubItems.Add("Accept")
                        ElseIf readers.GetString("status_verificator") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf readers.GetString("status_verificator") = "3" Then
                            item.SubItems.Add("Cancel")
                        ElseIf readers.GetString("status_verificator") = "4" Then
                            item.SubItems.Add("Posting")
                        End If
                        item.SubItems.Add(readers.GetString("note"))
                        ' The row Tag holds the first column of the record; the next line sets the
                        ' same Tag on the same item through its index.
                        item.Tag = readers.GetString(0)
                        ListView1.Items(i).Tag = readers.GetString(0)
                        ' Alternate shading: even rows Lavender, odd rows White, counted from 0 on
                        ' each page.
                        If i Mod 2 = 0 Then
                            ListView1.Items(i).BackColor = Color.Lavender
                        Else
                            ListView1.Items(i).BackColor = Color.White
                        End If
                        i = i + 1
                    End While


                    readers.Close()
                    coms.Dispose()
                    status = "done"
                ' Stores the scalar in jumlah_record and returns Str of it, which has a leading
                ' space for non-negative numbers: 250 gives " 250".
                Case "count"
                    jumlah_record = coms.ExecuteScalar
                    status = Str(jumlah_record)
                    coms.Dispose()
                ' Sets the label and pager buttons from jumlah_record and the page bounds. With
                ' 250 rows and a page of 100: offset 0 shows "1 - 100 dari 250" with only next and
                ' last on, offset 100 shows "101 - 200 dari 250" with all on, and offset 200 (end
                ' 250) shows "201 - 250 dari 250" with only first and previous on.
                Case "navigasi"
                    jumlah_record = coms.ExecuteScalar
                    ' No rows, or an offset at or past the end. With 0 rows the label reads "0 - 0
                    ' dari 0" and every pager button is off.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel1.Text = "" & jumlah_record & " - " & jumlah_record & " dari " & jumlah_record & ""
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False

                    ElseIf (jumlah_record <= interval) Then
                        ToolStripLabel1.Text = "" & limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record & ""
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then

                        ToolStripLabel1.Text = "" & limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record & ""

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
                        ToolStripLabel1.Text = "" & limit_awal + 1 & " - " & limit_akhir & " dari " & jumlah_record & ""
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
                    ' Any other query kind is executed and its reader closed at once, with no rows
                    ' read.
                    readers = coms.ExecuteReader
                    readers.Close()
                    coms.Dispose()
                    status = "done"

            End Select

            ' Both shared connections are closed after every call, so the next caller starts from
            ' a closed state.
            conn.Close()
            conn2.Close()

        Else
            status = "fail"
        End If
        Return status
    End Function

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Search without printing. It resets paging to the first page, joins search row 1, search row
    ''' 2, the date range, the status and the branch with " and ", adds "where " only when something
    ''' was joined, then fills the first page and the pager from the chosen table.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim commandsql As String
        Dim filter_data, commandsql_tanpalimit As String
        filter_data = ""
        commandsql = ""
        conn.Close()
        limit_awal = 0
        limit_akhir = interval

        ' cek_combobox returns "sql" & vbNullChar & "crystal"; part 0 is the SQL condition used
        ' here.
        filter_data = filter_data & Split(cek_combobox("1"), vbNullChar)(0)

        If filter_data = "" Then
            filter_data = filter_data & Split(cek_combobox("2"), vbNullChar)(0)
        Else
            If Split(cek_combobox("2"), vbNullChar)(0) <> "" Then
                filter_data = filter_data & " and " & Split(cek_combobox("2"), vbNullChar)(0)
            End If
        End If
       
        ' The date range applies only when both pickers are checked. A first date later than the
        ' second is accepted only when both fall on the same calendar day (times differ);
        ' otherwise a message is shown and the search stops.
        If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then
                    Else
                        MsgBox("Please Check Veri. Date Period (The first date is greater than the second date)")
                        Return
                    End If
                End If
            End If
            If filter_data = "" Then
                ' toSQLDate of .Date gives midnight, so the bounds read as "...-MM-dd 00:00:00"
                ' for each picker's day.
                filter_data = filter_data + " veri_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and veri_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            Else
                filter_data = filter_data + " and veri_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and veri_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            End If
        End If
        ' The Tag is a string; the comparison with 4 converts it, and "4" ("All") adds no status
        ' condition.
        If ToolStripComboBox1.Tag <> 4 Then
            If filter_data = "" Then
                filter_data = filter_data + " status_verificator = '" & ToolStripComboBox1.Tag & "'"
            Else
                filter_data = filter_data + " and status_verificator = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If
        ' Matches order numbers starting with the branch code and a dash: code "B01" gives like
        ' 'B01-%'.
        If kode_branc <> "" Then
            If filter_data = "" Then
                filter_data = filter_data + " nomor_sales_order like '" & kode_branc & "-%'"
            Else
                filter_data = filter_data + " and nomor_sales_order like '" & kode_branc & "-%'"
            End If
        End If

        ' Columns are rebuilt before filling so their widths follow the current form size.
        DataGrid_datafield()
        If filter_data <> "" Then
            filter_data = " where " & filter_data
        End If

        ' "Existing" reads entry_verificator_assignment; any other choice reads
        ' entry_verificator_assignment_backup, with the same filter.
        If ToolStripComboBox2.Text = "Existing" Then
            commandsql_umum = "select * from entry_verificator_assignment " & filter_data & " order by no_order,veri_date asc "
            ' First page: limit 0,100.
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval & ""
            If execute_commandsql(commandsql, "select", "") = "done" Then
            End If
            ' The count runs after the select so jumlah_record and the pager describe the same
            ' filter the list was filled with.
            commandsql_umumqount = "select count(*) from entry_verificator_assignment " & filter_data & " order by no_order,veri_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
            commandsql_umum = "select * from entry_verificator_assignment_backup " & filter_data & " order by no_order,veri_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval & ""
            If execute_commandsql(commandsql, "select", "") = "done" Then
            End If
            commandsql_umumqount = "select count(*) from entry_verificator_assignment_backup " & filter_data & " order by no_order,veri_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")


        End If
    End Sub
    ''' <summary>
    ''' Returns at once when the list is empty or nothing is selected; On Error Resume Next makes
    ''' any error in the handler continue at the next statement.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Dim commandsql As String


    End Sub

    ''' <summary>
    ''' Runs the same search as Button1 and then offers a print. It builds filter_mc in step with
    ''' filter_data: Crystal syntax with {table.field} names, CDate for dates and * instead of % as
    ''' the wildcard. It passes filter_mc to form_cetak along with the branch shown in the report
    ''' header.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim commandsql, commandsql_tanpalimit As String
        Dim filter_data, filter_mc As String
        filter_data = ""
        filter_mc = ""
        commandsql = ""
        conn.Close()
        limit_awal = 0
        limit_akhir = interval

        commandsql_tanpalimit = ""

        Dim user_branc As String = ""
        ' Admins take the branch name from ComboBox3; others take the text after " : " in the
        ' status label, which must contain that separator or the index 1 lookup fails.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            user_branc = ComboBox3.Text
        Else
            user_branc = Split(Menu_Utama.ToolStripStatusLabel5.Text, " : ")(1)

        End If
        filter_data = filter_data & Split(cek_combobox("1"), vbNullChar)(0)
        ' Part 1 of the cek_combobox result is the Crystal condition. Name searches return an
        ' empty part here, so filter_mc can stay empty while filter_data has a condition.
        filter_mc = filter_mc & Split(cek_combobox("1"), vbNullChar)(1)

        If filter_data = "" Then
            filter_data = filter_data & Split(cek_combobox("2"), vbNullChar)(0)
            filter_mc = filter_mc & Split(cek_combobox("2"), vbNullChar)(1)
        Else
            If Split(cek_combobox("2"), vbNullChar)(0) <> "" Then
                filter_data = filter_data & " and " & Split(cek_combobox("2"), vbNullChar)(0)
                ' " and " is inserted only when both sides are non-empty. Row 1 "SPV Name" plus
                ' row 2 "Order No" gives filter_mc with just the order number condition.
                filter_mc = filter_mc & If(filter_mc = "" Or Split(cek_combobox("2"), vbNullChar)(1) = "", "", " and ") & Split(cek_combobox("2"), vbNullChar)(1)
            End If
        End If

        If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then
                    Else
                        MsgBox("Please Check Veri. Date Period (The first date is greater than the second date)")
                        Return
                    End If
                End If
            End If
            If filter_data = "" Then
                filter_data = filter_data + " veri_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and veri_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                ' filter_data is empty here only when both rows were empty, so filter_mc is empty
                ' too and needs no joining word.
                filter_mc = filter_mc + " {entry_verificator_assignment.veri_date} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {entry_verificator_assignment.veri_date} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"

            Else
                filter_data = filter_data + " and veri_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and veri_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                ' A leading space rather than " and " is used when the earlier conditions had no
                ' Crystal part.
                filter_mc = filter_mc & If(filter_mc = "", " ", " and ") & "{entry_verificator_assignment.veri_date} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {entry_verificator_assignment.veri_date} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"



            End If
        End If
        If ToolStripComboBox1.Tag <> 4 Then
            If filter_data = "" Then
                filter_data = filter_data + " status_verificator = '" & ToolStripComboBox1.Tag & "'"
                filter_mc = filter_mc + " {entry_verificator_assignment.status_verificator} = '" & ToolStripComboBox1.Tag & "'"
            Else
                filter_data = filter_data + " and status_verificator = '" & ToolStripComboBox1.Tag & "'"
                filter_mc = filter_mc & If(filter_mc = "", " ", " and ") & "{entry_verificator_assignment.status_verificator} = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If
        If kode_branc <> "" Then
            If filter_data = "" Then
                filter_data = filter_data + " nomor_sales_order like '" & kode_branc & "-%'"
                ' Crystal like uses * as its wildcard, so the branch code "B01" becomes like
                ' 'B01-*'.
                filter_mc = filter_mc + " {entry_verificator_assignment.nomor_sales_order} like '" & kode_branc & "-*'"
            Else
                filter_data = filter_data + " and nomor_sales_order like '" & kode_branc & "-%'"
                filter_mc = filter_mc & If(filter_mc = "", " ", " and ") & "{entry_verificator_assignment.nomor_sales_order} like '" & kode_branc & "-*'"
            End If
        End If

        DataGrid_datafield()

        ' Only the SQL filter gets "where "; filter_mc goes to the report as a bare formula.
        If filter_data <> "" Then
            filter_data = " where " & filter_data
        End If

        If ToolStripComboBox2.Text = "Existing" Then
            commandsql_umum = "select * from entry_verificator_assignment " & filter_data & " order by no_order,veri_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval & ""
            If execute_commandsql(commandsql, "select", "") = "done" Then
            End If
            commandsql_umumqount = "select count(*) from entry_verificator_assignment " & filter_data & " order by no_order,veri_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")

            ' Despite the variable name, this holds the Crystal formula, not SQL.
            commandsql_tanpalimit = filter_mc
            Dim jeniscetak As String = "4"
            ' The choice dialog returns "1" for the summary report and "2" for the detail report;
            ' an empty value skips printing.
            Dim pilihan_cetak_detailnya As New pilihan_cetak
            pilihan_cetak_detailnya.RadioButton1.Text = "Not Show Detail"
            pilihan_cetak_detailnya.RadioButton2.Text = "Show Detail"
            pilihan_cetak_detailnya.ShowDialog()
            If pilihan_cetak_detailnya.value <> "" Then
                If pilihan_cetak_detailnya.value = "1" Then
                    ' The Tag handed to form_cetak joins these fields with "|": title, report
                    ' file, the Crystal selection formula, the print type and the header text.
                    form_cetak.Tag = "Print Of Verificator Assignment|" & App_Path() & "entry_verificator_assignment_cetak.rpt" & "|" & commandsql_tanpalimit & "|" & jeniscetak & "|" & Menu_Utama.StatusStrip.Tag & " " & user_branc
                ElseIf pilihan_cetak_detailnya.value = "2" Then
                    ' Same Tag layout as the summary case, naming the detail report file instead.
                    form_cetak.Tag = "Print Of Verificator Assignment|" & App_Path() & "entry_verificator_assignment_cetak_detail.rpt" & "|" & commandsql_tanpalimit & "|" & jeniscetak & "|" & Menu_Utama.StatusStrip.Tag & " " & user_branc
                End If
                form_cetak.ShowDialog()
            End If
        Else

            ' Backup-table branch: the listing reads entry_verificator_assignment_backup, and the
            ' print steps follow the same pattern as above.
            commandsql_umum = "select * from entry_verificator_assignment_backup " & filter_data & " order by no_order,veri_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval & ""
            If execute_commandsql(commandsql, "select", "") = "done" Then
            End If
            commandsql_umumqount = "select count(*) from entry_verificator_assignment_backup " & filter_data & " order by no_order,veri_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")

            commandsql_tanpalimit = filter_mc
            Dim jeniscetak As String = "4"
            Dim pilihan_cetak_detailnya1 As New pilihan_cetak
            pilihan_cetak_detailnya1.RadioButton1.Text = "Not Show Detail"
            pilihan_cetak_detailnya1.RadioButton2.Text = "Show Detail"
            pilihan_cetak_detailnya1.ShowDialog()
            If pilihan_cetak_detailnya1.value <> "" Then
                If pilihan_cetak_detailnya1.value = "1" Then
                    form_cetak.Tag = "Print Of Verificator Assignment|" & App_Path() & "entry_verificator_assignment_cetak.rpt" & "|" & commandsql_tanpalimit & "|" & jeniscetak & "|" & Menu_Utama.StatusStrip.Tag & " " & user_branc
                ElseIf pilihan_cetak_detailnya1.value = "2" Then
                    form_cetak.Tag = "Print Of Verificator Assignment|" & App_Path() & "entry_verificator_assignment_cetak_detail.rpt" & "|" & commandsql_tanpalimit & "|" & jeniscetak & "|" & Menu_Utama.StatusStrip.Tag & " " & user_branc
                End If
                form_cetak.ShowDialog()
            End If
        End If

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Moves the offset back one page, clamped to 0, then rereads that page and the pager state.
    ''' From offset 200 (end 250) it goes to 100 with end 200.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles previous1.Click
        If (limit_awal - interval) >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & interval & ""
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' When a full next page fits, the end moves up by interval and the offset follows it.
    ''' Otherwise the end becomes the total and the offset moves one page on. With 250 rows: 0/100
    ''' becomes 100/200, then 300 &gt; 250 gives 200/250.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles next1.Click
        If (limit_akhir + interval) <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & interval & ""
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Returns to offset 0; the limit row count is limit_akhir, which equals interval here.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir & ""
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    Private Sub last1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles last1.Click
        ' Only totals above one page need a later offset: 100 rows gives 0, while 200 rows gives
        ' 199 - 99 = 100.
        If (jumlah_record - interval) > 0 Then
            ' The offset is the start of the page holding the last row: 250 rows gives 249 - 49 =
            ' 200. The row count in the limit is then the total, and MySQL returns only the rows
            ' that remain.
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            ' The whole result fits on one page, so the last page is the first.
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir & ""
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub
    ''' <summary>
    ''' Doubles backslashes and then single quotes so typed text stays inside a MySQL quoted
    ''' literal: O'Brien becomes O''Brien and a\b becomes a\\b.
    ''' </summary>
    Private Function escape_sql(ByVal value As String) As String
        Return Replace(Replace(value, "\", "\\"), "'", "''")
    End Function
    ''' <summary>
    ''' Builds one search condition for search row "1" (ComboBox1 and TextBox1) or row "2"
    ''' (ComboBox2 and TextBox2). Returns sql and crystal joined by vbNullChar, which callers split
    ''' on. Either part is empty when the text box is blank. The name searches have no Crystal part,
    ''' because they match through a subquery.
    ''' </summary>
    Public Function cek_combobox(ByVal no_combo As String) As String
        Dim result As String = ""
        Dim result2 As String = ""
        Select Case no_combo
            Case "1"
                ' Text that is blank or only spaces gives no condition, so both parts stay empty.
                If Len(Replace(TextBox1.Text, " ", "")) <> 0 Then
                    Dim value_Combobox As String = ComboBox1.Text
                    Select Case value_Combobox
                        ' Code and number searches are substring matches: %text% in SQL and *text*
                        ' in the Crystal formula.
                        Case "Order No"
                            result = "no_order like '%" & escape_sql(TextBox1.Text) & "%'"
                            result2 = "{entry_verificator_assignment.no_order} like '*" & TextBox1.Text & "*'"
                        Case "SPV Code"

                            result = "spv_code like '%" & escape_sql(TextBox1.Text) & "%'"
                            result2 = "{entry_verificator_assignment.spv_code} like '*" & TextBox1.Text & "*'"
                        Case "SPV Name"
                            ' Name searches match codes through a subquery on the master table, so
                            ' they have no Crystal part.
                            result = "spv_code = any (select spv_code from operation_spv where spv_name like '%" & escape_sql(TextBox1.Text) & "%')"
                        Case "Coordinator Code"

                            result = "coordinator_code like '%" & escape_sql(TextBox1.Text) & "%'"
                            result2 = "{entry_verificator_assignment.coordinator_code} like '*" & TextBox1.Text & "*'"

                        Case "Coordinator Name"

                            result = "coordinator_code = any (select kode_coordinator from operation_coordinator where nama_coordinator like '%" & escape_sql(TextBox1.Text) & "%')"
                        Case "Verificator Code"

                            result = "verificator_code like '%" & escape_sql(TextBox1.Text) & "%'"
                            result2 = "{entry_verificator_assignment.verificator_code} like '*" & TextBox1.Text & "*'"

                        Case "Verificator Name"

                            result = "verificator_code = any (select kode_verificator from operation_verificator where nama_verificator like '%" & escape_sql(TextBox1.Text) & "%')"
                        ' The typed text is matched case-insensitively as a substring of each
                        ' status word, and every match is joined with " or ". "pos" matches only
                        ' Posting, giving '4'. "c" matches Process, Accept, Reject and Cancel.
                        ' Text matching no word adds nothing.
                        Case "SP Status"
                           
                            If LCase("Process").Contains(LCase(TextBox1.Text)) Then

                                result = " status_verificator = '0'"
                                result2 = "{entry_verificator_assignment.status_verificator} = '0'"
                            End If

                            If LCase("Accept").Contains(LCase(TextBox1.Text)) Then
                                If result = "" Then
                                    result = "status_verificator = '1'"
                                    result2 = "{entry_verificator_assignment.status_verificator} = '1'"
                                Else
                                    result = result & " or status_verificator = '1'"
                                    result2 = result2 & " or {entry_verificator_assignment.status_verificator} = '1'"
                                End If

                            End If
                            If LCase("Reject").Contains(LCase(TextBox1.Text)) Then
                                If result = "" Then
                                    result = "status_verificator = '2'"
                                    result2 = "{entry_verificator_assignment.status_verificator} = '2'"
                                Else
                                    result = result & " or status_verificator = '2'"
                                    result2 = result2 & " or {entry_verificator_assignment.status_verificator} = '2'"
                                End If

                            End If
                            If LCase("Cancel").Contains(LCase(TextBox1.Text)) Then
                                If result = "" Then
                                    result = "status_verificator = '3'"
                                    result2 = "{entry_verificator_assignment.status_verificator} = '3'"
                                Else
                                    result = result & " or status_verificator = '3'"
                                    result2 = result2 & " or {entry_verificator_assignment.status_verificator} = '3'"
                                End If

                            End If
                            If LCase("Posting").Contains(LCase(TextBox1.Text)) Then
                                If result = "" Then
                                    result = "status_verificator = '4'"
                                    result2 = "{entry_verificator_assignment.status_verificator} = '4'"
                                Else
                                    result = result & " or status_verificator = '4'"
                                    result2 = result2 & " or {entry_verificator_assignment.status_verificator} = '4'"
                                End If

                            End If
                      

                    End Select
                    End If
            ' Row 2 reads TextBox2 and ComboBox2 with the same option names as row 1.
            Case "2"
                If Len(Replace(TextBox2.Text, " ", "")) <> 0 Then
                    Dim value_Combobox As String = ComboBox2.Text
                    Select Case value_Combobox
                        Case "Order No"
                            result = "no_order like '%" & escape_sql(TextBox2.Text) & "%'"
                            result2 = "{entry_verificator_assignment.no_order} like '*" & TextBox2.Text & "*'"


                        Case "SPV Code"
                            result = "spv_code like '%" & escape_sql(TextBox2.Text) & "%'"
                            result2 = "{entry_verificator_assignment.spv_code} like '*" & TextBox2.Text & "*'"

                        Case "SPV Name"
                            result = "spv_code = any (select spv_code from operation_spv where spv_name like '%" & escape_sql(TextBox2.Text) & "%')"
                        Case "Coordinator Code"
                            result = "coordinator_code like '%" & escape_sql(TextBox2.Text) & "%'"
                            result2 = "{entry_verificator_assignment.coordinator_code} like '*" & TextBox2.Text & "*'"

                        Case "Coordinator Name"
                            result = "coordinator_code = any (select kode_coordinator from operation_coordinator where nama_coordinator like '%" & escape_sql(TextBox2.Text) & "%')"

                        Case "Verificator Code"
                            result = "verificator_code like '%" & escape_sql(TextBox2.Text) & "%'"
                            result2 = "{entry_verificator_assignment.verificator_code} like '*" & TextBox2.Text & "*'"

                        Case "Verificator Name"
                            result = "verificator_code = any (select kode_verificator from operation_verificator where nama_verificator like '%" & escape_sql(TextBox2.Text) & "%')"
                        ' Status words are matched as substrings of the typed text here as well,
                        ' and each match is joined with " or ".
                        Case "SP Status"

                            If LCase("Process").Contains(LCase(TextBox2.Text)) Then

                                result = " status_verificator = '0'"
                                result2 = "{entry_verificator_assignment.status_verificator} = '0'"
                            End If

                            If LCase("Accept").Contains(LCase(TextBox2.Text)) Then
                                If result = "" Then
                                    result = "status_verificator = '2'"
                                    result2 = "{entry_verificator_assignment.status_verificator} = '2'"
                                Else
                                    result = result & " or status_verificator = '2'"
                                    result2 = result2 & " or {entry_verificator_assignment.status_verificator} = '2'"
                                End If

                            End If
                            If LCase("Reject").Contains(LCase(TextBox2.Text)) Then
                                If result = "" Then
                                    result = "status_verificator = '2'"
                                    result2 = "{entry_verificator_assignment.status_verificator} = '2'"
                                Else
                                    result = result & " or status_verificator = '2'"
                                    result2 = result2 & " or {entry_verificator_assignment.status_verificator} = '2'"
                                End If

                            End If
                            If LCase("Cancel").Contains(LCase(TextBox2.Text)) Then
                                If result = "" Then
                                    result = "status_verificator = '3'"
                                    result2 = "{entry_verificator_assignment.status_verificator} = '3'"
                                Else
                                    result = result & " or status_verificator = '3'"
                                    result2 = result2 & " or {entry_verificator_assignment.status_verificator} = '3'"
                                End If

                            End If
                            If LCase("Posting").Contains(LCase(TextBox2.Text)) Then
                                If result = "" Then
                                    result = "status_verificator = '4'"
                                    result2 = "{entry_verificator_assignment.status_verificator} = '4'"
                                Else
                                    result = result & " or status_verificator = '4'"
                                    result2 = result2 & " or {entry_verificator_assignment.status_verificator} = '4'"
                                End If

                            End If
                    End Select
                End If

        End Select

        ' Callers split on vbNullChar: index 0 is the SQL condition, index 1 the Crystal
        ' condition.
        Return result & vbNullChar & result2

    End Function
    ''' <summary>
    ''' Formats a date as year-MM-dd HH:mm:ss for MySQL by zero-padding month, day, hour, minute and
    ''' second to two digits; the year is used as is.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput) As Object
        Dim tgl As String, bln As String, jam As String, men As String, det As String, thn As String
        Dim result
        thn = Year(dateInput)
        bln = Month(dateInput)
        tgl = Microsoft.VisualBasic.Day(dateInput)
        jam = Hour(dateInput)
        men = Minute(dateInput)
        det = Second(dateInput)
        ' Hour gives 0 to 23, so 9 becomes "09"; minutes, seconds, day and month are padded the
        ' same way.
        If Len(jam) = 1 Then
            jam = "0" & jam
        ElseIf Len(jam) = 0 Then
            jam = "00"
        End If
        If Len(men) = 1 Then
            men = "0" & men
        ElseIf Len(men) = 0 Then
            men = "00"
        End If
        If Len(det) = 1 Then
            det = "0" & det
        ElseIf Len(det) = 0 Then
            det = "00"
        End If
        If Len(tgl) = 1 Then
            tgl = "0" & tgl
        ElseIf Len(tgl) = 0 Then
            tgl = "00"
        End If
        If Len(bln) = 1 Then
            bln = "0" & bln
        ElseIf Len(bln) = 0 Then
            bln = "00"
        End If
        ' Hour 14, minute 5, second 0 ends the string with "14:05:00".
        result = thn & "-" & bln & "-" & tgl & " " & jam & ":" & men & ":" & det
        Return result
    End Function

    ''' <summary>
    ''' Keeps the two pickers' checked states equal, because the search filters by date only when
    ''' both are checked.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        If DateTimePicker1.Checked = False Then
            DateTimePicker2.Checked = False
        Else
            DateTimePicker2.Checked = True
        End If

    End Sub

    Private Sub DateTimePicker2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        If DateTimePicker2.Checked = False Then
            DateTimePicker1.Checked = False
        Else
            DateTimePicker1.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Resizing rebuilds the columns so each stays at 10% of the new list width.
    ''' </summary>
    Private Sub report_sales_order_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Maps the status text to the code stored in Tag: "All" gives "4", which the searches treat as
    ''' no status filter. Any text not listed falls back to "0".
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

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' A typed single quote beeps and is replaced so it does not enter the search text.
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = CChar("")
        End If


    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = CChar("")
        End If

    End Sub
    ''' <summary>
    ''' Fills ComboBox3 with a blank entry and then every nama_cabang in master_cabang. Picking the
    ''' blank entry clears kode_branc. It opens the shared conn directly rather than through
    ''' konek_database, so conn must be set up and closed when this runs.
    ''' </summary>
    Public Function cek_branc() As Object


        Dim coms As MySqlCommand
        Dim commandsql As String
        Dim readers As MySqlDataReader
        Dim i As Integer = 0
        conn.Open()


        commandsql = "select *from master_cabang"
        coms = New MySqlCommand(commandsql, conn)
        ComboBox3.Items.Clear()
        readers = coms.ExecuteReader
        ComboBox3.Items.Add("")
        While readers.Read
            ComboBox3.Items.Add(readers.GetString("nama_cabang"))
        End While
        readers.Close()
        coms.Dispose()

        conn.Close()
        Return True
    End Function

    ''' <summary>
    ''' A blank choice removes the branch filter. Otherwise kode_cabang is looked up by the chosen
    ''' name through a bound parameter: when several rows match the last one read wins, and when
    ''' none match kode_branc keeps its previous value.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim coms As MySqlCommand
        Dim commandsql As String
        Dim readers As MySqlDataReader
        If ComboBox3.Text = "" Then
            kode_branc = ""
        Else


            conn.Open()


            commandsql = "select *from master_cabang where nama_cabang = @nama_cabang"
            coms = New MySqlCommand(commandsql, conn)
            coms.Parameters.AddWithValue("@nama_cabang", ComboBox3.Text)

            readers = coms.ExecuteReader
            While readers.Read
                kode_branc = readers.GetString("kode_cabang")
            End While
            readers.Close()
            coms.Dispose()

            conn.Close()
        End If
    End Sub
End Class
