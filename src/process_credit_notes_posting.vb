' Lists the credit notes that are still at status '0' in a paged, checkable list and lets the user
' accept, reject or cancel them. Accepting a note spreads its total over the invoice's unpaid
' billing instalments, writes one detail row per instalment, marks the billing settled once debits
' equal credits, and adds returned quantities back to warehouse stock, expanding product sets into
' their components. execute_commandsql handles list loading, counts, the navigation label and
' single-statement updates, and it reconnects through konek_database on every call. Paging state
' lives in limit_awal, limit_akhir, jumlah_record and interval. Each navigation handler sets that
' state, then runs a "select" followed by a "navigasi" call, and each action ends with refreshall.
Imports MySql.Data.MySqlClient
Public Class process_credit_notes_posting
    ''' <summary>
    ''' Row most recently added by the select loop in execute_commandsql; the field is reused on
    ''' every load.
    ''' </summary>
    Dim item As ListViewItem
    Dim button As Byte
    Dim button_foto As Byte
    Dim id As String
    Dim cek_valid As Boolean
    ''' <summary>
    ''' Zero-based row offset of the current page, used as the first LIMIT argument and shown plus
    ''' one as the start of the range label.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' Last row number of the current page as shown in the range label; first1 and last1 also pass
    ''' it as the LIMIT row count.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total row count from the latest "count" or "navigasi" query; a "count" call made while
    ''' accepting notes overwrites it until the next navigasi call.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size; every "select" except first1 and last1 asks for this many rows.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Base list query without a LIMIT clause, rebuilt in Load and refreshall with the same branch
    ''' filter.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Count query with the same filter as commandsql_umum, so the navigation total matches the
    ''' rows that can be paged.
    ''' </summary>
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' Converts the remaining balance of an instalment to words for the terbilang column of
    ''' billing_detail.
    ''' </summary>
    Dim terbilang_konverter As New Terbilang1
    ''' <summary>
    ''' Read once when the form instance is created; "ADM" sees every pending note, any other code
    ''' sees only notes whose nomor starts with that code and a dash.
    ''' </summary>
    Dim kode_branc As String = Menu_Utama.ToolStripStatusLabel5.Tag

    ''' <summary>
    ''' Reads the connection file and splits it on "|": fields 1 to 4 are server, username, password
    ''' and port. It returns False when the file is absent, when baca_file_koneksi reports "rusak",
    ''' or when connect_database1 fails.
    ''' </summary>
    Function konek_database() As Boolean
        Dim server, password, port, username As String
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' The file is read and split again for each field, so every read has to return the
                ' same content or the fields get out of step.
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
    ''' Enables the four action buttons only when the list holds rows, and always enables the
    ''' navigation strip; in Load autorisasi_user runs afterwards and can override the buttons.
    ''' </summary>
    Function entry_credit_notes_Active_True() As Boolean
        If ListView1.Items.Count = 0 Then
            yes1.Enabled = False
            yestoall1.Enabled = False
            reject.Enabled = False
            cancel1.Enabled = False
        Else
            yes1.Enabled = True
            yestoall1.Enabled = True
            reject.Enabled = True
            cancel1.Enabled = True
        End If
        ToolStrip3.Enabled = True
    End Function
    ''' <summary>
    ''' Rebuilds the sixteen columns with widths given as percentages of the current list width. The
    ''' column order fixes the SubItems indexes the approval code reads: 2 date, 4 customer code, 7
    ''' warehouse, 9 invoice, 14 total.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        Dim kolom As New ColumnHeader
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ' The check boxes choose which rows yes1, reject and cancel1 act on.
        ListView1.CheckBoxes = True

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
        ' Width 0 keeps the total hidden while its text can still be read for the instalment
        ' split.
        ListView1.Columns.Add("total", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("Status", pengaturan(5), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function
    ''' <summary>
    ''' Truncates to whole pixels; for example, a list 900 pixels wide with persen 5 gives 45, and
    ''' persen 0 gives 0.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        Return CInt(Int(ListView1.Width * persen / 100))
    End Function
    ''' <summary>
    ''' Escapes a value for use inside a single-quoted SQL literal; Nothing becomes an empty string.
    ''' It only escapes, so the result must still sit between quotes in the query.
    ''' </summary>
    Private Function aman_sql(ByVal nilai As Object) As String
        If nilai Is Nothing Then Return ""
        Return MySqlHelper.EscapeString(nilai.ToString())
    End Function
    ''' <summary>
    ''' jumlah_query picks the behaviour: "select" fills ListView1, "count" returns the scalar as
    ''' text, "navigasi" sets the range label and the nav buttons, and anything else runs the
    ''' statement and discards the result. It returns "done", the count text, or "fail" when the
    ''' connection setup fails.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim command As MySqlCommand
        Dim reader As MySqlDataReader
        Dim hasil As String = ""
        Dim data_customer As String = ""
        Dim kredit As Double
        Dim branc As String
        Dim tanggal As Date
        Dim flag As Integer

        ' Closed first so that the Open below never hits a connection that is already open, which
        ' would throw.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            command = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ' The list is cleared before reading, so each page replaces the previous one
                    ' instead of being appended.
                    ListView1.Items.Clear()
                    reader = command.ExecuteReader

                    Dim num1 As Integer = 0
                    Do While reader.Read
                        item = ListView1.Items.Add(reader.GetString("credit_note_number"))
                        item.SubItems.Add(reader.GetString("type_transaction"))

                        ' The stored date is parsed by CDate under the current culture and shown
                        ' as dd/MM/yyyy; the approval handlers later parse this text back with
                        ' DateTime.Parse.
                        tanggal = CDate(reader.GetString("credit_note_date"))
                        item.SubItems.Add(Format(tanggal, "dd/MM/yyyy"))
                        item.SubItems.Add(reader.GetString("received_no"))
                        item.SubItems.Add(reader.GetString("customer_code"))
                        ' customer_detail returns a "|"-separated string; fields 1 and 2 form the
                        ' name column and field 3 the address, so it needs at least four fields.
                        data_customer = customer_detail(reader.GetString("customer_code"))
                        item.SubItems.Add(Split(data_customer, "|")(1) + " / " + Split(data_customer, "|")(2))
                        item.SubItems.Add(Split(data_customer, "|")(3))
                        item.SubItems.Add(reader.GetString("warehouse_code"))
                        item.SubItems.Add(reader.GetString("deliveryman_code"))
                        item.SubItems.Add(reader.GetString("invoice_number"))
                        item.SubItems.Add(reader.GetString("spv_code"))
                        item.SubItems.Add(reader.GetString("coordinator_code"))
                        item.SubItems.Add(reader.GetString("verificator_code"))
                        item.SubItems.Add(reader.GetString("collector_code"))
                        item.SubItems.Add(reader.GetString("total"))
                        ' Status codes 0 to 4 map to Process, Accept, Reject, Cancel and Posting;
                        ' any other value adds no status cell. The list queries select only '0',
                        ' so rows normally show Process.
                        If reader.GetString("status") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf reader.GetString("status") = "1" Then
                            item.SubItems.Add("Accept")
                        ElseIf reader.GetString("status") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf reader.GetString("status") = "3" Then
                            item.SubItems.Add("Cancel")
                        ElseIf reader.GetString("status") = "4" Then
                            item.SubItems.Add("Posting")
                        End If

                        ' The Tag holds nomor, the key used by every status update, detail insert
                        ' and the detail form.
                        item.Tag = reader.GetString("nomor")
                        ' num1 equals the index of the item just added because the list was
                        ' cleared first, so rows alternate light blue and white from the top.
                        If (num1 Mod 2 = 0) Then
                            ListView1.Items(num1).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(num1).BackColor = Color.White
                        End If
                        num1 += 1
                    Loop
                    reader.Close()
                    command.Dispose()
                    hasil = "done"
                Case "count"
                    ' Besides returning the count, this sets jumlah_record, so counting billing
                    ' rows during approval replaces the paging total until refreshall runs
                    ' navigasi.
                    jumlah_record = CInt(command.ExecuteScalar())
                    ' Str puts a leading space before non-negative numbers, so 3 comes back as "
                    ' 3"; callers that assign it to an Integer still get 3.
                    hasil = Str(jumlah_record)
                    command.Dispose()
                Case "navigasi"
                    ' Worked cases with interval 100 and limit_awal 0: 0 rows gives "0 - 0 dari 0"
                    ' with every button off, 80 rows gives "1 - 80 dari 80" with every button off,
                    ' and 250 rows falls through to the last branch as "1 - 100 dari 250" with
                    ' next and last on.
                    jumlah_record = CInt(command.ExecuteScalar())
                    ' Covers an offset at or past the total, for example when acting on the last
                    ' page removed all of its rows; the count itself is shown as the whole range.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel4.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = limit_awal > 0
                        previous1.Enabled = limit_awal > 0
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record <= interval Then
                        ToolStripLabel4.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
                        ToolStripLabel4.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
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
                        ToolStripLabel4.Text = (limit_awal + 1) & " - " & limit_akhir & " dari " & jumlah_record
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
                Case Else
                    ' Used for the "update" statements; the reader is opened only to run the
                    ' statement and is closed straight away.
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()
                    hasil = "done"
            End Select
            ' Both conn and conn2 are closed after every call, so callers that go on to use them,
            ' as the approval handlers do, must reopen them.
            conn.Close()
            conn2.Close()

        Else
            hasil = "fail"
        End If
        Return hasil
    End Function

    ''' <summary>
    ''' Clears the form Tag and key preview when the form closes.
    ''' </summary>
    Private Sub transaksi_entry_credit_notes_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Tag = ""
        Me.KeyPreview = False
    End Sub
    Private Sub entry_credit_notes_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
        ElseIf e.KeyCode = Keys.F2 Then
        ElseIf e.KeyCode = Keys.F3 Then
        End If
    End Sub

    Private Sub transaksi_entry_credit_notes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape (character 27) closes the form; with KeyPreview off this fires only when the form
        ' itself receives the key.
        If e.KeyChar = Chr(27) Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The first "|" field of the main menu item's Tag acts as the permission flag: "0" turns off
    ''' all four action buttons, and anything else turns them on even when the list is empty.
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem93.Tag, "|")(0) = "0" Then
            yes1.Enabled = False
            yestoall1.Enabled = False
            reject.Enabled = False
            cancel1.Enabled = False
        Else
            yes1.Enabled = True
            yestoall1.Enabled = True
            reject.Enabled = True
            cancel1.Enabled = True
        End If
    End Function
    ''' <summary>
    ''' Sets the form size, builds the columns, loads the first page of pending notes, then sets
    ''' navigation, permissions and the audit log entry.
    ''' </summary>
    Private Sub entry_credit_notes_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim commandsql As String

        ' Setting the size raises SizeChanged, which also rebuilds the columns before the explicit
        ' call below.
        Height = 660
        Width = 962
        button = 10
        Call DataGrid_datafield()

        limit_awal = 0
        ' Starting limit_akhir at interval makes navigasi report the first page as rows 1 to 100.
        limit_akhir = interval
        If kode_branc = "ADM" Then
            commandsql_umum = "select * from entry_credit_notes where status = '0' order by credit_note_date asc"
        Else
            commandsql_umum = "select * from entry_credit_notes where nomor like '" & aman_sql(kode_branc) & "-%' and status = '0' order by credit_note_date asc"
        End If

        Me.Tag = ""
        Me.KeyPreview = False

        ' MySQL "limit offset,count", for example "limit 0,100" for the first hundred rows.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then
            entry_credit_notes_Active_True()
            If kode_branc = "ADM" Then
                ' The count keeps the same branch filter as the list, so the total matches; the
                ' order by has no effect on a single count row.
                commandsql_umumqount = "select count(*) from entry_credit_notes where status = '0' order by credit_note_date asc"
            Else
                commandsql_umumqount = "select count(*) from entry_credit_notes where nomor like '" & aman_sql(kode_branc) & "-%' and status = '0' order by credit_note_date asc"
            End If
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else

        End If
        ' Runs after entry_credit_notes_Active_True, so here the permission flag decides the final
        ' button state.
        autorisasi_user()
        logging("Open form of process credit notes posting")
    End Sub

    ''' <summary>
    ''' Returns to offset 0; here limit_akhir equals interval, so the LIMIT asks for one full page.
    ''' </summary>
    Private Sub first1_Click(sender As Object, e As System.EventArgs) Handles first1.Click
        Dim commandsql As String
        limit_awal = 0
        limit_akhir = interval
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Accepts every checked note: sets status '1', spreads its total over the invoice's unpaid
    ''' instalments, writes detail rows, closes the billing when it is fully paid, and returns
    ''' stock. conn carries the outer reader while conn2 and conn3 take the writes, because a MySQL
    ''' connection allows only one open reader at a time.
    ''' </summary>
    Private Sub yes1_Click(sender As Object, e As System.EventArgs) Handles yes1.Click
        Dim commandsql, commandsql1 As String
        Dim ket_log As String = ""
        Dim Cmd As MySqlCommand
        Dim Cmd1 As MySqlCommand
        Dim Cmd2 As MySqlCommand
        Dim Cmd3 As MySqlCommand
        Dim Reader As MySqlDataReader
        Dim Reader1 As MySqlDataReader
        Dim Reader2 As MySqlDataReader
        Dim jumlah As Integer
        Dim kredit As Integer
        Dim installment_pertama As Integer
        Dim intallment As Integer
        Dim terbilang As String = ""
        Dim bayar As Double
        Dim kodesales As String
        Dim tanggal As Date
        Dim counter As Integer
        Dim i As Integer
        Dim flag As Boolean
        Dim splash As Class_splash

        flag = False
        bayar = 0
        ' With nothing checked the handler leaves before the wait screen appears.
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        End If
        splash = New Class_splash
        splash.ShowWaitScreen("Please Wait ")
        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Checked = True Then
                ' The status is changed through execute_commandsql, which closes conn and conn2 on
                ' return; that is why both are reopened below.
                commandsql = "update entry_credit_notes set status = '1' where nomor = '" & aman_sql(ListView1.Items(i).Tag) & "'"
                execute_commandsql(commandsql, "update", "")
                ket_log = ket_log & " " & ListView1.Items(i).Text
                ' An instalment counts as unpaid while debet differs from kredit; column 9 is the
                ' invoice number and column 4 the customer code.
                commandsql = "select count(*) from billing_detail where invoice_number = '" & aman_sql(ListView1.Items(i).SubItems(9).Text) & "' and customer_code = '" & aman_sql(ListView1.Items(i).SubItems(4).Text) & "'  and debet <> kredit "
                ' The count comes back as text such as " 3" and is converted to Integer here.
                jumlah = execute_commandsql(commandsql, "count", "")
                ' Splits the note total (hidden column 14) evenly over the invoice's unpaid
                ' instalments. kredit is an Integer, so each share is a whole amount. Example: a
                ' total of 300000 over 3 unpaid instalments gives 100000 per instalment. With none
                ' unpaid there is nothing to share and the note only returns its goods below.
                kredit = If(jumlah = 0, 0, Convert.ToDouble(ListView1.Items(i).SubItems(14).Text) / jumlah)
                If conn.State <> ConnectionState.Open Then
                    conn.Open()
                End If
                If conn2.State <> ConnectionState.Open Then
                    conn2.Open()
                End If
                ' Ordered by installment so that the first row read is the lowest unpaid
                ' instalment, which is then stored in intallment.
                commandsql = "select *from billing_detail where invoice_number = '" & aman_sql(ListView1.Items(i).SubItems(9).Text) & "' and customer_code = '" & aman_sql(ListView1.Items(i).SubItems(4).Text) & "' and debet <> kredit order by installment"
                Cmd = New MySqlCommand(commandsql, conn)
                Reader = Cmd.ExecuteReader()
                intallment = 0
                Do While Reader.Read
                    ' bayar is the instalment balance after this share: debet 150000, kredit 50000
                    ' and share 100000 give 0. A share larger than what remains gives a negative
                    ' value, which is written as "Minus" followed by the words.
                    bayar = CDbl(Reader.GetString("debet")) - (kredit + Reader.GetString("kredit"))
                    If bayar < 0 Then
                        terbilang = "Minus " & terbilang_konverter.Terbilang(-1 * bayar)
                    Else
                        terbilang = terbilang_konverter.Terbilang(bayar)
                    End If

                    ' Adds the share to kredit and cn_pay and subtracts it from balance on exactly
                    ' one instalment row, identified by invoice, customer, sales order and
                    ' installment.
                    commandsql1 = "update billing_detail set kredit = kredit +  " & kredit & ", balance = balance -  " & kredit & ",terbilang = '" & terbilang & " Rupiah',cn_pay = cn_pay + " & kredit & " where invoice_number = '" & aman_sql(ListView1.Items(i).SubItems(9).Text) & "' and customer_code = '" & aman_sql(ListView1.Items(i).SubItems(4).Text) & "'  and nomor_sales_order = '" & aman_sql(Reader.GetString("nomor_sales_order")) & "' and installment = '" & aman_sql(Reader.GetString("installment")) & "'"
                    ' Written on conn2 because conn still holds the open Reader.
                    Cmd2 = New MySqlCommand(commandsql1, conn2)
                    Reader2 = Cmd2.ExecuteReader()
                    Reader2.Close()
                    ' One entry_credit_notes_detail row per instalment records the share as
                    ' cn_pay. The date is the list text from column 2, parsed back and formatted
                    ' by toSQLDate, so its time part is 00:00:00.
                    commandsql1 = "insert into entry_credit_notes_detail (nomor,invoice_number,kwitansi_number,installment,cn_pay,credit_note_date) values ('" & aman_sql(ListView1.Items(i).Tag) & "','" & aman_sql(ListView1.Items(i).SubItems(9).Text) & "','" & aman_sql(Reader.GetString("kuitansi_number")) & "','" & aman_sql(Reader.GetString("installment")) & "'," & kredit & ",'" & toSQLDate(DateTime.Parse(ListView1.Items(i).SubItems(2).Text)) & "')"
                    Cmd2 = New MySqlCommand(commandsql1, conn2)
                    Reader2 = Cmd2.ExecuteReader()
                    Reader2.Close()
                    Cmd2.Dispose()
                    Cmd2.Dispose()

                    If intallment = 0 Then
                        intallment = Reader.GetString("installment")
                    End If
                Loop
                Cmd.Dispose()
                ' Both connections are closed once the instalments are done, and only conn2 is
                ' reopened for the settlement check.
                conn2.Close()
                conn.Close()
                If conn2.State <> ConnectionState.Open Then
                    conn2.Open()
                End If
                flag = False
                ' The sums cover every row of the invoice, paid or not; grouping by invoice gives
                ' at most one row, and with none flag stays False.
                commandsql = "select sum(debet) as debet1,sum(kredit) as kredit1 from billing_detail where invoice_number = '" & aman_sql(ListView1.Items(i).SubItems(9).Text) & "' and customer_code = '" & aman_sql(ListView1.Items(i).SubItems(4).Text) & "' group by invoice_number"
                Cmd2 = New MySqlCommand(commandsql, conn2)
                Reader2 = Cmd2.ExecuteReader()
                Do While Reader2.Read
                    ' The comparison is on the text the server returns for the two sums.
                    If Reader2.GetString("debet1") = Reader2.GetString("kredit1") Then
                        flag = True
                    Else
                        flag = False
                    End If
                Loop
                Reader2.Close()
                Cmd2.Dispose()
                ' The billing header is marked status_billing '1' only when total debits equal
                ' total credits.
                If flag = True Then
                    commandsql = "update billing set status_billing = '1' where invoice_number = '" & aman_sql(ListView1.Items(i).SubItems(9).Text) & "' and customer_code = '" & aman_sql(ListView1.Items(i).SubItems(4).Text) & "' "
                    Cmd2 = New MySqlCommand(commandsql, conn2)
                    Reader2 = Cmd2.ExecuteReader()
                    Reader2.Close()
                    Cmd2.Dispose()
                End If
                If conn.State <> ConnectionState.Open Then
                    conn.Open()
                End If
                ' Looks up the returned items of this note by its nomor.
                commandsql = "select count(*) from entry_credit_notes_item where nomor= '" & aman_sql(ListView1.Items(i).Tag) & "' "
                Cmd = New MySqlCommand(commandsql, conn)
                If Not Cmd.ExecuteScalar() = 0 Then
                    If conn2.State <> ConnectionState.Open Then
                        conn2.Open()
                    End If
                    Cmd.Dispose()
                    commandsql = "select *from entry_credit_notes_item where nomor= '" & aman_sql(ListView1.Items(i).Tag) & "' "
                    Cmd = New MySqlCommand(commandsql, conn)
                    Reader = Cmd.ExecuteReader()
                    Do While Reader.Read
                        ' Rows with a quantity of zero change no stock.
                        If Not Reader.GetString("quantity") = 0 Then
                            ' Returned goods go back into the note's warehouse (column 7), raising
                            ' both qty_cn and qty_total.
                            commandsql1 = "update inventory_product set qty_cn = qty_cn + " & Reader.GetString("quantity") & ",qty_total = qty_total + " & Reader.GetString("quantity") & " where warehouse_code = '" & aman_sql(ListView1.Items(i).SubItems(7).Text) & "' and product_code = '" & aman_sql(Reader.GetString("product_code")) & "' "
                            Cmd2 = New MySqlCommand(commandsql1, conn2)
                            Reader2 = Cmd2.ExecuteReader()
                            Reader2.Close()
                            Cmd2.Dispose()
                            ' If the product code is also a set code, each component is returned
                            ' as well, at the set quantity times the component quantity; for
                            ' example, 2 sets holding 3 of a component add 6 to that component.
                            commandsql = "select count(*) from product_set where product_set_code = '" & aman_sql(Reader.GetString("product_code")) & "' "
                            Cmd2 = New MySqlCommand(commandsql, conn2)
                            If Not Cmd2.ExecuteScalar() = 0 Then
                                Cmd2.Dispose()
                                ' conn3 takes the component writes because conn2 now holds Reader1
                                ' open.
                                If conn3.State <> ConnectionState.Open Then
                                    conn3.Open()
                                End If
                                commandsql = "select * from product_set where product_set_code = '" & aman_sql(Reader.GetString("product_code")) & "' "
                                Cmd2 = New MySqlCommand(commandsql, conn2)
                                Reader1 = Cmd2.ExecuteReader
                                Do While Reader1.Read

                                    commandsql1 = "update inventory_product set qty_cn = qty_cn + " & Reader.GetString("quantity") * Reader1.GetString("quantity") & ",qty_total = qty_total + " & Reader.GetString("quantity") * Reader1.GetString("quantity") & " where warehouse_code = '" & aman_sql(ListView1.Items(i).SubItems(7).Text) & "' and product_code = '" & aman_sql(Reader1.GetString("product_code")) & "' "
                                    Cmd3 = New MySqlCommand(commandsql1, conn3)
                                    Reader2 = Cmd3.ExecuteReader()
                                    Reader2.Close()
                                    Cmd3.Dispose()

                                Loop
                                Reader1.Close()
                                Cmd2.Dispose()
                                conn3.Close()
                            Else
                                Cmd2.Dispose()
                            End If

                        End If
                    Loop
                    Reader.Close()
                    Cmd.Dispose()
                End If
                ' Both are closed before the next checked row; its execute_commandsql call starts
                ' from closed connections.
                conn.Close()
                conn2.Close()
            End If
        Next

        ' The log line lists the accepted note numbers, each preceded by a space.
        logging("approve yes for data process credit notes posting [" & ket_log & "]")
        ' Reloading drops the accepted notes, which are no longer at status '0', and recomputes
        ' the navigation.
        refreshall()
        splash.CloseWaitScreen()
        splash = Nothing

    End Sub
    ''' <summary>
    ''' Builds "yyyy-MM-dd HH:mm:ss" text by zero-padding each part; month 3, day 5 and 9:07:03
    ''' become "03", "05" and "09:07:03". The parameter is untyped, so the date functions bind to it
    ''' late.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput) As Object
        Dim strYear As String = Year(dateInput)
        Dim strMonth As String = Month(dateInput)
        Dim strDay As String = Microsoft.VisualBasic.Day(dateInput)
        Dim strHour As String = Hour(dateInput)
        Dim strMinute As String = Minute(dateInput)
        Dim strSecond As String = Second(dateInput)
        If Len(strHour) = 1 Then strHour = "0" & strHour Else If Len(strHour) = 0 Then strHour = "00"
        If Len(strMinute) = 1 Then strMinute = "0" & strMinute Else If Len(strMinute) = 0 Then strMinute = "00"
        If Len(strSecond) = 1 Then strSecond = "0" & strSecond Else If Len(strSecond) = 0 Then strSecond = "00"
        If Len(strDay) = 1 Then strDay = "0" & strDay Else If Len(strDay) = 0 Then strDay = "00"
        If Len(strMonth) = 1 Then strMonth = "0" & strMonth Else If Len(strMonth) = 0 Then strMonth = "00"
        toSQLDate = strYear & "-" & strMonth & "-" & strDay & " " & strHour & ":" & strMinute & ":" & strSecond
        toSQLDate = toSQLDate
    End Function
    ''' <summary>
    ''' Closes connect.conn, clears and rebuilds the list, rebuilds both queries with the branch
    ''' filter, and reloads the page at the current limit_awal. It returns False without touching
    ''' buttons or navigation when the load fails, and True otherwise.
    ''' </summary>
    Public Function refreshall()
        Dim commandsql As String
        Dim hasil As String = ""
        connect.conn.Close()
        ' ListView.Clear removes the columns as well as the items, so DataGrid_datafield has to
        ' run before any rows are added.
        ListView1.Clear()
        Call DataGrid_datafield()
        If kode_branc = "ADM" Then
            commandsql_umum = "select * from entry_credit_notes where status = '0' order by credit_note_date asc"
        Else
            commandsql_umum = "select * from entry_credit_notes where nomor like '" & aman_sql(kode_branc) & "-%' and status = '0' order by credit_note_date asc"
        End If
        ' Keeps the current offset so the user stays on the same page; if that page is now beyond
        ' the total, navigasi shows the first-branch label.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then
        Else
            Return False
        End If
        Call entry_credit_notes_Active_True()
        If kode_branc = "ADM" Then
            commandsql_umumqount = "select count(*)  from entry_credit_notes where status = '0' order by credit_note_date asc"
        Else
            commandsql_umumqount = "select count(*)  from entry_credit_notes where nomor like '" & aman_sql(kode_branc) & "-%' and status = '0' order by credit_note_date asc"
        End If
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        Return True
    End Function
    ''' <summary>
    ''' Same steps as yes1_Click, applied without any check-box test to every row left after a fresh
    ''' reload. Only the rows on the current page, up to interval of them, are accepted; pending
    ''' notes on other pages are untouched.
    ''' </summary>
    Private Sub yestoall1_Click(sender As Object, e As System.EventArgs) Handles yestoall1.Click
        Dim commandsql, commandsql1 As String
        Dim ket_log As String = ""
        Dim Cmd As MySqlCommand
        Dim Cmd1 As MySqlCommand
        Dim Cmd2 As MySqlCommand
        Dim Cmd3 As MySqlCommand
        Dim Reader As MySqlDataReader
        Dim Reader1 As MySqlDataReader
        Dim Reader2 As MySqlDataReader
        Dim jumlah As Integer
        Dim kredit As Integer
        Dim installment_pertama As Integer
        Dim intallment As Integer
        Dim terbilang As String = ""
        Dim bayar As Double
        Dim kodesales As String
        Dim tanggal As Date
        Dim counter As Integer
        Dim i As Integer
        Dim flag As Boolean
        Dim splash As Class_splash
        ' Reloading first means the loop works on rows that are still at status '0' in the
        ' database.
        Call refreshall()
        flag = False
        bayar = 0
        ' An empty list after the reload ends the handler before the wait screen appears.
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        splash = New Class_splash
        splash.ShowWaitScreen("Please Wait ")
        ' Every loaded row is processed; there is no Checked test here, unlike yes1_Click.
        For i = 0 To ListView1.Items.Count - 1
            commandsql = "update entry_credit_notes set status = '1' where nomor = '" & aman_sql(ListView1.Items(i).Tag) & "'"
            execute_commandsql(commandsql, "update", "")
            ket_log = ket_log & " " & ListView1.Items(i).Text
            commandsql = "select count(*) from billing_detail  where invoice_number = '" & aman_sql(ListView1.Items(i).SubItems(9).Text) & "' and customer_code = '" & aman_sql(ListView1.Items(i).SubItems(4).Text) & "' and debet <> kredit "
            jumlah = execute_commandsql(commandsql, "count", "")
            ' Uses the same even split as yes1_Click: the total over the unpaid instalments, made
            ' a whole amount by the Integer, and no share when none is unpaid.
            kredit = If(jumlah = 0, 0, Convert.ToDouble(ListView1.Items(i).SubItems(14).Text) / jumlah)
            If conn.State <> ConnectionState.Open Then
                conn.Open()
            End If
            If conn2.State <> ConnectionState.Open Then
                conn2.Open()
            End If
            intallment = 0
            commandsql = "select *from billing_detail where invoice_number = '" & aman_sql(ListView1.Items(i).SubItems(9).Text) & "' and customer_code = '" & aman_sql(ListView1.Items(i).SubItems(4).Text) & "'  and debet <> kredit order by installment"
            Cmd = New MySqlCommand(commandsql, conn)
            Reader = Cmd.ExecuteReader()

            ' Same per-instalment update and detail insert as in yes1_Click, with writes on conn2
            ' while conn holds the reader.
            Do While Reader.Read
                bayar = CDbl(Reader.GetString("debet")) - (kredit + Reader.GetString("kredit"))
                If bayar < 0 Then
                    terbilang = "Minus " & terbilang_konverter.Terbilang(-1 * bayar)
                Else
                    terbilang = terbilang_konverter.Terbilang(bayar)
                End If
                commandsql1 = "update billing_detail set kredit = kredit +  " & kredit & ", balance = balance -  " & kredit & ",terbilang = '" & terbilang & " Rupiah',cn_pay = cn_pay + " & kredit & " where invoice_number = '" & aman_sql(ListView1.Items(i).SubItems(9).Text) & "' and customer_code = '" & aman_sql(ListView1.Items(i).SubItems(4).Text) & "' and nomor_sales_order = '" & aman_sql(Reader.GetString("nomor_sales_order")) & "' and installment = '" & aman_sql(Reader.GetString("installment")) & "'"
                Cmd2 = New MySqlCommand(commandsql1, conn2)
                Reader2 = Cmd2.ExecuteReader()
                Reader2.Close()
                Cmd2.Dispose()
                commandsql1 = "insert into entry_credit_notes_detail (nomor,invoice_number,kwitansi_number,installment,cn_pay,credit_note_date) values ('" & aman_sql(ListView1.Items(i).Tag) & "','" & aman_sql(ListView1.Items(i).SubItems(9).Text) & "','" & aman_sql(Reader.GetString("kuitansi_number")) & "','" & aman_sql(Reader.GetString("installment")) & "'," & kredit & ",'" & toSQLDate(DateTime.Parse(ListView1.Items(i).SubItems(2).Text)) & "')"
                Cmd2 = New MySqlCommand(commandsql1, conn2)
                Reader2 = Cmd2.ExecuteReader()
                Reader2.Close()
                Cmd2.Dispose()
                If intallment = 0 Then
                    intallment = Reader.GetString("installment")
                End If
            Loop
            Cmd.Dispose()
            conn2.Close()
            conn.Close()
            If conn2.State <> ConnectionState.Open Then
                conn2.Open()
            End If
            flag = False
            commandsql = "select sum(debet) as debet1,sum(kredit) as kredit1 from billing_detail where invoice_number = '" & aman_sql(ListView1.Items(i).SubItems(9).Text) & "' and customer_code = '" & aman_sql(ListView1.Items(i).SubItems(4).Text) & "' group by invoice_number"
            Cmd2 = New MySqlCommand(commandsql, conn2)
            Reader2 = Cmd2.ExecuteReader()
            Do While Reader2.Read
                If Reader2.GetString("debet1") = Reader2.GetString("kredit1") Then
                    flag = True
                Else
                    flag = False
                End If
            Loop
            Reader2.Close()
            Cmd2.Dispose()
            If flag = True Then
                commandsql = "update billing set status_billing = '1' where invoice_number = '" & aman_sql(ListView1.Items(i).SubItems(9).Text) & "' and customer_code = '" & aman_sql(ListView1.Items(i).SubItems(4).Text) & "' "
                Cmd2 = New MySqlCommand(commandsql, conn2)
                Reader2 = Cmd2.ExecuteReader()
                Reader2.Close()
                Cmd2.Dispose()
            End If
            If conn.State <> ConnectionState.Open Then
                conn.Open()
            End If
            commandsql = "select count(*) from entry_credit_notes_item where nomor= '" & aman_sql(ListView1.Items(i).Tag) & "' "
            Cmd = New MySqlCommand(commandsql, conn)
            ' conn2 is still open from the settlement check above, so the stock writes can use it
            ' without reopening.
            If Not Cmd.ExecuteScalar() = 0 Then
                Cmd.Dispose()
                commandsql = "select *from entry_credit_notes_item where nomor= '" & aman_sql(ListView1.Items(i).Tag) & "' "
                Cmd = New MySqlCommand(commandsql, conn)
                Reader = Cmd.ExecuteReader()
                Do While Reader.Read
                    If Not Reader.GetString("quantity") = 0 Then
                        commandsql1 = "update inventory_product set qty_cn = qty_cn + " & Reader.GetString("quantity") & ",qty_total = qty_total + " & Reader.GetString("quantity") & " where warehouse_code = '" & aman_sql(ListView1.Items(i).SubItems(7).Text) & "' and product_code = '" & aman_sql(Reader.GetString("product_code")) & "' "
                        Cmd2 = New MySqlCommand(commandsql1, conn2)
                        Reader2 = Cmd2.ExecuteReader()
                        Reader2.Close()
                        Cmd2.Dispose()
                        commandsql = "select count(*) from product_set where product_set_code = '" & aman_sql(Reader.GetString("product_code")) & "' "
                        Cmd2 = New MySqlCommand(commandsql, conn2)
                        If Not Cmd2.ExecuteScalar() = 0 Then
                            Cmd2.Dispose()
                            If conn3.State <> ConnectionState.Open Then
                                conn3.Open()
                            End If
                            commandsql = "select * from product_set where product_set_code = '" & aman_sql(Reader.GetString("product_code")) & "' "
                            Cmd2 = New MySqlCommand(commandsql, conn2)
                            Reader1 = Cmd2.ExecuteReader
                            Do While Reader1.Read
                                commandsql1 = "update inventory_product set qty_cn = qty_cn + " & Reader.GetString("quantity") * Reader1.GetString("quantity") & ",qty_total = qty_total + " & Reader.GetString("quantity") * Reader1.GetString("quantity") & " where warehouse_code = '" & aman_sql(ListView1.Items(i).SubItems(7).Text) & "' and product_code = '" & aman_sql(Reader1.GetString("product_code")) & "' "
                                Cmd3 = New MySqlCommand(commandsql1, conn3)
                                Reader2 = Cmd3.ExecuteReader()
                                Reader2.Close()
                                Cmd3.Dispose()
                            Loop
                            Reader1.Close()
                            Cmd2.Dispose()
                            conn3.Close()
                        Else
                            Cmd2.Dispose()
                        End If
                    End If
                Loop
                Reader.Close()
                Cmd.Dispose()
            End If
            conn.Close()
            conn2.Close()
        Next
        ' The log entry lists every note number processed in this pass.
        logging("approve yes to all for data process credit notes posting [" & ket_log & "]")
        refreshall()
        splash.CloseWaitScreen()
        splash = Nothing
    End Sub

    Private Sub keluar_Click(sender As System.Object, e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moves the offset to the last page: the total rounded down to a multiple of interval, stepped
    ''' back one page on an exact multiple. 250 rows give 200, 300 rows give 200, and 100 or fewer
    ''' give 0.
    ''' </summary>
    Private Sub last1_Click(sender As Object, e As System.EventArgs) Handles last1.Click
        Dim commandsql As String
        If (jumlah_record - interval > 0) Then
            limit_awal = (jumlah_record - (jumlah_record Mod interval))
            If limit_awal = jumlah_record Then
                limit_awal = jumlah_record - interval
            End If
        Else
            limit_awal = 0
        End If
        ' limit_akhir becomes the total and is passed as the LIMIT row count, so the query reads
        ' from the offset to the end.
        limit_akhir = jumlah_record
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps back one page and clamps at offset 0; for example, an offset of 200 becomes 100 with
    ''' limit_akhir 200.
    ''' </summary>
    Private Sub previous1_Click(sender As Object, e As System.EventArgs) Handles previous1.Click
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
    ''' Advances a full page when one fits within the total; otherwise limit_akhir becomes the total
    ''' and the offset still moves on by interval. With 250 rows: from 0 to 100 the next page is 100
    ''' to 200, and from 100 to 200 it is offset 200 with limit_akhir 250.
    ''' </summary>
    Private Sub next1_Click(sender As Object, e As System.EventArgs) Handles next1.Click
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
    ''' Header that currently carries the "&gt; " or "&lt; " sort marker, or Nothing before the
    ''' first click.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' Clicking the marked column again flips the order: a "&gt; " prefix means ascending, so the
    ''' next order is descending. A different column always starts ascending.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        Dim new_sorting_column As ColumnHeader = ListView1.Columns(e.Column)
        Dim sort_order As System.Windows.Forms.SortOrder
        If m_SortingColumn Is Nothing Then
            sort_order = System.Windows.Forms.SortOrder.Ascending
        Else
            If new_sorting_column.Equals(m_SortingColumn) Then

                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = System.Windows.Forms.SortOrder.Descending
                Else
                    sort_order = System.Windows.Forms.SortOrder.Ascending
                End If
            Else
                sort_order = System.Windows.Forms.SortOrder.Ascending
            End If
            ' Strips the two-character marker from the previous header before the new marker is
            ' added.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If
        m_SortingColumn = new_sorting_column
        If sort_order = System.Windows.Forms.SortOrder.Ascending Then
            m_SortingColumn.Text = "> " + m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " + m_SortingColumn.Text
        End If

        ' Each click installs a new ListViewComparer for this column and order, then sorts.
        ListView1.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)
        ListView1.Sort()

        ' Sorting moves rows, so the alternating colours are reapplied by position.
        ListView1.BackColor = Color.White
        For i = 0 To ListView1.Items.Count - 1
            If (i Mod 2 = 0) Then
                ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items(i).BackColor = Color.White
            End If
        Next
    End Sub

    ''' <summary>
    ''' Recomputes the column widths as percentages of the new list width; the items stay in place.
    ''' </summary>
    Private Sub transaksi_entry_credit_notes_SizeChanged(sender As System.Object, e As System.EventArgs) Handles Me.SizeChanged
        Call DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Sets status '2' on the checked notes without any billing or stock change; the reload then
    ''' drops them from the pending list.
    ''' </summary>
    Private Sub reject_Click(sender As System.Object, e As System.EventArgs) Handles reject.Click
        Dim commandsql As String
        Dim i As Integer
        Dim ket_log As String = ""
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        End If

        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Checked = True Then
                commandsql = "update entry_credit_notes set status = '2' where nomor = '" & aman_sql(ListView1.Items(i).Tag) & "'"
                execute_commandsql(commandsql, "update", "")
                ket_log = ket_log & " " & ListView1.Items(i).Text
            End If
        Next
        logging("reject for data process credit notes posting [" & ket_log & "]")
        refreshall()
    End Sub

    ''' <summary>
    ''' Sets status '3' on the checked notes, likewise with no billing or stock change.
    ''' </summary>
    Private Sub cancel1_Click(sender As System.Object, e As System.EventArgs) Handles cancel1.Click
        Dim commandsql As String
        Dim i As Integer
        Dim ket_log As String = ""
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        End If

        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Checked = True Then
                commandsql = "update entry_credit_notes set status = '3' where nomor = '" & aman_sql(ListView1.Items(i).Tag) & "'"
                execute_commandsql(commandsql, "update", "")
                ket_log = ket_log & " " & ListView1.Items(i).Text
            End If
        Next
        logging("cancel for data process credit notes posting [" & ket_log & "]")
        refreshall()
    End Sub

    ''' <summary>
    ''' Opens the detail form as a dialog for the first selected row, passing "edit|" plus its nomor
    ''' through the form's Tag; conn is closed before and after the dialog.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton1.Click
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        id = ListView1.SelectedItems(0).Tag
        entry_credit_notes_detail.Tag = "edit|" & ListView1.SelectedItems(0).Tag
        conn.Close()
        entry_credit_notes_detail.ShowDialog()
        conn.Close()

    End Sub
End Class
