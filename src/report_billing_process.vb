' Shows billing rows from billing_pra or billing_pra_backup in a paged ListView and can send the
' same filter to a print form. Button1 and Button2 build one WHERE clause from two text searches
' (through cek_combobox), an optional delivery-date range, a status choice and a branch code. They
' store the full query in commandsql_umum and its count query in commandsql_umumqount, then call
' execute_commandsql twice: once to fill the list and once to refresh the page label and
' navigation buttons. The first, previous, next and last handlers reuse those stored queries and
' move the shared offsets limit_awal and limit_akhir in steps of interval, so a search must run
' before paging. Search text reaches MySQL through the shared parameter_pencarian dictionary,
' which execute_commandsql binds to every command it runs.
Imports MySql.Data.MySqlClient
Imports System.Collections.Generic

Public Class report_billing_process
    ''' <summary>
    ''' Base query text from the last search (select, where and order by, with no limit clause); the
    ''' paging handlers append their own limit clause to it.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Count query paired with commandsql_umum. It runs in "navigasi" mode after each page load to
    ''' refresh jumlah_record, the page label and the buttons.
    ''' </summary>
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' Zero-based row offset of the current page, used directly as the first number of the MySQL
    ''' limit clause.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' End position of the current page: offset plus page size, or the total on the last page. The
    ''' navigation logic compares it with jumlah_record to decide which buttons stay enabled.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total number of matching rows, set by the "count" and "navigasi" cases of execute_commandsql
    ''' and read by next1 and last1.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size in rows; the offsets move in steps of this value.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Row being filled while execute_commandsql reads results.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' Branch code used as a prefix filter on nomor_sales_order; an empty value means no branch
    ''' filter.
    ''' </summary>
    Dim kode_branc As String
    Dim parameter_pencarian As New Dictionary(Of String, String)

    ''' <summary>
    ''' Returns False when cek_file_koneksi reports no file, when baca_file_koneksi returns "rusak",
    ''' or when connect_database1 fails; otherwise returns True.
    ''' </summary>
    Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                konek_database = False
            Else
                Dim password, port, server, username As String
                ' The text returned by baca_file_koneksi is split on "|", and fields 1 to 4 are
                ' taken as server, username, password and port. Field 0 is not used here, and the
                ' text must hold at least five fields or the index fails.
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)

                If connect_database1(server, username, password, port) = True Then
                    konek_database = True
                Else
                    konek_database = False
                End If
            End If
        Else
            konek_database = False
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the sixteen ListView columns in the order execute_commandsql adds sub-items, with
    ''' widths given as a percentage of the current ListView width. The column order must stay in
    ''' step with the SubItems.Add sequence, or values land under the wrong headers.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        ListView1.Columns.Clear()

        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True

        ' The percentages add up to 105, so together the columns are slightly wider than the list
        ' itself.
        ListView1.Columns.Add("No Order", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Deliveryman Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Deliveryman Name", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Helper Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Helper Name", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Warehouse Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Warehouse Name", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Truck Number", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("No SPB", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("No RO", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Delivery Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Due Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Invoice Number", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("DP Receipt", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Status Billing", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Note", pengaturan(5), HorizontalAlignment.Left)


        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function
    ''' <summary>
    ''' Converts a percentage into pixels of the ListView width, truncated by Int; with a width of
    ''' 805, pengaturan(10) gives Int(80.5) = 80.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' Enables Button2, which opens the print form, unless the first "|" field of the tag on
    ''' Menu_Utama.ButtonItem74 is "0".
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(CType(Menu_Utama.ButtonItem74.Tag, String), "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If
    End Function
    ''' <summary>
    ''' Resets paging to the first page, sets default filter values and date formats, picks branch
    ''' handling from the user level on Menu_Utama, then builds the columns.
    ''' </summary>
    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        limit_awal = 0
        limit_akhir = interval

        ToolStripLabel1.Text = "0 - 0 dari 0"

        ' The status filter starts at Process. Tag "0" is the status_billing value that the
        ' searches use, and ToolStripComboBox1_SelectedIndexChanged keeps it in step with the
        ' text.
        ToolStripComboBox1.Text = "Process"
        ToolStripComboBox1.Tag = "0"
        ' "Existing" selects the billing_pra table; any other text makes the searches use
        ' billing_pra_backup.
        ToolStripComboBox2.Text = "Existing"

        ' Both search-field combos start on their first item, so each needs at least one item in
        ' its list.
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

        ' Users whose status tag is "ADM" pick a branch from ComboBox3, which cek_branc fills with
        ' a blank first entry so that no branch filter applies at first. All other users are fixed
        ' to the branch code held in that tag.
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

        logging("Open form of report billing process")

        autorisasi_user()
    End Sub

    ''' <summary>
    ''' Runs one command and returns "done", or "fail" when konek_database fails. jenis_query picks
    ''' the mode: "select" fills ListView1, "count" returns the total through Str (which puts a
    ''' leading space before a non-negative number, e.g. " 42"), "navigasi" stores the total and
    ''' updates the label and buttons, and any other value just executes the command.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        execute_commandsql = ""

        ' Closing first means the Open below starts from a closed connection, even if an earlier
        ' call left it open.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            Dim cmd As New MySqlCommand(commandsql, conn)
            ' Every stored search parameter is bound, whether or not this query text refers to it.
            For Each parameter As KeyValuePair(Of String, String) In parameter_pencarian
                cmd.Parameters.AddWithValue(parameter.Key, parameter.Value)
            Next
            Select Case jenis_query
                Case "select"
                    ' Clearing first keeps the row index i below equal to each item's position in
                    ' the list.
                    ListView1.Items.Clear()

                    Dim rd As MySqlDataReader
                    rd = cmd.ExecuteReader
                    Dim i As Integer = 0
                    Dim tgl_deli As Date
                    Do While rd.Read = True
                        item = ListView1.Items.Add((rd.GetString("no_order")))

                        item.SubItems.Add((rd.GetString("deliveryman_code")))
                        ' Names come from deliveryman_detail, helper_detail and warehouse_detail.
                        ' Each result is split on "|" and field 1 is shown, so each must return at
                        ' least two fields.
                        item.SubItems.Add((Split(deliveryman_detail(rd.GetString("deliveryman_code")), "|")(1)))
                        item.SubItems.Add((rd.GetString("helper_code")))
                        item.SubItems.Add((Split(helper_detail(rd.GetString("helper_code")), "|")(1)))
                        item.SubItems.Add((rd.GetString("warehouse_code")))
                        item.SubItems.Add((Split(warehouse_detail(rd.GetString("warehouse_code")), "|")(1)))
                        item.SubItems.Add((rd.GetString("truck_number")))
                        item.SubItems.Add((rd.GetString("no_spb")))
                        item.SubItems.Add((rd.GetString("no_ro")))

                        ' The column text is converted to Date by implicit conversion and then
                        ' shown as dd/MM/yyyy; the same variable is reused for the due date.
                        tgl_deli = rd.GetString("deli_date")
                        item.SubItems.Add(Format(tgl_deli, "dd/MM/yyyy"))
                        tgl_deli = rd.GetString("due_date")
                        item.SubItems.Add(Format(tgl_deli, "dd/MM/yyyy"))

                        item.SubItems.Add((rd.GetString("invoice_number")))
                        item.SubItems.Add((rd.GetString("dp_receipt")))

                        ' status_billing codes 0 to 4 are shown as Process, Accept, Reject, Cancel
                        ' and Posting, the same mapping that the status filters use.
                        If rd.GetString("status_billing") = "0" Then
                            item.SubItems.Add(("Process"))
                        ElseIf rd.GetString("status_billing") = "1" Then
                            item.SubItems.Add(("Accept"))
                        ElseIf rd.GetString("status_billing") = "2" Then
                            item.SubItems.Add(("Reject"))
                        ElseIf rd.GetString("status_billing") = "3" Then
                            item.SubItems.Add(("Cancel"))
                        ElseIf rd.GetString("status_billing") = "4" Then
                            item.SubItems.Add(("Posting"))
                        End If
                        item.SubItems.Add((rd.GetString("note")))

                        ' The value of the first result column is kept as the row tag.
                        item.Tag = rd.GetString(0)
                        ListView1.Items(i).Tag = rd.GetString(0)

                        ' Even rows get Lavender and odd rows get White, giving alternating bands.
                        If i Mod 2 = 0 Then
                            ListView1.Items(i).BackColor = Color.Lavender
                        Else
                            ListView1.Items(i).BackColor = Color.White
                        End If
                        i = i + 1
                    Loop
                    rd.Close()
                    cmd.Dispose()
                    execute_commandsql = "done"
                Case "count"
                    ' The scalar count is stored in jumlah_record so that next1 and last1 can use
                    ' it later.
                    jumlah_record = cmd.ExecuteScalar
                    execute_commandsql = Str(jumlah_record)

                    cmd.Dispose()
                Case "navigasi"

                    ' The branches below choose the label text "first - last dari total" and the
                    ' enabled buttons from jumlah_record, limit_awal, limit_akhir and interval.
                    jumlah_record = cmd.ExecuteScalar

                    ' No rows on this page: with a total of 0 and offset 0, the label reads "0 - 0
                    ' dari 0" and all four buttons are off.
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
                    cmd.Dispose()
                    execute_commandsql = "done"
                ' Other query kinds run through a reader that is closed at once; no rows are read.
                Case Else
                    Dim rd As MySqlDataReader
                    rd = cmd.ExecuteReader
                    rd.Close()
                    cmd.Dispose()
                    execute_commandsql = "done"
            End Select
            conn.Close()
            conn2.Close()
        Else
            execute_commandsql = "fail"
        End If
    End Function


    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Runs a fresh search. It resets to the first page, combines the filters into one WHERE
    ''' clause, stores the base and count queries for the paging buttons, then fills the list and
    ''' updates navigation.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim pencarian As String = ""
        Dim commandsql As String
        limit_awal = 0
        limit_akhir = interval

        conn.Close()

        limit_awal = 0
        ' cek_combobox returns "sql|formula", and only the SQL part (field 0) is used here. The
        ' second search is joined with " and " only when the first produced a condition, so either
        ' box can be used alone.
        pencarian &= Split(cek_combobox("1"), "|")(0)
        If pencarian = "" Then
            pencarian &= Split(cek_combobox("2"), "|")(0)
        Else
            If Not Split(cek_combobox("2"), "|")(0) = "" Then
                pencarian &= " and " & Split(cek_combobox("2"), "|")(0)
            End If

        End If

        ' The date range applies only when both pickers are checked; their ValueChanged handlers
        ' keep the checked states together.
        If DateTimePicker1.Checked And DateTimePicker2.Checked Then
            If DateTimePicker1.Value <> DateTimePicker2.Value Then


                ' A start later than the end stops the search, unless both fall on the same day,
                ' so a later time on the same date is accepted.
                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                    Else
                        MsgBox("Please Check Deli Date Period (The first date is greater than the second date)")
                        Exit Sub

                    End If

                End If
            End If
            If pencarian = "" Then
                ' toSQLDate receives only the Date part, so both bounds are written with 00:00:00
                ' as the time.
                pencarian &= " deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            Else
                pencarian &= " and deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            End If

        End If

        ' Tag "4" is the All choice and adds no status condition; any other tag filters on that
        ' status_billing code.
        If Not ToolStripComboBox1.Tag = 4 Then
            If pencarian = "" Then
                pencarian &= " status_billing = '" & ToolStripComboBox1.Tag & "'"

            Else
                pencarian &= " and status_billing = '" & ToolStripComboBox1.Tag & "'"

            End If
        End If


        ' A branch code keeps only sales order numbers that start with the code followed by a
        ' hyphen.
        If Not kode_branc = "" Then
            If pencarian = "" Then
                pencarian &= " nomor_sales_order like '" & kode_branc & "-%'"
            Else
                pencarian &= " and nomor_sales_order like '" & kode_branc & "-%'"
            End If
        End If

        DataGrid_datafield()
        ' The where keyword is added only when some condition exists, so a search with no filters
        ' lists every row.
        If Not pencarian = "" Then
            pencarian = " where " & pencarian
        End If

        ' Both branches store the query without a limit clause in commandsql_umum, so the paging
        ' handlers can reuse it on the same table.
        If ToolStripComboBox2.Text = "Existing" Then
            commandsql_umum = "select * from billing_pra " & pencarian & " order by no_order,deli_date asc "
            ' The first page uses offset limit_awal (0) and interval rows.
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

            If execute_commandsql(commandsql, "select", "") = "done" Then

            End If
            commandsql_umumqount = "select count(*) from billing_pra " & pencarian & " order by no_order,deli_date asc "

            ' Runs after the select so that jumlah_record, the label and the buttons match the new
            ' filter.
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
            commandsql_umum = "select * from billing_pra_backup " & pencarian & " order by no_order,deli_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

            If execute_commandsql(commandsql, "select", "") = "done" Then

            End If
            commandsql_umumqount = "select count(*) from billing_pra_backup " & pencarian & " order by no_order,deli_date asc "

            execute_commandsql(commandsql_umumqount, "navigasi", "")
        End If

    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        If ListView1.Items.Count = 0 Then
            Exit Sub
        Else
            If ListView1.SelectedItems.Count = 0 Then

            Else

            End If
        End If
    End Sub


    ''' <summary>
    ''' Runs the same search as Button1 while also building pencarian_cr, the matching report
    ''' formula. It then opens form_cetak with the report details packed into its Tag.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim pencarian As String = ""
        Dim commandsql As String
        Dim pencarian_cr As String = ""
        Dim formula As String = ""
        ' Passed to the print form as the fourth "|" field of its tag.
        Dim des As String = "4"
        limit_awal = 0
        limit_akhir = interval

        conn.Close()

        limit_awal = 0
        pencarian &= Split(cek_combobox("1"), "|")(0)
        ' Field 1 of the cek_combobox result is the report-formula form of the same condition;
        ' name searches return an empty formula part.
        pencarian_cr &= Split(cek_combobox("1"), "|")(1)

        If pencarian = "" Then
            pencarian &= Split(cek_combobox("2"), "|")(0)
            pencarian_cr &= Split(cek_combobox("2"), "|")(1)

        Else
            If Not Split(cek_combobox("2"), "|")(0) = "" Then
                pencarian &= " and " & Split(cek_combobox("2"), "|")(0)
                ' The formula join adds " and " only when both formula parts are non-empty,
                ' because a name search can give an SQL condition with no formula counterpart.
                pencarian_cr &= If(pencarian_cr = "" Or Split(cek_combobox("2"), "|")(1) = "", "", " and ") & Split(cek_combobox("2"), "|")(1)
            End If
        End If


        If DateTimePicker1.Checked And DateTimePicker2.Checked Then
            If DateTimePicker1.Value <> DateTimePicker2.Value Then


                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                    Else
                        MsgBox("Please Check Deli Date Period (The first date is greater than the second date)")
                        Exit Sub

                    End If

                End If
            End If
            If pencarian = "" Then
                pencarian &= " deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                ' The report formula compares {billing_pra.deli_date} with CDate of the same date
                ' strings that the SQL uses.
                pencarian_cr &= " {billing_pra.deli_date} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {billing_pra.deli_date} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"

            Else
                pencarian &= " and deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                ' pencarian_cr can be empty while pencarian is not, after a name search, so " and
                ' " is added only when the formula already holds text; otherwise a leading space
                ' is used.
                pencarian_cr &= If(pencarian_cr = "", " ", " and ") & "{billing_pra.deli_date} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {billing_pra.deli_date} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"

            End If

        End If

        If Not ToolStripComboBox1.Tag = 4 Then
            If pencarian = "" Then
                pencarian &= " status_billing = '" & ToolStripComboBox1.Tag & "'"
                pencarian_cr &= " {billing_pra.status_billing} = '" & ToolStripComboBox1.Tag & "'"
            Else
                pencarian &= " and status_billing = '" & ToolStripComboBox1.Tag & "'"
                pencarian_cr &= If(pencarian_cr = "", " ", " and ") & "{billing_pra.status_billing} = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If

        If Not kode_branc = "" Then
            If pencarian = "" Then
                pencarian &= " nomor_sales_order like '" & kode_branc & "-%'"
                ' The Crystal pattern is the branch code followed by -*, as the SQL pattern's -%.
                pencarian_cr &= " {billing_pra.nomor_sales_order} like '" & kode_branc & "-*'"
            Else
                pencarian &= " and nomor_sales_order like '" & kode_branc & "-%'"
                pencarian_cr &= If(pencarian_cr = "", " ", " and ") & "{billing_pra.nomor_sales_order} like '" & kode_branc & "-*'"
            End If
        End If

        DataGrid_datafield()
        If Not pencarian = "" Then
            pencarian = " where " & pencarian
        End If

        ' Uses the same table choice as Button1; the listing is refreshed before the print form
        ' opens.
        If ToolStripComboBox2.Text = "Existing" Then
            commandsql_umum = "select * from billing_pra " & pencarian & " order by no_order,deli_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

            If execute_commandsql(commandsql, "select", "") = "done" Then

            End If
            commandsql_umumqount = "select count(*) from billing_pra " & pencarian & " order by no_order,deli_date asc "

            execute_commandsql(commandsql_umumqount, "navigasi", "")
            formula = pencarian_cr
            ' The tag carries five "|"-separated fields: title, report file path under App_Path,
            ' formula, des, and the status strip tag followed by the branch name in ComboBox3.
            ' ShowDialog waits until the print form closes.
            form_cetak.Tag = "Print Of Billing Proses|" & App_Path() & "billing_process_cetak.rpt" & "|" & formula & "|" & des & "|" & Menu_Utama.StatusStrip.Tag & " " & ComboBox3.Text
            form_cetak.ShowDialog()
        Else
            commandsql_umum = "select * from billing_pra_backup " & pencarian & " order by no_order,deli_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

            If execute_commandsql(commandsql, "select", "") = "done" Then

            End If
            commandsql_umumqount = "select count(*) from billing_pra_backup " & pencarian & " order by no_order,deli_date asc "

            execute_commandsql(commandsql_umumqount, "navigasi", "")
            formula = pencarian_cr
            form_cetak.Tag = "Print Of Billing Proses|" & App_Path() & "billing_process_cetak.rpt" & "|" & formula & "|" & des & "|" & Menu_Utama.StatusStrip.Tag & " " & ComboBox3.Text
            form_cetak.ShowDialog()
        End If

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Moves one page back, clamping at offset 0. Example: offset 200 becomes 100 with limit_akhir
    ''' 200, and offset 50 becomes 0 with limit_akhir 100. The rows and navigation are then reloaded
    ''' from the stored queries.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        If limit_awal - interval < 0 Then
            limit_awal = 0
            limit_akhir = interval
        Else
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        End If

        Dim commandsql As String
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

        execute_commandsql(commandsql, "select", "")

        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Moves one page forward. Example with 250 rows: from limit_akhir 100, the value 200 fits,
    ''' giving offset 100 and limit_akhir 200. From 200, the value 300 exceeds 250, so limit_akhir
    ''' is clamped to 250 and the offset steps to 200.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        If limit_akhir + interval > jumlah_record Then
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        Else
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        End If

        Dim commandsql As String
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

        execute_commandsql(commandsql, "select", "")

        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Returns to offset 0. The row count in the limit clause is limit_akhir, which equals interval
    ''' here.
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
    ''' The last page starts at total - 1 rounded down to a multiple of interval. For example, with
    ''' 250 rows the offset is 249 - 49 = 200 and limit_akhir becomes 250. The row count in the
    ''' limit clause is the total, which takes in whatever remains after the offset.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click

        ' Totals up to interval give offset 0: with 100 rows, 100 - 100 is not above 0; with 101
        ' rows the offset is 100.
        If jumlah_record - interval > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record

        Dim commandsql As String
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir

        execute_commandsql(commandsql, "select", "")

        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Function cek_combobox(ByVal no_combo As String) As String
        Dim hasil As String = ""
        Dim hasil_cr As String = ""
        Dim temp1, temp2 As String
        Select Case no_combo
            Case "1"
                If Not Len(Replace(TextBox1.Text, " ", "")) = 0 Then
                    ' The parameter value is stored before the field is checked, so it is set even
                    ' when the chosen field produces no condition.
                    parameter_pencarian("@cari1") = "%" & TextBox1.Text & "%"
                    temp1 = ComboBox1.Text
                    If temp1 = "Order No" Then
                        hasil = "no_order like @cari1"
                        hasil_cr = "{billing_pra.no_order} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf temp1 = "Deliveryman Code" Then
                        hasil = "deliveryman_code like @cari1"
                        hasil_cr = "{billing_pra.deliveryman_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf temp1 = "Deliveryman Name" Then
                        ' Name searches use a subquery to match codes whose master row has a
                        ' matching name, and they set no formula part.
                        hasil = "deliveryman_code = any (select deliveryman_code from deliveryman where deliveryman_name like @cari1)"
                    ElseIf temp1 = "Helper Code" Then
                        hasil = "helper_code like @cari1"
                        hasil_cr = "{billing_pra.helper_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf temp1 = "Helper Name" Then
                        hasil = "helper_code = any (select helper_code from helper where helper_name like @cari1)"
                    ElseIf temp1 = "Warehouse Code" Then
                        hasil = "warehouse_code like @cari1"
                        hasil_cr = "{billing_pra.warehouse_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf temp1 = "Warehouse Name" Then
                        hasil = "warehouse_code = any (select warehouse_code from warehouse where warehouse_name like @cari1)"
                    ElseIf temp1 = "Truck Number" Then
                        hasil = "truck_number like @cari1"
                        hasil_cr = "{billing_pra.truck_number} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf temp1 = "No SPB" Then
                        hasil = "no_spb like @cari1"
                        hasil_cr = "{billing_pra.no_spb} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf temp1 = "No RO" Then
                        hasil = "no_ro like @cari1"
                        hasil_cr = "{billing_pra.no_ro} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf temp1 = "Invoice Number" Then
                        hasil = "invoice_number like @cari1"
                        hasil_cr = "{billing_pra.invoice_number} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf temp1 = "DP Receipt" Then
                        hasil = "dp_receipt like @cari1"
                        hasil_cr = "{billing_pra.dp_receipt} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf temp1 = "SP Status" Then

                        ' SP Status treats the text as a case-insensitive part of each status word
                        ' and ORs together the codes that match. Example: "cel" appears only in
                        ' "cancel", giving status_billing = '3'; "e" appears in Process, Accept,
                        ' Reject and Cancel, giving four codes joined with or.
                        If LCase("Process").Contains(LCase(TextBox1.Text)) Then
                            hasil = " status_billing = '0'"
                            hasil_cr = "{billing_pra.status_billing} = '0'"
                        End If
                        If LCase("Accept").Contains(LCase(TextBox1.Text)) Then
                            If hasil = "" Then
                                hasil = "status_billing = '1'"
                                hasil_cr = "{billing_pra.status_billing} = '1'"
                            Else
                                hasil &= " or status_billing = '1'"
                                hasil_cr &= " or {billing_pra.status_billing} = '1'"
                            End If
                        End If
                        If LCase("Reject").Contains(LCase(TextBox1.Text)) Then
                            If hasil = "" Then
                                hasil = "status_billing = '2'"
                                hasil_cr = "{billing_pra.status_billing} = '2'"
                            Else
                                hasil &= " or status_billing = '2'"
                                hasil_cr &= " or {billing_pra.status_billing} = '2'"
                            End If
                        End If
                        If LCase("Cancel").Contains(LCase(TextBox1.Text)) Then
                            If hasil = "" Then
                                hasil = "status_billing = '3'"
                                hasil_cr = "{billing_pra.status_billing} = '3'"
                            Else
                                hasil &= " or status_billing = '3'"
                                hasil_cr &= " or {billing_pra.status_billing} = '3'"
                            End If
                        End If
                        If LCase("Posting").Contains(LCase(TextBox1.Text)) Then
                            If hasil = "" Then
                                hasil = "status_billing = '4'"
                                hasil_cr = "{billing_pra.status_billing} = '4'"
                            Else
                                hasil &= " or status_billing = '4'"
                                hasil_cr &= " or {billing_pra.status_billing} = '4'"
                            End If
                        End If
                    End If
                End If
            ' Uses the same field list and rules as box 1, with @cari2, TextBox2 and ComboBox2.
            Case "2"
                If Not Len(Replace(TextBox2.Text, " ", "")) = 0 Then
                    parameter_pencarian("@cari2") = "%" & TextBox2.Text & "%"
                    temp2 = ComboBox2.Text
                    If temp2 = "Order No" Then
                        hasil = "no_order like @cari2"
                        hasil_cr = "{billing_pra.no_order} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf temp2 = "Deliveryman Code" Then
                        hasil = "deliveryman_code like @cari2"
                        hasil_cr = "{billing_pra.deliveryman_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf temp2 = "Deliveryman Name" Then
                        hasil = "deliveryman_code = any (select deliveryman_code from deliveryman where deliveryman_name like @cari2)"
                    ElseIf temp2 = "Helper Code" Then
                        hasil = "helper_code like @cari2"
                        hasil_cr = "{billing_pra.helper_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf temp2 = "Helper Name" Then
                        hasil = "helper_code = any (select helper_code from helper where helper_name like @cari2)"
                    ElseIf temp2 = "Warehouse Code" Then
                        hasil = "warehouse_code like @cari2"
                        hasil_cr = "{billing_pra.warehouse_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf temp2 = "Warehouse Name" Then
                        hasil = "warehouse_code = any (select warehouse_code from warehouse where warehouse_name like @cari2)"
                    ElseIf temp2 = "Truck Number" Then
                        hasil = "truck_number like @cari2"
                        hasil_cr = "{billing_pra.truck_number} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf temp2 = "No SPB" Then
                        hasil = "no_spb like @cari2"
                        hasil_cr = "{billing_pra.no_spb} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf temp2 = "No RO" Then
                        hasil = "no_ro like @cari2"
                        hasil_cr = "{billing_pra.no_ro} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf temp2 = "Invoice Number" Then
                        hasil = "invoice_number like @cari2"
                        hasil_cr = "{billing_pra.invoice_number} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf temp2 = "DP Receipt" Then
                        hasil = "dp_receipt like @cari2"
                        hasil_cr = "{billing_pra.dp_receipt} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf temp2 = "SP Status" Then

                        If LCase("Process").Contains(LCase(TextBox2.Text)) Then
                            hasil = " status_billing = '0'"
                            hasil_cr = "{billing_pra.status_billing} = '0'"
                        End If
                        If LCase("Accept").Contains(LCase(TextBox2.Text)) Then
                            If hasil = "" Then
                                hasil = "status_billing = '2'"
                                hasil_cr = "{billing_pra.status_billing} = '2'"
                            Else
                                hasil &= " or status_billing = '2'"
                                hasil_cr &= " or {billing_pra.status_billing} = '2'"
                            End If
                        End If
                        If LCase("Reject").Contains(LCase(TextBox2.Text)) Then
                            If hasil = "" Then
                                hasil = "status_billing = '2'"
                                hasil_cr = "{billing_pra.status_billing} = '2'"
                            Else
                                hasil &= " or status_billing = '2'"
                                hasil_cr &= " or {billing_pra.status_billing} = '2'"
                            End If
                        End If
                        If LCase("Cancel").Contains(LCase(TextBox2.Text)) Then
                            If hasil = "" Then
                                hasil = "status_billing = '3'"
                                hasil_cr = "{billing_pra.status_billing} = '3'"
                            Else
                                hasil &= " or status_billing = '3'"
                                hasil_cr &= " or {billing_pra.status_billing} = '3'"
                            End If
                        End If
                        If LCase("Posting").Contains(LCase(TextBox2.Text)) Then
                            If hasil = "" Then
                                hasil = "status_billing = '4'"
                                hasil_cr = "{billing_pra.status_billing} = '4'"
                            Else
                                hasil &= " or status_billing = '4'"
                                hasil_cr &= " or {billing_pra.status_billing} = '4'"
                            End If
                        End If
                    End If
                End If
        End Select
        ' The result always has two fields, so callers can take index 0 and 1 even when both are
        ' empty.
        cek_combobox = hasil & "|" & hasil_cr
    End Function

    ''' <summary>
    ''' Formats a date as "yyyy-MM-dd HH:mm:ss" text for the SQL and formula comparisons, padding
    ''' one-digit parts with a leading zero; month 3 becomes "03" and day 5 becomes "05".
    ''' </summary>
    Function toSQLDate(ByVal dateInput) As Object
        Dim hari, time, minutes, seconds, bulan, tahun As String

        tahun = Year(dateInput)
        bulan = Month(dateInput)
        hari = DateAndTime.Day(dateInput)
        time = Hour(dateInput)
        minutes = Minute(dateInput)
        seconds = Second(dateInput)

        If Len(time) = 1 Then
            time = "0" & time
        ElseIf Len(time) = 0 Then
            time = "00"
        End If

        If Len(minutes) = 1 Then
            minutes = "0" & minutes
        ElseIf Len(minutes) = 0 Then
            minutes = "00"
        End If

        If Len(seconds) = 1 Then
            seconds = "0" & seconds
        ElseIf Len(seconds) = 0 Then
            seconds = "00"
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

        toSQLDate = tahun & "-" & bulan & "-" & hari & " " & time & ":" & minutes & ":" & seconds
    End Function

    ''' <summary>
    ''' Checking or unchecking one picker does the same to the other, so the date filter is either
    ''' fully on or fully off.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        If DateTimePicker1.Checked = False Then
            DateTimePicker2.Checked = False
        Else
            DateTimePicker2.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Mirrors DateTimePicker1_ValueChanged in the other direction.
    ''' </summary>
    Private Sub DateTimePicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        If DateTimePicker2.Checked = False Then
            DateTimePicker1.Checked = False
        Else
            DateTimePicker1.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Column widths are percentages of the list width, so they are recomputed on every resize.
    ''' </summary>
    Private Sub report_sales_order_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Keeps the tag in step with the chosen status. Process to Cancel map to codes 0 to 3, All
    ''' maps to 4 (which the searches treat as no status filter), and any other text falls back to
    ''' 0.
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
    ''' Fills ComboBox3 with a blank entry followed by every nama_cabang from master_cabang;
    ''' choosing the blank entry clears the branch filter. conn is opened here, so it must be closed
    ''' when this runs.
    ''' </summary>
    Public Function cek_branc()
        Dim cmd As MySqlCommand
        Dim commandsql As String
        Dim rd As MySqlDataReader
        Dim i As Integer = 0
        conn.Open()
        commandsql = "select *from master_cabang"
        cmd = New MySqlCommand(commandsql, conn)

        ComboBox3.Items.Clear()
        rd = cmd.ExecuteReader
        ComboBox3.Items.Add("")
        Do While rd.Read = True
            ComboBox3.Items.Add(rd.GetString("nama_cabang"))
        Loop

        rd.Close()
        cmd.Dispose()
        conn.Close()

        Return True
    End Function


    ''' <summary>
    ''' Looks up the kode_cabang for the selected branch name and stores it in kode_branc for later
    ''' searches. If several rows match, the last one read wins; if none match, kode_branc keeps its
    ''' previous value. A blank selection clears it without a query.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim cmd As MySqlCommand
        Dim commandsql As String
        Dim rd As MySqlDataReader

        If ComboBox3.Text = "" Then
            kode_branc = ""
            Exit Sub
        End If

        conn.Open()
        commandsql = "select *from master_cabang where nama_cabang = @nama_cabang"
        cmd = New MySqlCommand(commandsql, conn)
        cmd.Parameters.AddWithValue("@nama_cabang", ComboBox3.Text)

        rd = cmd.ExecuteReader

        Do While rd.Read
            kode_branc = rd.GetString("kode_cabang")
        Loop

        rd.Close()
        cmd.Dispose()
        conn.Close()


    End Sub


End Class
