' Lists credit notes from the MySQL tables entry_credit_notes or entry_credit_notes_backup in a
' paged ListView, and passes the same filter to a Crystal report for printing. Button1 and Button2
' build a WHERE clause from two text filters (through cek_combobox), a date range, a status and a
' branch prefix. They store the unpaged select in commandsql_umum and the count query in
' commandsql_umumqount, then call execute_commandsql twice: with "select" to fill the grid, and
' with "navigasi" to count rows, set jumlah_record and update the pager label and buttons. The
' four paging handlers move limit_awal and limit_akhir and rerun those two stored queries, so a
' search has to run before paging has a query to use. Every query goes through execute_commandsql,
' which reconnects through konek_database on each call and closes the shared connection
' afterwards.
Imports MySql.Data.MySqlClient

Public Class report_credit_notes
    ''' <summary>
    ''' The last select built by Button1 or Button2, with its WHERE and ORDER BY but no LIMIT. The
    ''' paging handlers append " limit offset,count" to it, so it must be set by a search before
    ''' they run.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' The count(*) query that matches commandsql_umum. It is rerun after every page change with
    ''' "navigasi" to refresh jumlah_record and the pager state.
    ''' </summary>
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' Zero-based row offset of the current page, used as the first LIMIT figure. The label shows
    ''' it plus one, so offset 100 shows as "101 - ...".
    ''' </summary>
    Dim limit_awal As Int32 = 0
    ''' <summary>
    ''' One past the last row number of the current page, capped at jumlah_record near the end
    ''' (0..100 gives 100, the final page of 250 rows gives 250). The navigasi branches compare it
    ''' with jumlah_record to decide which buttons to enable.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total matching rows, written by the "count" and "navigasi" branches of execute_commandsql.
    ''' next1 and last1 read it, so it reflects the most recent count query.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size. Every page is fetched as LIMIT limit_awal,interval, and the load and search
    ''' handlers reset limit_akhir to this value.
    ''' </summary>
    Dim interval As Integer = 100
    Dim item As ListViewItem
    ''' <summary>
    ''' Branch code used as a prefix filter on the nomor column ("B1" becomes nomor like 'B1-%'). An
    ''' empty value means no branch filter. ADM users set it through ComboBox3; other users get it
    ''' from the main menu status label Tag on load.
    ''' </summary>
    Dim kode_branc As String
    ''' <summary>
    ''' Reads the connection settings file named below and connects. The content is split on "|",
    ''' and fields 1 to 4 are server, user, password and port, in that order; field 0 is not used
    ''' here. Returns False when the file check fails, when the reader returns "rusak", or when
    ''' connect_database1 does not report success.
    ''' </summary>
    Public Function konek_database() As Boolean
        Dim password, username, port, server As String
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            End If
            ' The file is read again for each field, so all four reads must return the same
            ' content for the settings to match.
            server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
            username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
            password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
            port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)


            If connect_database1(server, username, password, port) = True Then
                Return True
            End If
            Return False
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Rebuilds all 16 column headers of ListView1 at widths that are percentages of its current
    ''' width. Because of this it is called on load, before each search and on every resize. The
    ''' column order must match the SubItems order added in execute_commandsql's "select" branch.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean


        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("Credit Notes Number", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Type Trasaction", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Credit Note Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Received No", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Name", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Address", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Warehouse Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Deliveryman Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Invoice Number", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("SPV Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Coord. Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Veri. Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collect. Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Total", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Status", pengaturan(5), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function
    ''' <summary>
    ''' Converts a percentage into a pixel width of ListView1, truncated by Int. With a width of
    ''' 800, pengaturan(10) gives Int(800 * 10 / 100) = 80 and pengaturan(5) gives 40. The widths do
    ''' not have to add up to 100, so the list can be wider than the control and scroll.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Dim hasil As Integer
        hasil = Int(ListView1.Width * persen / 100)
        Return hasil
    End Function
    ''' <summary>
    ''' Enables or disables Button2, the print button, from the rights string held in the main menu
    ''' item's Tag. Only the first "|" field is checked, and "0" disables printing; any other value
    ''' enables it.
    ''' </summary>
    Public Function autorisasi_user() As Boolean

        If Split(Menu_Utama.ButtonItem180.Tag, "|")(0) = "0" Then
            Button2.Enabled = False
            Exit Function
        End If

        Button2.Enabled = True


    End Function
    ''' <summary>
    ''' Resets paging to the first 100-row window and sets the filter defaults: status "Process"
    ''' (Tag "0"), table "Existing", the first entry of each filter combo, and both date pickers on
    ''' today. ComboBox1 and ComboBox2 must have at least one item, or Items(0) fails. The pager
    ''' label starts at "0 - 0 dari 0" until a search runs.
    ''' </summary>
    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ToolStripComboBox1.Text = "Process"
        ToolStripComboBox1.Tag = "0"
        ToolStripComboBox2.Text = "Existing"
        ToolStripComboBox2.Tag = "0"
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
        ' A status label Tag of "ADM" shows the branch picker and fills it, leaving kode_branc
        ' empty (all branches) until a branch is picked. Any other Tag value is used directly as
        ' the branch code, which locks the user to that branch.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Label4.Visible = True
            ComboBox3.Visible = True
            cek_branc()
        Else
            Label4.Visible = False
            ComboBox3.Visible = False
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If
        ' Columns are built after the branch setup. autorisasi_user then decides whether printing
        ' is allowed before the form is used.
        DataGrid_datafield()
        autorisasi_user()
        logging("Open form of report credit notes")
    End Sub

    ''' <summary>
    ''' Runs one SQL string against a fresh connection and acts according to jenis_query. "select"
    ''' refills ListView1. "count" stores and returns the row total. "navigasi" stores the total and
    ''' updates the pager. Any other value just executes the statement. Returns "done", the Str of
    ''' the count (Str puts a leading space before a positive number, so 250 gives " 250"), or
    ''' "fail" when konek_database returns False, in which case nothing runs and jumlah_record keeps
    ''' its old value. nama_tabel is not read.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        ' The shared connection is closed first so that Open below does not run on a connection
        ' that is already open.
        conn.Close()
        Dim command As MySqlCommand
        Dim baca As MySqlDataReader
        Dim customer_detail_string As String = ""
        Dim i As Int32
        Dim tgl As Date
        If konek_database() = True Then
            conn.Open()
            command = New MySqlCommand(commandsql, conn)

            Select Case jenis_query
                Case "select"

                    ' The old rows are removed before reading, so each call shows exactly one
                    ' page. The counter i restarts at 0 and indexes the rows as they are added.
                    ListView1.Items.Clear()
                    baca = command.ExecuteReader
                    i = 0

                    While baca.Read = True
                        item = ListView1.Items.Add(baca.GetString("credit_note_number"))
                        item.SubItems.Add(baca.GetString("type_transaction"))
                        ' Assigning the string to a Date relies on VB's implicit conversion, so
                        ' the stored value must parse under the current culture. The displayed
                        ' date is then reformatted as dd/MM/yyyy.
                        tgl = baca.GetString("credit_note_date")
                        item.SubItems.Add(Format(tgl, "dd/MM/yyyy"))
                        item.SubItems.Add(baca.GetString("received_no"))
                        item.SubItems.Add(baca.GetString("customer_code"))
                        ' customer_detail returns a "|"-separated string. Fields 1 and 2 are shown
                        ' joined by " / " in the Customer Name column, and field 3 goes in the
                        ' Address column. This runs once per row, inside the open reader loop.
                        customer_detail_string = customer_detail(baca.GetString("customer_code"))
                        item.SubItems.Add(Split(customer_detail_string, "|")(1) & " / " & Split(customer_detail_string, "|")(2))
                        item.SubItems.Add(Split(customer_detail_string, "|")(3))

                        item.SubItems.Add(baca.GetString("warehouse_code"))
                        item.SubItems.Add(baca.GetString("deliveryman_code"))
                        item.SubItems.Add(baca.GetString("invoice_number"))
                        item.SubItems.Add(baca.GetString("spv_code"))
                        item.SubItems.Add(baca.GetString("coordinator_code"))
                        item.SubItems.Add(baca.GetString("verificator_code"))
                        item.SubItems.Add(baca.GetString("collector_code"))
                        ' Status codes 0 to 4 map to labels. A status outside that range adds no
                        ' subitem, so that row ends with 15 subitems instead of 16, and
                        ' ToolStripButton1 reads index 15 as the status.
                        item.SubItems.Add(format_currency(baca.GetString("total")))
                        If baca.GetString("status") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf baca.GetString("status") = "1" Then
                            item.SubItems.Add("Accept")
                        ElseIf baca.GetString("status") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf baca.GetString("status") = "3" Then
                            item.SubItems.Add("Cancel")
                        ElseIf baca.GetString("status") = "4" Then
                            item.SubItems.Add("Posting")
                        End If



                        'perintah untuk menambahkan id pada tag listview1 item ke 0
                        item.Tag = baca.GetString(0)
                        ListView1.Items(i).Tag = baca.GetString(0)
                        ' Even rows are Lavender and odd rows White. Because i restarts on each
                        ' page, every page begins with a Lavender row.
                        If i Mod 2 = 0 Then
                            ListView1.Items(i).BackColor = Color.Lavender
                        Else
                            ListView1.Items(i).BackColor = Color.White
                        End If

                        i = i + 1
                    End While
                    baca.Close()

                    command.Dispose()
                    execute_commandsql = "done"
                ' Returns the count as text and also stores it in jumlah_record, which next1 and
                ' last1 read.
                Case "count"
                    jumlah_record = command.ExecuteScalar
                    execute_commandsql = Str(jumlah_record)
                    command.Dispose()
                ' Sets the "from - to dari total" label and enables the pager buttons from
                ' jumlah_record, limit_awal and limit_akhir. The branches are tested in order and
                ' the first match wins: at most one page of rows disables all four buttons. With
                ' 250 rows and the first window (0, 100) the last branch gives "1 - 100 dari 250"
                ' with next/last on. At (100, 200) all four are on. After next moves to (200, 250)
                ' the third branch gives "201 - 250 dari 250" with first/previous on.
                Case "navigasi"
                    jumlah_record = command.ExecuteScalar
                    ' Reached when the offset is at or past the total, for example a search that
                    ' returns 0 rows ("0 - 0 dari 0"). Paging is then switched off.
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
                    command.Dispose()
                    execute_commandsql = "done"
                ' Used for statements that return no rows. The reader is opened only to run the
                ' command and is closed at once.
                Case Else
                    baca = command.ExecuteReader
                    baca.Close()
                    command.Dispose()
                    execute_commandsql = "done"
            End Select

            ' Both shared connections are closed after every call. Callers such as cek_branc and
            ' ComboBox3 can then call conn.Open without finding it already open.
            conn.Close()
            conn2.Close()
        Else

            execute_commandsql = "fail"
        End If
    End Function

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Runs a search for the screen only. It resets paging to the first page, builds the WHERE
    ''' clause, then fills the grid and the pager from the chosen table. Button2 repeats the same
    ''' logic and adds the Crystal formula and the print step.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim syntax_where As String = ""
        Dim commandsql As String
        limit_awal = 0
        limit_akhir = interval
        conn.Close()

        limit_awal = 0
        ' cek_combobox returns the SQL part and the Crystal part joined by vbNullChar. Only index
        ' 0 (SQL) is used here. The second filter is joined with " and " only when both filters
        ' are non-empty, so an empty first filter leaves no leading "and".
        syntax_where = syntax_where & Split(cek_combobox("1"), vbNullChar)(0)
        If syntax_where = "" Then
            syntax_where = syntax_where & Split(cek_combobox("2"), vbNullChar)(0)
        Else
            If Split(cek_combobox("2"), vbNullChar)(0) <> "" Then
                syntax_where = syntax_where & " and " & Split(cek_combobox("2"), vbNullChar)(0)
            End If
        End If

        ' The date range applies only when both pickers are checked, and their ValueChanged
        ' handlers keep the two checks in step.
        If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
            ' A start later than the end is rejected only when the two fall on different days. Two
            ' times on the same day pass the check because both bounds are cut to the date below.
            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                    Else
                        MsgBox("Please Check Credit Note Date Period (The first date is greater than the second date)", MsgBoxStyle.Information, "Information")
                        Exit Sub
                    End If
                End If
            End If

            If syntax_where = "" Then
                ' Both bounds come from .Date, so each is sent as midnight of that day in the
                ' toSQLDate form (yyyy-MM-dd 00:00:00). The range is inclusive at both ends.
                syntax_where = syntax_where & " credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"

            Else
                syntax_where = syntax_where & " and credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            End If
        End If

        ' Tag "4" is the "All" choice and adds no status condition. Tags "0" to "3" filter on that
        ' status code.
        If ToolStripComboBox1.Tag <> 4 Then
            If syntax_where = "" Then
                syntax_where = syntax_where & " status = '" & ToolStripComboBox1.Tag & "'"
            Else
                syntax_where = syntax_where & " and status = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If
        ' Limits results to record numbers that start with the branch code followed by a hyphen.
        ' An ADM user with the blank branch selected gets no prefix filter.
        If kode_branc <> "" Then
            If syntax_where = "" Then
                syntax_where = syntax_where & " nomor like '" & kode_branc & "-%'"

            Else
                syntax_where = syntax_where & " and nomor like '" & kode_branc & "-%'"

            End If
        End If
        ' Columns are rebuilt here so that their widths follow the list's current size before the
        ' rows are loaded.
        DataGrid_datafield()
        ' " where " is added only when at least one condition exists. Otherwise the whole table is
        ' listed.
        If syntax_where <> "" Then
            syntax_where = " where " & syntax_where
        End If
        ' "Existing" reads entry_credit_notes; any other choice reads entry_credit_notes_backup.
        ' The select and the count must use the same table and WHERE, or the pager would describe
        ' a different row set.
        If ToolStripComboBox2.Text = "Existing" Then
            commandsql_umum = "select * from entry_credit_notes " & syntax_where & " order by credit_note_number,credit_note_date asc "
            ' First page: LIMIT 0,100. The unpaged text stays in commandsql_umum for the paging
            ' handlers.
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql, "select", "") = "done" Then

            End If

            commandsql_umumqount = "select count(*) from entry_credit_notes " & syntax_where & " order by credit_note_number,credit_note_date asc "
            ' Running the count after the select sets jumlah_record and the pager buttons for the
            ' page just shown.
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
            commandsql_umum = "select * from entry_credit_notes_backup " & syntax_where & " order by credit_note_number,credit_note_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql, "select", "") = "done" Then

            End If

            commandsql_umumqount = "select count(*) from entry_credit_notes_backup " & syntax_where & " order by credit_note_number,credit_note_date asc "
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
    ''' Does everything Button1 does and also builds syntax_where_crystal, a Crystal record
    ''' selection formula with the same conditions written against {entry_credit_notes.*} fields. It
    ''' then asks for summary or detail layout and opens form_cetak.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim syntax_where As String = ""
        Dim syntax_where_crystal As String = ""
        Dim sub_title As String = ""
        Dim jenis_laporan As String = "1"
        Dim head As String
        Dim commandsql As String
        ' head is the branch text printed in the report title. ADM users get the ComboBox3 branch
        ' name, which may be blank. Other users get the text after " : " in the status label, so
        ' that label must contain " : " or index 1 fails.
        connect.conn.Close()
        limit_awal = 0
        limit_akhir = interval
        head = ""

        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            head = ComboBox3.Text
        Else
            head = Split(Menu_Utama.ToolStripStatusLabel5.Text, " : ")(1)
        End If

        syntax_where = syntax_where & Split(cek_combobox("1"), vbNullChar)(0)
        ' Index 1 is the Crystal half from cek_combobox. The "... Name" choices produce SQL but no
        ' Crystal text, so the Crystal formula can be empty while the SQL is not.
        syntax_where_crystal = syntax_where_crystal & Split(cek_combobox("1"), vbNullChar)(1)
        If syntax_where = "" Then
            syntax_where = syntax_where & Split(cek_combobox("2"), vbNullChar)(0)
            syntax_where_crystal = syntax_where_crystal & Split(cek_combobox("2"), vbNullChar)(1)
        Else
            If Split(cek_combobox("2"), vbNullChar)(0) <> "" Then
                syntax_where = syntax_where & " and " & Split(cek_combobox("2"), vbNullChar)(0)
                ' " and " is added only when both Crystal halves are non-empty. This keeps the
                ' formula free of a dangling "and" when one filter is a Name lookup with no
                ' Crystal form.
                syntax_where_crystal = syntax_where_crystal & If(syntax_where_crystal = "" Or Split(cek_combobox("2"), vbNullChar)(1) = "", "", " and ") & Split(cek_combobox("2"), vbNullChar)(1)
            End If
        End If

        If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                    Else
                        MsgBox("Please Check Credit Note Date Period (The first date is greater than the second date)")
                        Exit Sub
                    End If
                End If
            End If

            If syntax_where = "" Then
                syntax_where = syntax_where & " credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                ' Crystal has no date literal in this form, so each bound is wrapped in CDate()
                ' with the same yyyy-MM-dd 00:00:00 text that the SQL uses.
                syntax_where_crystal = syntax_where_crystal & " {entry_credit_notes.credit_note_date} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {entry_credit_notes.credit_note_date} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"
            Else
                syntax_where = syntax_where & " and credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                ' The joiner depends on whether the Crystal formula, not the SQL, is empty, since
                ' the two can differ after Name filters. An empty formula gets a leading space
                ' instead of " and ".
                syntax_where_crystal = syntax_where_crystal & If(syntax_where_crystal = "", " ", " and ") & "{entry_credit_notes.credit_note_date} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {entry_credit_notes.credit_note_date} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"

            End If
        End If
        If ToolStripComboBox1.Tag <> 4 Then
            If syntax_where = "" Then
                syntax_where = syntax_where & " status = '" & ToolStripComboBox1.Tag & "'"
                syntax_where_crystal = syntax_where_crystal & " {entry_credit_notes.status} = '" & ToolStripComboBox1.Tag & "'"
            Else
                syntax_where = syntax_where & " and status = '" & ToolStripComboBox1.Tag & "'"
                syntax_where_crystal = syntax_where_crystal & If(syntax_where_crystal = "", " ", " and ") & "{entry_credit_notes.status} = '" & ToolStripComboBox1.Tag & "'"

            End If
        End If
        If kode_branc <> "" Then
            If syntax_where = "" Then
                syntax_where = syntax_where & " nomor like '" & kode_branc & "-%'"
                ' Crystal's like uses * as the wildcard where MySQL uses %, so "B1-%" becomes
                ' "B1-*".
                syntax_where_crystal = syntax_where_crystal & " {entry_credit_notes.nomor} like '" & kode_branc & "-*'"
            Else
                syntax_where = syntax_where & " and nomor like '" & kode_branc & "-%'"
                syntax_where_crystal = syntax_where_crystal & If(syntax_where_crystal = "", " ", " and ") & "{entry_credit_notes.nomor} like '" & kode_branc & "-*'"
            End If
        End If
        DataGrid_datafield()
        If syntax_where <> "" Then
            syntax_where = " where " & syntax_where
        End If
        If ToolStripComboBox2.Text = "Existing" Then
            commandsql_umum = "select * from entry_credit_notes " & syntax_where & " order by credit_note_number,credit_note_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql, "select", "") = "done" Then

            End If

            commandsql_umumqount = "select count(*) from entry_credit_notes " & syntax_where & " order by credit_note_number,credit_note_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")

            ' The on-screen list is refreshed first, and then the print choice is asked for.
            ' Cancelling the choice (empty value) skips printing but keeps the refreshed list.
            Dim where_crystal As String = syntax_where_crystal
            ' The value "4" is passed unchanged as the fourth "|" field of the form_cetak Tag.
            Dim no_jenis_laporan As String = "4"
            Dim pilihan_laporan As pilihan_cetak = New pilihan_cetak
            pilihan_laporan.RadioButton1.Text = "Not Show Detail"
            pilihan_laporan.RadioButton2.Text = "Show Detail"
            pilihan_laporan.ShowDialog()
            If pilihan_laporan.value <> "" Then
                If pilihan_laporan.value = "1" Then

                    ' form_cetak receives its job as one "|"-separated string: title, report file
                    ' path under App_Path, Crystal selection formula, the value from
                    ' no_jenis_laporan, and the status strip Tag followed by head. Choice "1" uses
                    ' the summary report file and "2" the detail file. Any other non-empty value
                    ' leaves the Tag as it was and still opens form_cetak.
                    form_cetak.Tag = ("Print Of Credit Notes" & "|" & connect.App_Path & "entry_credit_notes_cetak.rpt" & "|" & where_crystal _
                                      & "|" & no_jenis_laporan _
                                      & "|" & Menu_Utama.StatusStrip.Tag & " " & head)

                ElseIf pilihan_laporan.value = "2" Then
                    form_cetak.Tag = ("Print Of Credit Notes" & "|" & connect.App_Path & "entry_credit_notes_cetak_detail.rpt" & "|" & where_crystal _
                                    & "|" & no_jenis_laporan _
                                    & "|" & Menu_Utama.StatusStrip.Tag & " " & head)

                End If

                form_cetak.ShowDialog()
            End If

        Else
            ' The backup table is queried for the screen. The Crystal formula built above still
            ' names entry_credit_notes fields, and the same two report files are offered.
            commandsql_umum = "select * from entry_credit_notes_backup " & syntax_where & " order by credit_note_number,credit_note_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql, "select", "") = "done" Then

            End If

            commandsql_umumqount = "select count(*) from entry_credit_notes_backup " & syntax_where & " order by credit_note_number,credit_note_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")

            Dim where_crystal As String = syntax_where_crystal
            Dim no_jenis_laporan As String = "4"
            Dim pilihan_laporan As pilihan_cetak = New pilihan_cetak
            pilihan_laporan.RadioButton1.Text = "Not Show Detail"
            pilihan_laporan.RadioButton2.Text = "Show Detail"
            pilihan_laporan.ShowDialog()
            If pilihan_laporan.value <> "" Then
                If pilihan_laporan.value = "1" Then

                    form_cetak.Tag = ("Print Of Credit Notes" & "|" & connect.App_Path & "entry_credit_notes_cetak.rpt" & "|" & where_crystal _
                                      & "|" & no_jenis_laporan _
                                      & "|" & Menu_Utama.StatusStrip.Tag & " " & head)

                ElseIf pilihan_laporan.value = "2" Then
                    form_cetak.Tag = ("Print Of Credit Notes" & "|" & connect.App_Path & "entry_credit_notes_cetak_detail.rpt" & "|" & where_crystal _
                                    & "|" & no_jenis_laporan _
                                    & "|" & Menu_Utama.StatusStrip.Tag & " " & head)

                End If

                form_cetak.ShowDialog()
            End If
        End If

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Moves the window back one page, clamping at offset 0. From (200, 250) it goes to (100, 200).
    ''' From an offset under 100 it goes to (0, 100). It then reruns the stored select for that page
    ''' and the count to refresh the pager.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        Dim commandsql As String
        If limit_awal - interval >= 0 Then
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
    ''' Moves forward one page. If a full page fits, both ends advance by 100. Otherwise limit_akhir
    ''' is capped at the total. With 250 rows, (0, 100) goes to (100, 200), then (200, 250).
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        Dim commandsql As String
        If limit_akhir + interval <= jumlah_record Then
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
    ''' Returns to the first page. Since limit_akhir equals interval here, "limit 0,100" fetches the
    ''' same 100 rows as the other handlers' page size.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        Dim commandsql As String
        limit_awal = 0
        limit_akhir = interval
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Jumps to the offset of the last page by rounding (total - 1) down to a multiple of 100. For
    ''' 250 rows that is 249 - 49 = 200; for 200 rows it is 199 - 99 = 100. Totals of 100 or less
    ''' use offset 0. The second LIMIT figure passed is the total, and MySQL takes it as a row
    ''' count, so the query returns every row from the offset to the end of the table.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        Dim commandsql As String
        If jumlah_record - interval > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Returns the sql where and the crystal formula for text filter 1 or 2, joined by vbNullChar.
    ''' Blank text, or text of only spaces, gives two empty halves and so no filter. Matching is a
    ''' substring: % around the text for MySQL, * for Crystal.
    ''' </summary>
    Public Function cek_combobox(ByVal no_combo As String) As String
        ' Both halves start empty, so an unknown combo text or a no_combo other than "1" or "2"
        ' returns just a vbNullChar, which both searches treat as no filter.
        Dim where As String = ""
        Dim where_crystal As String = ""
        Select Case no_combo
            Case "1"
                If Len(Replace(TextBox1.Text, " ", "")) <> 0 Then
                    Select Case ComboBox1.Text
                        Case "Credit Note Number"
                            ' MySqlHelper.EscapeString escapes quotes and backslashes for the
                            ' MySQL literal. The Crystal literal only doubles single quotes. The %
                            ' and * wildcards around the text give a contains match.
                            where = "credit_note_number like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            where_crystal = "{entry_credit_notes.credit_note_number} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                        Case "Customer Code"
                            where = "customer_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            where_crystal = "{entry_credit_notes.customer_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                        Case "Invoice Number"
                            where = "invoice_number like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            where_crystal = "{entry_credit_notes.invoice_number} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"

                        Case "ASM Code"
                            where = "asm_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            where_crystal = "{entry_credit_notes.asm_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                        Case "ASM Name"
                            ' Name choices match through a subquery: every code whose name in the
                            ' lookup table contains the text. No Crystal formula is set for them,
                            ' so the printed report does not get this filter.
                            where = "asm_code = any (select asm_code from sales_asm where asm_name like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                        Case "TM Code"
                            where = "tm_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            where_crystal = "{entry_credit_notes.tm_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                        Case "TM Name"
                            where = "tm_code = any (select kode_tm from sales_tm where nama_tm like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                        Case "DB Code"
                            where = "db_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            where_crystal = "{entry_credit_notes.db_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                        Case "DB Name"
                            where = "db_code = any (select kode_db from sales_db where nama_db like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                        Case "Twoinone Code"
                            where = "twoinone_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            where_crystal = "{entry_credit_notes.twoinone_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                        Case "Twoinone Name"
                            where = "twoinone_code = any (select kode_twoinone from sales_twoinone where nama_twoinone like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                        Case "PD Code"
                            where = "pd_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            where_crystal = "{entry_credit_notes.pd_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                        Case "PD Name"
                            where = "pd_code = any (select kode_pd from sales_pd where nama_pd like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                        Case "Canvas Code"
                            where = "canvas_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            where_crystal = "{entry_credit_notes.canvas_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                        Case "Canvas Name"
                            where = "canvas_code = any (select canvas_code from sales_canvas where canvas_name like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                        Case "SPV Code"
                            where = "spv_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            where_crystal = "{entry_credit_notes.spv_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                        Case "SPV Name"
                            where = "spv_code = any (select spv_code from operation_spv where spv_name like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                        Case "Coordinator Code"
                            where = "coordinator_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            where_crystal = "{entry_credit_notes.coordinator_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                        Case "Coordinator Name"
                            where = "coordinator_code = any (select kode_coordinator from operation_coordinator where nama_coordinator like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                        Case "Verificator Code"
                            where = "verificator_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            where_crystal = "{entry_credit_notes.verificator_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                        Case "Verificator Name"
                            where = "verificator_code = any (select kode_verificator from operation_verificator where nama_verificator like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                        Case "Collector Code"
                            where = "collector_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            where_crystal = "{entry_credit_notes.collector_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                        Case "Collector Name"
                            where = "collector_code = any (select kode_collector from operation_collector where nama_collector like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                        Case "Warehouse Code"
                            where = "warehouse_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            where_crystal = "{entry_credit_notes.warehouse_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                        Case "Warehouse Name"
                            where = "warehouse_code = any (select warehouse_code from warehouse where warehouse_name like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"


                    End Select
                End If

            ' Same choices and behaviour as filter 1, driven by ComboBox2 and TextBox2. A change
            ' to one list has to be repeated in the other.
            Case "2"
                If Len(Replace(TextBox2.Text, " ", "")) <> 0 Then
                    Select Case ComboBox2.Text
                        Case "Credit Note Number"
                            where = "credit_note_number like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            where_crystal = "{entry_credit_notes.credit_note_number} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                        Case "Customer Code"
                            where = "customer_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            where_crystal = "{entry_credit_notes.customer_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                        Case "Invoice Number"
                            where = "invoice_number like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            where_crystal = "{entry_credit_notes.invoice_number} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"

                        Case "ASM Code"
                            where = "asm_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            where_crystal = "{entry_credit_notes.asm_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                        Case "ASM Name"
                            where = "asm_code = any (select asm_code from sales_asm where asm_name like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                        Case "TM Code"
                            where = "tm_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            where_crystal = "{entry_credit_notes.tm_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                        Case "TM Name"
                            where = "tm_code = any (select kode_tm from sales_tm where nama_tm like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                        Case "DB Code"
                            where = "db_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            where_crystal = "{entry_credit_notes.db_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                        Case "DB Name"
                            where = "db_code = any (select kode_db from sales_db where nama_db like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                        Case "Twoinone Code"
                            where = "twoinone_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            where_crystal = "{entry_credit_notes.twoinone_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                        Case "Twoinone Name"
                            where = "twoinone_code = any (select kode_twoinone from sales_twoinone where nama_twoinone like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                        Case "PD Code"
                            where = "pd_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            where_crystal = "{entry_credit_notes.pd_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                        Case "PD Name"
                            where = "pd_code = any (select kode_pd from sales_pd where nama_pd like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                        Case "Canvas Code"
                            where = "canvas_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            where_crystal = "{entry_credit_notes.canvas_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                        Case "Canvas Name"
                            where = "canvas_code = any (select canvas_code from sales_canvas where canvas_name like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                        Case "SPV Code"
                            where = "spv_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            where_crystal = "{entry_credit_notes.spv_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                        Case "SPV Name"
                            where = "spv_code = any (select spv_code from operation_spv where spv_name like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                        Case "Coordinator Code"
                            where = "coordinator_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            where_crystal = "{entry_credit_notes.coordinator_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                        Case "Coordinator Name"
                            where = "coordinator_code = any (select kode_coordinator from operation_coordinator where nama_coordinator like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                        Case "Verificator Code"
                            where = "verificator_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            where_crystal = "{entry_credit_notes.verificator_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                        Case "Verificator Name"
                            where = "verificator_code = any (select kode_verificator from operation_verificator where nama_verificator like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                        Case "Collector Code"
                            where = "collector_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            where_crystal = "{entry_credit_notes.collector_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                        Case "Collector Name"
                            where = "collector_code = any (select kode_collector from operation_collector where nama_collector like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                        Case "Warehouse Code"
                            where = "warehouse_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            where_crystal = "{entry_credit_notes.warehouse_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                        Case "Warehouse Name"
                            where = "warehouse_code = any (select warehouse_code from warehouse where warehouse_name like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"


                    End Select
                End If

        End Select
        ' vbNullChar acts as the separator. Callers split on it and take index 0 for SQL and index
        ' 1 for Crystal, so neither half may contain that character.
        Return where & vbNullChar & where_crystal
    End Function

    ''' <summary>
    ''' Formats any date as "yyyy-MM-dd HH:mm:ss", the text form MySQL accepts as a DATETIME
    ''' literal. Each part is taken as a number and padded to two digits, so month 3, day 5, hour 9,
    ''' minute 7 and second 0 become 03, 05, 09, 07 and 00. The year is not padded.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput) As Object

        Dim tahun As String = Trim(Year(dateInput))
        Dim bulan As String = Trim(Month(dateInput))
        Dim tanggal As String = Trim(Microsoft.VisualBasic.Day(dateInput))
        Dim jam As String = Trim(Hour(dateInput))
        Dim menit As String = Trim(Minute(dateInput))
        Dim detik As String = Trim(Second(dateInput))
        Dim hasil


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

        ' The result is returned as Object, but it is always this concatenated string.
        hasil = tahun & "-" & bulan & "-" & tanggal & " " & jam & ":" & menit & ":" & detik
        toSQLDate = hasil
    End Function

    ''' <summary>
    ''' Keeps the two date pickers' check boxes in step. Whenever either one raises ValueChanged,
    ''' the other's Checked is set to match, so the date filter is either fully on or fully off.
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
    ''' Column widths are percentages of ListView1's width, so they are recalculated whenever the
    ''' form is resized.
    ''' </summary>
    Private Sub report_sales_order_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Turns the status choice into the Tag that the query builders read. "All" becomes "4", which
    ''' means no status filter, so status 4 ("Posting" in the list) cannot be selected on its own.
    ''' Unknown text falls back to "0".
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
    ''' Opens the detail form for the selected row. Its Tag is "edit|&lt;row Tag from the first
    ''' result column&gt;|&lt;status label in subitem 15&gt;". The connection is closed first,
    ''' before the dialog opens.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        entry_credit_notes_detail.Tag = "edit" & "|" & ListView1.SelectedItems(0).Tag & "|" & ListView1.SelectedItems(0).SubItems(15).Text
        conn.Close()
        entry_credit_notes_detail.ShowDialog()
    End Sub
    ''' <summary>
    ''' Fills ComboBox3 with every branch name from master_cabang, with a blank first entry.
    ''' Choosing that blank entry clears kode_branc, which shows all branches. It opens conn
    ''' directly, so conn must be closed when it is called.
    ''' </summary>
    Function cek_branc()
        Dim command As MySqlCommand
        Dim commandsql As String
        Dim baca As MySqlDataReader
        Dim jumlah_baris As Integer = 0

        conn.Open()
        commandsql = "select *from master_cabang"
        command = New MySqlCommand(commandsql, conn)
        ComboBox3.Items.Clear()
        baca = command.ExecuteReader
        ComboBox3.Items.Add("")
        While baca.Read = True
            ComboBox3.Items.Add(baca.GetString("nama_cabang"))
        End While

        baca.Close()

        command.Dispose()
        conn.Close()
        cek_branc = True
    End Function

    ''' <summary>
    ''' Looks up the branch code for the chosen name with a parameterized query. If several rows
    ''' share the name, the last one read wins. If none match, kode_branc keeps its previous value.
    ''' A blank choice clears the branch filter without querying.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim command As MySqlCommand
        Dim commandsql As String
        Dim baca As MySqlDataReader
        If ComboBox3.Text = "" Then
            kode_branc = ""
            Exit Sub
        End If
        conn.Open()
        commandsql = "select *from master_cabang where nama_cabang = @nama_cabang"
        command = New MySqlCommand(commandsql, conn)
        command.Parameters.AddWithValue("@nama_cabang", ComboBox3.Text)
        baca = command.ExecuteReader
        While baca.Read = True
            kode_branc = baca.GetString("kode_cabang")

        End While

        baca.Close()

        command.Dispose()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Blocks typing an apostrophe in the first filter box by beeping and discarding the key.
    ''' Pasted text is not checked here; cek_combobox escapes quotes anyway.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Nothing
        End If
    End Sub
End Class
