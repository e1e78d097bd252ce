' Lists billing rows from MySQL in a paged ListView and hands a matching filter to a print form.
' Button1 and Button2 build a WHERE clause from the two search boxes, the date range, the status
' combo and the branch code. They store the unpaged select in commandsql_umum and its count in
' commandsql_umumqount, and the first, previous, next and last handlers reuse those two strings,
' so a search must run before paging does anything useful. execute_commandsql runs each query:
' "select" fills the list and "navigasi" stores the total in jumlah_record and sets the page label
' and buttons. Button2 also builds the same filter in Crystal Reports formula syntax and passes it
' to form_cetak through its Tag.
Imports MySql.Data.MySqlClient
Public Class report_billing
    ''' <summary>
    ''' Select over billing or billing_backup with WHERE and ORDER BY but no LIMIT. Button1 and
    ''' Button2 set it, and the paging handlers append a LIMIT to it; it stays empty until a search
    ''' has run.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Count query using the same WHERE as commandsql_umum. It is run in "navigasi" mode after each
    ''' page load so the label and buttons follow the current filter.
    ''' </summary>
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' Zero-based offset of the first row on the current page, used as the first LIMIT number and
    ''' shown plus one in the page label.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' End of the current page: offset plus interval, or the total row count once the last page is
    ''' reached. The navigasi branch compares it with jumlah_record to choose which buttons to
    ''' enable.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total number of matching rows from the last count or navigasi run. next1 and last1 compute
    ''' their offsets from it, so it must be fresh before paging.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size, used both as the LIMIT row count and as the step for next and previous.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Holds the ListViewItem most recently added by the select loop in execute_commandsql.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' Branch code; when non-empty every search adds nomor_sales_order LIKE 'code-%'. Non-ADM users
    ''' get it from the main menu status label Tag on load, and ADM users get it from ComboBox3
    ''' through a master_cabang lookup.
    ''' </summary>
    Dim kode_branc As String

    Public Function konek_database() As Boolean
        ' The connection file holds pipe-separated fields. Fields 1 to 4 are host, user,
        ' password and port, and the text "rusak" means the file could not be read. Each Split
        ' below reads the file again.
        If cek_file_koneksi("vndlnx.dll") = True Then
            Dim password As String
            Dim username As String
            Dim server As String
            Dim port As String


            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)

                ' The function returns True only when the file is readable and connect_database1
                ' reports success; every other path returns False.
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
    ''' Rebuilds the sixteen columns in the same order in which execute_commandsql adds sub-items,
    ''' so the two must change together. Widths are percentages of the current list width, which is
    ''' why the resize handler calls this again. The percentages add up to 105, so the last columns
    ''' extend past the visible edge and Scrollable lets the user reach them.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        Me.ListView1.Columns.Clear()
        Me.ListView1.View = View.Details
        Me.ListView1.GridLines = True
        Me.ListView1.Scrollable = True
        Me.ListView1.FullRowSelect = True

        Me.ListView1.Columns.Add("No Order", pengaturan(10), HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Deliveryman Code", pengaturan(5), HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Deliveryman Name", pengaturan(10), HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Helper Code", pengaturan(5), HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Helper Name", pengaturan(10), HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Warehouse Code", pengaturan(5), HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Warehouse Name", pengaturan(5), HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Truck Number", pengaturan(5), HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("No SPB", pengaturan(5), HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("No RO", pengaturan(5), HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Delivery Date", pengaturan(10), HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Due Date", pengaturan(10), HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Invoice Number", pengaturan(5), HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("DP Receipt", pengaturan(5), HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Status Billing", pengaturan(5), HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Note", pengaturan(5), HorizontalAlignment.Left)

        Me.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function
    ''' <summary>
    ''' Converts a percentage of the ListView width into pixels, truncating with Int. A width of 815
    ''' and persen 5 gives 815 × 5 / 100 = 40.75, which becomes 40.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        Return CInt(Int(Me.ListView1.Width * persen / 100))
    End Function
    ''' <summary>
    ''' The first pipe-separated field of the main menu item's Tag controls the print button: "0"
    ''' disables Button2 and any other value enables it.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem75.Tag, "|")(0) = "0" Then
            Me.Button2.Enabled = False
        Else
            Me.Button2.Enabled = True
        End If
    End Function
    ''' <summary>
    ''' Resets paging to the first page and shows "0 - 0 dari 0" until a search runs. The status
    ''' combo starts at Process with Tag "0", matching the mapping in its SelectedIndexChanged
    ''' handler. ComboBox1 and ComboBox2 must hold at least one item, because Items(0) is read here.
    ''' </summary>
    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0" & " - " & "0" & " dari " & "0"
        ToolStripComboBox1.Text = "Process"
        ToolStripComboBox1.Tag = "0"
        ToolStripComboBox2.Text = "Existing"
        ComboBox1.Text = ComboBox1.Items(0).ToString
        ComboBox2.Text = ComboBox2.Items(0).ToString

        Me.DateTimePicker1.Value = Now()
        Me.DateTimePicker1.Visible = True
        Me.DateTimePicker1.Format = DateTimePickerFormat.Custom
        Me.DateTimePicker1.CustomFormat = "dd/MM/yyyy"

        Me.DateTimePicker2.Value = Now()
        Me.DateTimePicker2.Visible = True
        Me.DateTimePicker2.Format = DateTimePickerFormat.Custom
        Me.DateTimePicker2.CustomFormat = "dd/MM/yyyy"

        ' ADM users get the branch picker, filled by cek_branc; kode_branc stays empty until they
        ' choose a branch, so their searches have no branch filter at first. Other users are tied
        ' to the branch code in the status label Tag.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Me.Label4.Visible = True
            Me.ComboBox3.Visible = True
            cek_branc()
        Else
            Me.Label4.Visible = False
            Me.ComboBox3.Visible = False
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If

        DataGrid_datafield()
        autorisasi_user()
        logging("Open form of report post of billing")
    End Sub

    ''' <summary>
    ''' Runs one query on a fresh connection: it closes conn, calls konek_database, which re-reads
    ''' the connection file, and opens conn again on every call. jenis_query selects the mode:
    ''' "select" fills the list, "count" returns the total, "navigasi" updates paging controls, and
    ''' anything else only executes. The result is "done", or "fail" when the connection cannot be
    ''' made; in "count" mode Str gives the number with a leading space for non-negative values,
    ''' such as " 42".
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String

        Dim hasil As String = ""
        Dim sqlcommand As MySqlCommand
        Dim rd As MySqlDataReader
        Dim status As String = ""

        conn.Close()

        If konek_database() = True Then
            conn.Open()
            sqlcommand = New MySqlCommand(commandsql, conn)
            Select Case jenis_query

                Case "select"
                    ' The list is cleared first so that only the rows of the current page are
                    ' shown.
                    ListView1.Items.Clear()

                    rd = sqlcommand.ExecuteReader
                    Dim i As Integer = 0
                    Dim tgl As Date
                    Do While rd.Read
                        ' Columns are read by name, so the query must return every named column;
                        ' both search handlers use select *.
                        item = ListView1.Items.Add(rd.GetString("no_order"))
                        item.SubItems.Add(rd.GetString("deliveryman_code"))
                        ' Names are not stored in billing: the code is looked up with
                        ' deliveryman_detail, and field 1 of its pipe-separated result is shown.
                        ' The helper and warehouse names below are read the same way.
                        item.SubItems.Add(Split(deliveryman_detail(rd.GetString("deliveryman_code")), "|")(1))
                        item.SubItems.Add(rd.GetString("helper_code"))

                        item.SubItems.Add(Split(helper_detail(rd.GetString("helper_code")), "|")(1))
                        item.SubItems.Add(rd.GetString("warehouse_code"))

                        item.SubItems.Add(Split(warehouse_detail(rd.GetString("warehouse_code")), "|")(1))
                        item.SubItems.Add(rd.GetString("truck_number"))

                        item.SubItems.Add(rd.GetString("no_spb"))
                        item.SubItems.Add(rd.GetString("no_ro"))
                        ' Dates are read as strings, parsed with CDate and shown as dd/MM/yyyy,
                        ' matching the date picker format.
                        tgl = CDate(rd.GetString("deli_date"))
                        item.SubItems.Add(Format(tgl, "dd/MM/yyyy"))

                        tgl = CDate(rd.GetString("due_date"))
                        item.SubItems.Add(Format(tgl, "dd/MM/yyyy"))
                        item.SubItems.Add(rd.GetString("invoice_number"))
                        item.SubItems.Add(rd.GetString("dp_receipt"))

                        ' Status codes 0 to 4 become Process, Accept, Reject, Cancel and Posting.
                        ' For any other code no cell is added here, so the note that follows lands
                        ' in the Status Billing column.
                        If rd.GetString("status_billing") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf rd.GetString("status_billing") = "1" Then
                            item.SubItems.Add("Accept")
                        ElseIf rd.GetString("status_billing") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf rd.GetString("status_billing") = "3" Then
                            item.SubItems.Add("Cancel")
                        ElseIf rd.GetString("status_billing") = "4" Then
                            item.SubItems.Add("Posting")
                        End If
                        item.SubItems.Add(rd.GetString("note"))

                        ' The row's first column is kept in the Tag. Because the list was cleared
                        ' and i counts the rows added, Items(i) is the same item, and even rows
                        ' get the Lavender background.
                        item.Tag = rd.GetString(0)
                        ListView1.Items(i).Tag = rd.GetString(0)
                        If (i Mod 2) = 0 Then
                            ListView1.Items(i).BackColor = Color.Lavender
                        Else
                            ListView1.Items(i).BackColor = Color.White
                        End If
                        i = i + 1

                    Loop
                    rd.Close()
                    sqlcommand.Dispose()

                    hasil = "done"

                Case "count"
                    ' ExecuteScalar returns the count as an object, which is converted to Integer
                    ' on assignment to jumlah_record.
                    jumlah_record = sqlcommand.ExecuteScalar
                    hasil = Str(jumlah_record)
                    sqlcommand.Dispose()
                ' Reads the total and sets the label "first - last dari total" plus the four
                ' paging buttons. With 250 rows the first page shows "1 - 100 dari 250" with only
                ' next and last enabled; at offset 100 and end 200 it shows "101 - 200 dari 250"
                ' with all enabled; at offset 200 and end 250 it shows "201 - 250 dari 250" with
                ' only first and previous enabled.
                Case "navigasi"
                    jumlah_record = sqlcommand.ExecuteScalar
                    ' Covers an empty result, where a total of 0 shows "0 - 0 dari 0", and any
                    ' offset at or past the total. All buttons are disabled.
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
                    sqlcommand.Dispose()
                    hasil = "done"
                ' Any other mode executes the statement and closes the reader without reading
                ' rows.
                Case Else
                    rd = sqlcommand.ExecuteReader
                    rd.Close()
                    sqlcommand.Dispose()
                    hasil = "done"
            End Select
            conn.Close()
            ' Both connections are closed after every successful call, so no reader or connection
            ' stays open between calls.
            conn2.Close()


        Else

            hasil = "fail"
        End If
        Return hasil
    End Function

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Builds the list filter and shows the first page. Each part is appended with " and " only
    ''' when syarat already holds text, which keeps the clause well formed whichever parts are
    ''' empty. cek_combobox returns the SQL and Crystal parts joined by vbNullChar, and only part 0
    ''' is used here.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'reset limit
        Dim syarat As String = ""
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        limit_awal = 0
        syarat = syarat & Split(cek_combobox("1"), vbNullChar)(0)
        If syarat = "" Then
            syarat = syarat & Split(cek_combobox("2"), vbNullChar)(0)
        Else
            If Split(cek_combobox("2"), vbNullChar)(0) <> "" Then
                syarat = syarat + " and " + Split(cek_combobox("2"), vbNullChar)(0)
            End If
        End If

        ' The date filter applies only when both pickers are checked; their ValueChanged handlers
        ' keep the two check boxes in step.
        If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                ' A start later than the end is rejected only when the two fall on different days,
                ' so the same day with a later time on the first picker passes.
                If DateTimePicker1.Value > DateTimePicker2.Value Then

                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then
                    Else
                        MsgBox("Please Check Deli Date Period (The first date is greater than the second date)")
                        Exit Sub
                    End If
                End If
            End If
            If syarat = "" Then
                ' Both ends use .Date, so toSQLDate turns them into "yyyy-MM-dd 00:00:00" and the
                ' range is compared against midnight of each chosen day.
                syarat = syarat & " deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            Else
                syarat = syarat & " and deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            End If
        End If

        ' Tag "4" stands for All, so no status condition is added; the string Tag is converted for
        ' the numeric comparison with 4.
        If ToolStripComboBox1.Tag <> 4 Then
            If syarat = "" Then
                syarat = syarat & " status_billing = '" & ToolStripComboBox1.Tag & "'"
            Else
                syarat = syarat & " and status_billing = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If

        If kode_branc <> "" Then
            If syarat = "" Then
                ' The branch code is escaped and used as a prefix match, so code X matches sales
                ' order numbers that start with "X-".
                syarat = syarat & " nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc) & "-%'"
            Else
                syarat = syarat & " and nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc) & "-%'"
            End If
        End If

        DataGrid_datafield()
        If syarat <> "" Then
            syarat = " where " & syarat
        End If

        ' "Existing" searches billing and any other choice searches billing_backup. The first page
        ' is read with LIMIT 0,100, and the count then runs with the same WHERE so the label and
        ' buttons match the rows shown.
        If ToolStripComboBox2.Text = "Existing" Then
            commandsql_umum = "select * from billing " & syarat + " order by no_order,deli_date asc "
            Dim commandsql As String = commandsql_umum + " limit " & limit_awal & "," & interval

            If execute_commandsql(commandsql, "select", "") = "done" Then
            End If
            commandsql_umumqount = "select count(*) from billing " & syarat + " order by no_order,deli_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
            commandsql_umum = "select * from billing_backup " & syarat + " order by no_order,deli_date asc "
            Dim commandsql As String = commandsql_umum + " limit " & limit_awal & "," & interval

            If execute_commandsql(commandsql, "select", "") = "done" Then
            End If
            commandsql_umumqount = "select count(*) from billing_backup " & syarat + " order by no_order,deli_date asc "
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
    ''' Repeats the Button1 search and then prints the same filter. Alongside syarat it builds
    ''' syarat_crystal in Crystal Reports formula syntax, with {billing.field} names, * as the LIKE
    ''' wildcard and CDate for dates. Search choices by name return no Crystal part, so those
    ''' filters narrow the list but add nothing to the report formula.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'reset limit
        Dim syarat As String = ""
        Dim syarat_crystal As String = ""
        Dim commandsql As String
        Dim commandsql_qcrystal As String
        Dim order_by As String = "1"
        Dim nama_branc As String

        limit_awal = 0
        limit_akhir = interval

        conn.Close()
        limit_awal = 0
        nama_branc = ""

        ' nama_branc is printed in the report header: ADM users get the chosen branch name, and
        ' other users get the text after " : " in the status label.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            nama_branc = ComboBox3.Text
        Else
            nama_branc = Split(Menu_Utama.ToolStripStatusLabel5.Text, " : ")(1)
        End If
        syarat = syarat & Split(cek_combobox("1"), vbNullChar)(0)
        syarat_crystal = syarat_crystal & Split(cek_combobox("1"), vbNullChar)(1)

        If syarat = "" Then
            syarat = syarat & Split(cek_combobox("2"), vbNullChar)(0)
            syarat_crystal = syarat_crystal & Split(cek_combobox("2"), vbNullChar)(1)
        Else
            If Split(cek_combobox("2"), vbNullChar)(0) <> "" Then
                syarat = syarat + " and " + Split(cek_combobox("2"), vbNullChar)(0)
                ' The Crystal parts are joined with " and " only when both sides hold text,
                ' because a box can have an SQL part with an empty Crystal part.
                syarat_crystal = syarat_crystal & If(syarat_crystal = "" Or Split(cek_combobox("2"), vbNullChar)(1) = "", "", " and ") & Split(cek_combobox("2"), vbNullChar)(1)
            End If
        End If

        If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then

                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then
                    Else
                        MsgBox("Please Check Deli Date Period (The first date is greater than the second date)")
                        Exit Sub
                    End If
                End If
            End If

            If syarat = "" Then
                syarat = syarat & " deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                ' The Crystal form wraps the same "yyyy-MM-dd 00:00:00" strings in CDate so that
                ' the report compares dates rather than text.
                syarat_crystal = syarat_crystal & " {billing.deli_date} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {billing.deli_date} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"
            Else
                syarat = syarat & " and deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                syarat_crystal = syarat_crystal & If(syarat_crystal = "", " ", " and ") & "{billing.deli_date} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {billing.deli_date} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"
            End If
        End If

        If ToolStripComboBox1.Tag <> 4 Then
            If syarat = "" Then
                syarat = syarat & " status_billing = '" & ToolStripComboBox1.Tag & "'"
                syarat_crystal = syarat_crystal & " {billing.status_billing} = '" & ToolStripComboBox1.Tag & "'"
            Else
                syarat = syarat & " and status_billing = '" & ToolStripComboBox1.Tag & "'"
                syarat_crystal = syarat_crystal & If(syarat_crystal = "", " ", " and ") & "{billing.status_billing} = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If

        If kode_branc <> "" Then
            If syarat = "" Then
                syarat = syarat & " nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc) & "-%'"
                syarat_crystal = syarat_crystal & " {billing.nomor_sales_order} like '" & kode_branc & "-*'"
            Else
                syarat = syarat & " and nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc) & "-%'"
                syarat_crystal = syarat_crystal & If(syarat_crystal = "", " ", " and ") & "{billing.nomor_sales_order} like '" & kode_branc & "-*'"
            End If
        End If

        DataGrid_datafield()
        If syarat <> "" Then
            syarat = " where " & syarat
        End If

        If ToolStripComboBox2.Text = "Existing" Then
            commandsql_umum = "select * from billing " & syarat + " order by no_order,deli_date asc "
            commandsql = commandsql_umum + " limit " & limit_awal & "," & interval

            If execute_commandsql(commandsql, "select", "") = "done" Then
            End If
            commandsql_umumqount = "select count(*) from billing " & syarat + " order by no_order,deli_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
            ' Only the Crystal formula goes to the report; the SQL string serves the on-screen
            ' list alone.
            commandsql_qcrystal = syarat_crystal

            order_by = "4"

            ' The choice dialog sets value to "1" for the summary report and "2" for the detail
            ' report; an empty value skips printing. form_cetak.Tag carries title, report file
            ' path, formula, order_by and header text, separated by pipes, in that order.
            Dim form_pilihan_cetak As New pilihan_cetak
            form_pilihan_cetak.RadioButton1.Text = "Not Show Detail"
            form_pilihan_cetak.RadioButton2.Text = "Show Detail"
            form_pilihan_cetak.ShowDialog()
            If form_pilihan_cetak.value <> "" Then
                If form_pilihan_cetak.value = "1" Then
                    form_cetak.Tag = "Print Of Billing|" + App_Path() + "billing_cetak.rpt" + "|" & commandsql_qcrystal & "|" & order_by & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                ElseIf form_pilihan_cetak.value = "2" Then
                    form_cetak.Tag = "Print Of Billing|" + App_Path() + "billing_cetak_detail.rpt" + "|" & commandsql_qcrystal & "|" & order_by & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                End If
                form_cetak.ShowDialog()
            End If
        Else
            commandsql_umum = "select * from billing_backup " & syarat + " order by no_order,deli_date asc "
            commandsql = commandsql_umum + " limit " & limit_awal & "," & interval

            If execute_commandsql(commandsql, "select", "") = "done" Then
            End If
            commandsql_umumqount = "select count(*) from billing_backup " & syarat + " order by no_order,deli_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
            commandsql_qcrystal = syarat_crystal

            order_by = "4"

            Dim form_pilihan_cetak As New pilihan_cetak
            form_pilihan_cetak.RadioButton1.Text = "Not Show Detail"
            form_pilihan_cetak.RadioButton2.Text = "Show Detail"
            form_pilihan_cetak.ShowDialog()
            If form_pilihan_cetak.value <> "" Then
                If form_pilihan_cetak.value = "1" Then
                    form_cetak.Tag = "Print Of Billing|" + App_Path() + "billing_cetak.rpt" + "|" & commandsql_qcrystal & "|" & order_by & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                ElseIf form_pilihan_cetak.value = "2" Then
                    form_cetak.Tag = "Print Of Billing|" + App_Path() + "billing_cetak_detail.rpt" + "|" & commandsql_qcrystal & "|" & order_by & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                End If
                form_cetak.ShowDialog()
            End If
        End If

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Steps back one page, never below offset 0. From offset 200 it moves to 100 with end 200,
    ''' then reruns the page select and the count with the stored query strings.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click


        Dim commandsql As String
        If (limit_awal - interval) >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If

        commandsql = commandsql_umum + " limit " & limit_awal & "," & interval

        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Advances a full page while one fits within the total; otherwise the end becomes the total.
    ''' With 250 rows, offset 0 end 100 becomes 100 and 200, and the next click, since 300 exceeds
    ''' 250, gives offset 200 and end 250. The branch relies on jumlah_record from the last navigasi
    ''' run.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click


        Dim commandsql As String
        If (limit_akhir + interval) <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval

        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        commandsql = commandsql_umum + " limit " & limit_awal & "," & interval

        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' After the reset limit_akhir equals interval, so LIMIT 0,100 returns the first page.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click

        limit_awal = 0
        limit_akhir = interval
        Dim commandsql As String


        commandsql = commandsql_umum + " limit " & limit_awal & "," & limit_akhir

        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        ' The offset for the last page is count - 1 rounded down to a multiple of the page size,
        ' so 250 rows start at 200. The second LIMIT number here is a row count, not an end, and
        ' asking for 250 rows from offset 200 still returns only the 50 that remain.
        If jumlah_record - interval > 0 Then
            ' With 300 rows: (300 - 1) - (299 Mod 100) = 299 - 99 = 200, so the last page starts
            ' at row 201. With exactly 100 rows, 100 - 100 is not above 0 and the offset stays 0.
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)

        Else
            limit_awal = 0
        End If

        ' Setting the end to the total makes navigasi show "201 - 300 dari 300" for 300 rows and
        ' turn off next and last.
        limit_akhir = jumlah_record
        Dim commandsql As String


        commandsql = commandsql_umum + " limit " & limit_awal & "," & limit_akhir

        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Returns the sql condition and the crystal condition for search box 1 or 2, joined by
    ''' vbNullChar. Both parts are empty when the box is blank or holds only spaces.
    ''' </summary>
    Public Function cek_combobox(ByVal no_combo As String) As String
        ' Each field choice turns the typed text into a contains match: the SQL side uses '%text%'
        ' escaped with MySqlHelper.EscapeString, and the Crystal side uses '*text*' with single
        ' quotes doubled. Name choices match codes through a subquery on the deliveryman, helper
        ' or warehouse table and leave the Crystal part empty. A choice that matches no branch
        ' leaves both parts empty.
        Dim syarat As String = ""
        Dim crystal As String = ""
        Dim combo As String
        Select Case no_combo
            Case "1"
                If Len(Replace(TextBox1.Text, " ", "")) <> 0 Then
                    combo = ComboBox1.Text
                    If combo = "Order No" Then
                        syarat = "no_order like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                        crystal = "{billing.no_order} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf combo = "Deliveryman Code" Then
                        syarat = "deliveryman_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                        crystal = "{billing.deliveryman_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf combo = "Deliveryman Name" Then
                        syarat = "deliveryman_code = any (select deliveryman_code from deliveryman where deliveryman_name like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                    ElseIf combo = "Helper Code" Then
                        syarat = "helper_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                        crystal = "{billing.helper_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf combo = "Helper Name" Then
                        syarat = "helper_code = any (select helper_code from helper where helper_name like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                    ElseIf combo = "Warehouse Code" Then
                        syarat = "warehouse_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                        crystal = "{billing.warehouse_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf combo = "Warehouse Name" Then
                        syarat = "warehouse_code = any (select warehouse_code from warehouse where warehouse_name like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                    ElseIf combo = "Truck Number" Then
                        syarat = "truck_number like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                        crystal = "{billing.truck_number} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf combo = "No SPB" Then
                        syarat = "no_spb like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                        crystal = "{billing.no_spb} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf combo = "No RO" Then
                        syarat = "no_ro like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                        crystal = "{billing.no_ro} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf combo = "Invoice Number" Then
                        syarat = "invoice_number like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                        crystal = "{billing.invoice_number} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf combo = "DP Receipt" Then
                        syarat = "dp_receipt like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                        crystal = "{billing.dp_receipt} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf combo = "SP Status" Then
                        ' The typed text is compared, ignoring case, as a substring of each status
                        ' word, and every match is ORed. Typing "c" matches Process, Accept and
                        ' Cancel, giving " status_billing = '0' or status_billing = '1' or
                        ' status_billing = '3'".
                        If LCase("Process").Contains(LCase(TextBox1.Text)) Then
                            syarat = " status_billing = '0'"
                            crystal = "{billing.status_billing} = '0'"
                        End If
                        If LCase("Accept").Contains(LCase(TextBox1.Text)) Then
                            If syarat = "" Then
                                syarat = "status_billing = '1'"
                                crystal = "{billing.status_billing} = '1'"
                            Else
                                syarat = syarat & " or status_billing = '1'"
                                crystal = crystal & " or {billing.status_billing} = '1'"
                            End If

                        End If
                        If LCase("Reject").Contains(LCase(TextBox1.Text)) Then
                            If syarat = "" Then
                                syarat = "status_billing = '2'"
                                crystal = "{billing.status_billing} = '2'"
                            Else
                                syarat = syarat & " or status_billing = '2'"
                                crystal = crystal & " or {billing.status_billing} = '2'"
                            End If

                        End If
                        If LCase("Cancel").Contains(LCase(TextBox1.Text)) Then
                            If syarat = "" Then
                                syarat = "status_billing = '3'"
                                crystal = "{billing.status_billing} = '3'"
                            Else
                                syarat = syarat & " or status_billing = '3'"
                                crystal = crystal & " or {billing.status_billing} = '3'"
                            End If
                        End If
                        If LCase("Posting").Contains(LCase(TextBox1.Text)) Then
                            If syarat = "" Then
                                syarat = "status_billing = '4'"
                                crystal = "{billing.status_billing} = '4'"
                            Else
                                syarat = syarat & " or status_billing = '4'"
                                crystal = crystal & " or {billing.status_billing} = '4'"
                            End If
                        End If
                    End If

                End If
            ' Same mapping for the second search box, reading TextBox2 and ComboBox2.
            Case "2"
                If Len(Replace(TextBox2.Text, " ", "")) <> 0 Then
                    combo = ComboBox2.Text
                    If combo = "Order No" Then
                        syarat = "no_order like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                        crystal = "{billing.no_order} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf combo = "Deliveryman Code" Then
                        syarat = "deliveryman_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                        crystal = "{billing.deliveryman_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf combo = "Deliveryman Name" Then
                        syarat = "deliveryman_code = any (select deliveryman_code from deliveryman where deliveryman_name like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                    ElseIf combo = "Helper Code" Then
                        syarat = "helper_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                        crystal = "{billing.helper_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf combo = "Helper Name" Then
                        syarat = "helper_code = any (select helper_code from helper where helper_name like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                    ElseIf combo = "Warehouse Code" Then
                        syarat = "warehouse_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                        crystal = "{billing.warehouse_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf combo = "Warehouse Name" Then
                        syarat = "warehouse_code = any (select warehouse_code from warehouse where warehouse_name like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                    ElseIf combo = "Truck Number" Then
                        syarat = "truck_number like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                        crystal = "{billing.truck_number} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf combo = "No SPB" Then
                        syarat = "no_spb like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                        crystal = "{billing.no_spb} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf combo = "No RO" Then
                        syarat = "no_ro like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                        crystal = "{billing.no_ro} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf combo = "Invoice Number" Then
                        syarat = "invoice_number like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                        crystal = "{billing.invoice_number} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf combo = "DP Receipt" Then
                        syarat = "dp_receipt like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                        crystal = "{billing.dp_receipt} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf combo = "SP Status" Then
                        If LCase("Process").Contains(LCase(TextBox2.Text)) Then
                            syarat = " status_billing = '0'"
                            crystal = "{billing.status_billing} = '0'"
                        End If
                        If LCase("Accept").Contains(LCase(TextBox2.Text)) Then
                            If syarat = "" Then
                                syarat = "status_billing = '2'"
                                crystal = "{billing.status_billing} = '2'"
                            Else
                                syarat = syarat & " or status_billing = '2'"
                                crystal = crystal & " or {billing.status_billing} = '2'"
                            End If
                        End If
                        If LCase("Reject").Contains(LCase(TextBox2.Text)) Then
                            If syarat = "" Then
                                syarat = "status_billing = '2'"
                                crystal = "{billing.status_billing} = '2'"
                            Else
                                syarat = syarat & " or status_billing = '2'"
                                crystal = crystal & " or {billing.status_billing} = '2'"
                            End If
                        End If
                        If LCase("Cancel").Contains(LCase(TextBox2.Text)) Then
                            If syarat = "" Then
                                syarat = "status_billing = '3'"
                                crystal = "{billing.status_billing} = '3'"
                            Else
                                syarat = syarat & " or status_billing = '3'"
                                crystal = crystal & " or {billing.status_billing} = '3'"
                            End If
                        End If
                        If LCase("Posting").Contains(LCase(TextBox2.Text)) Then
                            If syarat = "" Then
                                syarat = "status_billing = '4'"
                                crystal = "{billing.status_billing} = '4'"
                            Else
                                syarat = syarat & " or status_billing = '4'"
                                crystal = crystal & " or {billing.status_billing} = '4'"
                            End If
                        End If
                    End If
                End If
        End Select

        ' vbNullChar separates the two parts. When both are empty the result is a lone separator,
        ' which still splits into two empty strings, so callers can always read index 0 and 1.
        Return syarat & vbNullChar & crystal
    End Function
    ''' <summary>
    ''' Formats a date as "yyyy-MM-dd HH:mm:ss" for MySQL, padding month, day, hour, minute and
    ''' second to two digits. Month 3, day 5 and hour 9 become "03", "05" and "09"; the year is used
    ''' as it is.
    ''' </summary>
    Function toSQLDate(ByVal dateInput As Object)
        Dim tahun, bulan, hari, jam, menit, detik As String
        Dim tglinput As Date

        tglinput = CDate(dateInput)

        tahun = Year(tglinput)
        bulan = Month(tglinput)
        hari = Microsoft.VisualBasic.Day(tglinput)
        jam = Hour(tglinput)
        menit = Minute(tglinput)
        detik = Second(tglinput)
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

        toSQLDate = tahun & "-" & bulan & "-" & hari & " " & jam & ":" & menit & ":" & detik

        Return toSQLDate
    End Function

    ''' <summary>
    ''' Keeps the two pickers' check boxes in step, so the search handlers see both checked or
    ''' neither and a date filter never has only one end.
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
    ''' Column widths depend on the list width, so a resize rebuilds the columns.
    ''' </summary>
    Private Sub report_sales_order_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Maps the status filter text to the Tag used in the WHERE clause: Process 0, Accept 1, Reject
    ''' 2, Cancel 3 and All 4. Any other text gives "0".
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        Dim combo As String = ToolStripComboBox1.Text
        If combo = "Process" Then
            ToolStripComboBox1.Tag = "0"
        ElseIf combo = "Accept" Then
            ToolStripComboBox1.Tag = "1"
        ElseIf combo = "Reject" Then
            ToolStripComboBox1.Tag = "2"
        ElseIf combo = "Cancel" Then
            ToolStripComboBox1.Tag = "3"
        ElseIf combo = "All" Then
            ToolStripComboBox1.Tag = "4"
        Else
            ToolStripComboBox1.Tag = "0"
        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox3 with an empty first entry and then every nama_cabang in master_cabang;
    ''' choosing the empty entry clears the branch filter. It opens conn directly, without
    ''' konek_database, so conn must already be able to open when the form loads.
    ''' </summary>
    Public Function cek_branc()
        Dim jumlah_branc As Integer = 0
        Dim commandsql As String
        Dim sqlcom As MySqlCommand
        Dim reader As MySqlDataReader

        conn.Open()

        commandsql = "select *from master_cabang"
        sqlcom = New MySqlCommand(commandsql, conn)

        ComboBox3.Items.Clear()

        reader = sqlcom.ExecuteReader
        ComboBox3.Items.Add("")
        Do While reader.Read
            ComboBox3.Items.Add(reader.GetString("nama_cabang"))
        Loop
        reader.Close()
        sqlcom.Dispose()
        conn.Close()
        Return True
    End Function

    ''' <summary>
    ''' An empty choice clears kode_branc. Otherwise the branch code is looked up by name with a
    ''' parameter: if several rows match, the last one read wins, and if none match, kode_branc
    ''' keeps its previous value.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim commandsql As String
        Dim sqlcom As MySqlCommand
        Dim reader As MySqlDataReader

        If ComboBox3.Text = "" Then
            kode_branc = ""
        Else
            conn.Open()

            commandsql = "select *from master_cabang where nama_cabang = @nama_cabang"
            sqlcom = New MySqlCommand(commandsql, conn)
            sqlcom.Parameters.AddWithValue("@nama_cabang", ComboBox3.Text)

            reader = sqlcom.ExecuteReader
            Do While reader.Read
                kode_branc = reader.GetString("kode_cabang")
            Loop
            reader.Close()
            sqlcom.Dispose()
            conn.Close()
        End If
    End Sub

End Class
