' Lists collection entries from entry_collection whose status_LHI is '0', 100 rows per page, and
' lets the user approve, reject or cancel them; rows are limited to nomor values starting with the
' branch code unless that code is "ADM". execute_commandsql carries most queries. It reconnects,
' then does one of four things: fills ListView1, returns a count, sets the paging label and
' buttons from limit_awal, limit_akhir and jumlah_record, or runs a plain statement. Approval runs
' pengecekan_bank_number, then pengecekan_collector, then optionally pengecekan_jumlah_bank_number
' on a row, and these report through the shared fields cek_valid and kode_cek_bank, not through
' their return values. A row that passes gets its payments written into billing_detail, billing
' and customer, and its status set to '1'; reject and cancel set '2' or '3'. After each action
' refreshall reloads the current page, the navigation state and the page total.
Imports MySql.Data.MySqlClient

Public Class process_collection_posting

    ''' <summary>
    ''' Row most recently added by the select branch of execute_commandsql.
    ''' </summary>
    Dim item As ListViewItem
    Dim button As Byte
    Dim button_foto As Byte
    ''' <summary>
    ''' Set from the Tag of the selected row, which holds that row's nomor, when the detail dialog
    ''' is opened.
    ''' </summary>
    Dim id As String
    ''' <summary>
    ''' Outcome of the last pengecekan_ check. The approve handlers read this field after each call
    ''' instead of the functions' return values.
    ''' </summary>
    Dim cek_valid As Boolean
    ''' <summary>
    ''' Set to True during an approve pass when any processed row fails its checks; after the loop a
    ''' single message box is shown if it is set.
    ''' </summary>
    Dim cek_bank As Boolean
    ''' <summary>
    ''' Records which check failed last: 1 from pengecekan_bank_number, 2 from pengecekan_collector,
    ''' 3 from pengecekan_jumlah_bank_number.
    ''' </summary>
    Dim kode_cek_bank As Byte
    ''' <summary>
    ''' Zero-based offset of the first row on the current page, used as the first LIMIT argument.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' Row number of the last row on the current page. Example: page two of 250 rows has limit_awal
    ''' 100 and limit_akhir 200, shown as "101 - 200 dari 250".
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total matching rows from the last count or navigasi query; next1 and last1 compute their
    ''' offsets from it.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size; every page query asks for at most this many rows.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Base select without LIMIT; paging appends " limit offset,count" to it.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Count query with the same WHERE clause as commandsql_umum; the navigasi mode uses it to
    ''' refresh jumlah_record.
    ''' </summary>
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' Header currently used for sorting. Its text carries a two-character prefix, "&gt; " for
    ''' ascending or "&lt; " for descending, which is stripped when another sort starts.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' Read once when the form object is created. "ADM" sees all rows; any other code limits rows
    ''' to nomor values of the form "&lt;code&gt;-...".
    ''' </summary>
    Dim kode_branc As String = Menu_Utama.ToolStripStatusLabel5.Tag

    ''' <summary>
    ''' Returns True only when the connection file exists, does not read back as "rusak", and
    ''' connect_database1 accepts the settings taken from it.
    ''' </summary>
    Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then

                Return False
            Else

                ' Fields 1 to 4 of the "|"-separated content are server, user, password and port;
                ' field 0 is not used. The file is read again for each field.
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
    ''' Enables the four action buttons unless the first "|" field of Menu_Utama.ButtonItem56.Tag is
    ''' "0". Load calls this after billing_pra_Active_True, so this permission setting decides the
    ''' buttons' final state at load.
    ''' </summary>
    Function autorisasi_user() As Boolean

        If Split(Menu_Utama.ButtonItem56.Tag, "|")(0) = "0" Then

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
    ''' Enables the action buttons only when the current page has rows. ToolStrip3 is re-enabled in
    ''' both cases.
    ''' </summary>
    Function billing_pra_Active_True() As Boolean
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
    ''' Rebuilds the 13 columns with widths given as percentages of the list width; the percentages
    ''' add up to 100. SubItem indexes used elsewhere follow this order: 1 Date, 5 Collector Code, 7
    ''' Bank Number, 8 Bank Date, 10 Total. The last column, "nomor", has width 0, so it is hidden
    ''' but still holds the record key. Other code reads that key as SubItems(Columns.Count - 1).
    ''' </summary>
    Function DataGrid_datafield() As Boolean

        Dim columndata As New ColumnHeader
        ListView1.Columns.Clear()

        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ' Checkboxes mark the rows that the yes, reject and cancel buttons act on.
        ListView1.CheckBoxes = True


        ListView1.Columns.Add("LHI Number", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("SPV Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Coordinator Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Verificator Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collector Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collector Name", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Bank Number", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Bank Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Status LHI", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Total ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add("Note", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("nomor", pengaturan(0), HorizontalAlignment.Left)

        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function
    ''' <summary>
    ''' Int truncates the width. Example: a 905-pixel list gives 90 for 10 percent and 45 for 5
    ''' percent.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Runs commandsql on a new connection. jenis_query picks the handling: "select" fills
    ''' ListView1, "count" stores and returns the row count, "navigasi" counts rows and sets the
    ''' paging label and buttons, and anything else just executes the statement. Returns "done", or
    ''' "fail" when konek_database fails, in which case nothing is run.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim execute_ As String = ""
        Dim command As MySqlCommand
        Dim data As MySqlDataReader
        Dim nilaitxt As String
        Dim ReadOk As String = ""

        ' Closing first avoids the exception Open throws on an open connection, because callers
        ' such as yes1_Click may have left conn open.
        conn.Close()
        If konek_database() = True Then

            conn.Open()
            command = New MySqlCommand(commandsql, conn)

            Select Case jenis_query

                Case Is = "select"
                    ' Clearing first keeps the counter no equal to each new item's index, so
                    ' Items(no) below refers to the same row as item.
                    ListView1.Items.Clear()

                    data = command.ExecuteReader

                    Dim tanggal As Date
                    Dim data_collector As String

                    Dim no As Integer = 0
                    While data.Read
                        item = ListView1.Items.Add(data.GetString("nomor_lhi"))
                        ' The reader's string becomes a Date through VB's implicit conversion. It
                        ' is shown as dd/MM/yyyy, and the approve handlers parse that text back
                        ' into a Date.
                        tanggal = data.GetString("lhi_date")
                        item.SubItems.Add(Format(tanggal, "dd/MM/yyyy"))
                        item.SubItems.Add(data.GetString("spv_code"))
                        item.SubItems.Add(data.GetString("coordinator_code"))
                        item.SubItems.Add(data.GetString("verificator_code"))
                        item.SubItems.Add(data.GetString("collector_code"))

                        ' collector_detail2 returns a "|"-separated string, and field 1 is shown
                        ' as the collector name.
                        data_collector = collector_detail2(data.GetString("collector_code"))
                        item.SubItems.Add(Split(data_collector, "|")(1))
                        item.SubItems.Add(data.GetString("bank_number"))
                        tanggal = data.GetString("bank_date")
                        item.SubItems.Add(Format(tanggal, "dd/MM/yyyy"))
                        ' Status codes 0 to 3 map to Process, Done, Reject and Cancel. Any other
                        ' value adds no subitem, which moves Total, Note and nomor one column to
                        ' the left for that row.
                        If data.GetString("status_LHI") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf data.GetString("status_LHI") = "1" Then
                            item.SubItems.Add("Done")
                        ElseIf data.GetString("status_LHI") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf data.GetString("status_LHI") = "3" Then
                            item.SubItems.Add("Cancel")
                        End If

                        ' The row total is field 1 of the "|"-separated result of
                        ' collection_LHI_detail for this LHI number.
                        nilaitxt = Split(collection_LHI_detail(data.GetString("nomor_lhi")), "|")(1)

                        ' Zero or negative totals are shown unformatted. Positive ones get
                        ' grouping, for example 1250000 becomes 1.250.000 where the group
                        ' separator is a dot.
                        If Int(nilaitxt) <= 0 Then
                            item.SubItems.Add(nilaitxt)
                        Else
                            item.SubItems.Add(format_currency(nilaitxt))
                        End If

                        item.SubItems.Add(data.GetString("note"))
                        item.SubItems.Add(data.GetString("nomor"))

                        item.Tag = data.GetString("nomor")
                        ListView1.Items(no).Tag = data.GetString("nomor")

                        ' Even indexes are light blue and odd ones white; ListView1_ColumnClick
                        ' repaints the same pattern after sorting.
                        If no Mod 2 = 0 Then
                            ListView1.Items(no).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(no).BackColor = Color.White
                        End If
                        no = no + 1
                    End While

                    data.Close()
                    command.Dispose()

                    execute_ = "done"

                Case Is = "count"

                    ' ExecuteScalar returns the count as an Object, which is converted to Integer.
                    ' Str adds a leading space for non-negative numbers, so the return is " 42"
                    ' rather than "42".
                    jumlah_record = command.ExecuteScalar
                    execute_ = Str(jumlah_record)
                    command.Dispose()

                Case Is = "navigasi"

                    jumlah_record = command.ExecuteScalar
                    ' No rows past the offset, for example 0 rows at offset 0: the label reads "0
                    ' - 0 dari 0" and all four buttons are disabled.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel4.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record <= interval Then
                        ToolStripLabel4.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
                        ToolStripLabel4.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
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
                        ToolStripLabel4.Text = limit_awal + 1 & " - " & limit_akhir & " dari " & jumlah_record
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
                    execute_ = "done"
                ' Used for the UPDATE statements. ExecuteReader runs the statement, and the reader
                ' is closed at once because nothing is read from it.
                Case Else

                    data = command.ExecuteReader
                    data.Close()
                    command.Dispose()
                    execute_ = "done"
            End Select
            conn.Close()
            ' Both shared connections are closed whatever the mode, so callers that use conn
            ' directly must reopen it.
            conn2.Close()

        Else
            execute_ = "fail"
        End If
        Return execute_
    End Function

    ''' <summary>
    ''' Clears the Tag and KeyPreview values set during Load.
    ''' </summary>
    Private Sub transaksi_billing_pra_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Tag = ""
        Me.KeyPreview = False
    End Sub

    Private Sub billing_pra_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then

        ElseIf e.KeyCode = Keys.F2 Then

        ElseIf e.KeyCode = Keys.F3 Then

        End If
    End Sub

    Private Sub transaksi_billing_pra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape closes the form.
        If e.KeyChar = ChrW(Keys.Escape) Then
            Me.Close()
        End If
    End Sub

    Private Sub billing_pra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Fixed size set before the columns are built, so DataGrid_datafield sizes them from this
        ' width.
        With Me
            .Height = 660
            .Width = 962
        End With

        button = 10
        DataGrid_datafield()
        limit_awal = 0
        ' Starts on the first page: rows 0 to 100.
        limit_akhir = interval

        If kode_branc = "ADM" Then
            commandsql_umum = "select * from entry_collection where status_LHI = '0' order by nomor_lhi asc"
        Else
            ' The branch code is escaped and followed by "-%", so LIKE matches nomor values that
            ' begin with the code and a dash.
            commandsql_umum = "select * from entry_collection where nomor like '" & MySqlHelper.EscapeString(kode_branc) & "-%' and status_LHI = '0' order by nomor_lhi asc"
        End If

        Me.Tag = ""
        Me.KeyPreview = False

        ' The count query and navigation are only set up when the first page loads. total_all and
        ' autorisasi_user run in every case.
        If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") = "done" Then

            billing_pra_Active_True()
            If kode_branc = "ADM" Then
                commandsql_umumqount = "select count(*) from entry_collection where status_LHI = '0' order by nomor_lhi"
            Else
                commandsql_umumqount = "select count(*) from entry_collection where nomor like '" & MySqlHelper.EscapeString(kode_branc) & "-%' and status_LHI = '0' order by nomor_lhi"
            End If
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else

        End If
        total_all()
        autorisasi_user()
        logging("Open form of process collection posting")

    End Sub



    ''' <summary>
    ''' Returns to offset 0. limit_akhir equals interval here, so it serves as the row count of the
    ''' LIMIT clause.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click

        limit_awal = 0
        limit_akhir = interval
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")


    End Sub
    ''' <summary>
    ''' Approves the checked rows one at a time. Checks run in order and each runs only if the
    ''' previous one passed: bank number and date, then collector, then the bank deposit when
    ''' Menu_Utama.LabelItem1 reads "1". A row that passes has its payments posted and its status
    ''' set to '1'. A failing row is skipped and counted for the final message.
    ''' </summary>
    Private Sub yes1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yes1.Click
        Dim a As Integer = 0
        Dim total As Integer = 0
        Dim status As Integer = 0
        Dim cek_counter As Integer = 1
        Dim current_row As Integer = 0
        Dim ok As Boolean = False
        Dim ok2 As Boolean = False
        Dim commandsql As String
        Dim commandsql2 As String
        Dim class_splash1 As Class_splash
        Dim log As String = ""
        Dim product As String = ""
        Dim command As MySqlCommand
        Dim data As MySqlDataReader

        ' Does nothing when no row is checked, so no wait screen or log entry is produced.
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        End If

        class_splash1 = New Class_splash
        class_splash1.ShowWaitScreen("Please Wait ")

        Dim current_row_check As Integer = 0

        Dim tanggal As Date
        Dim tanggal_bank As Date

        cek_bank = False
        For current_row_check = 0 To ListView1.Items.Count - 1


            If ListView1.Items(current_row_check).Checked = True Then

                pengecekan_bank_number(current_row_check)

                If cek_valid = False Then

                Else

                    ' pengecekan_collector sets cek_valid only when the entry has items. With no
                    ' items, cek_valid keeps the True left by the bank number check.
                    pengecekan_collector(current_row_check)

                    If cek_valid = False Then

                    Else
                        If Menu_Utama.LabelItem1.Text = "1" Then
                            ' pengecekan_jumlah_bank_number changes cek_valid only on failure. On
                            ' a pass, the True from the collector check stands.
                            pengecekan_jumlah_bank_number(current_row_check)

                            If cek_valid = False Then

                            Else

                                cek_valid = True

                            End If
                        End If
                    End If
                End If
                If cek_valid = True Then
                    log = log & " " & ListView1.Items(current_row_check).Text


                    ' "00/00/0000" is replaced by a fixed far-future date. Other text is read by
                    ' Date.Parse under the current culture.
                    If ListView1.Items(current_row_check).SubItems(1).Text = "00/00/0000" Then
                        tanggal = Date.Parse("9998-12-31")
                    Else
                        tanggal = Date.Parse(ListView1.Items(current_row_check).SubItems(1).Text)
                    End If

                    If ListView1.Items(current_row_check).SubItems(10).Text = "00/00/0000" Then
                        tanggal_bank = Date.Parse("9998-12-31")
                    Else
                        ' The bank date text has already passed pengecekan_bank_number, which
                        ' rejects blank and "00/00/0000" values.
                        tanggal_bank = Date.Parse(ListView1.Items(current_row_check).SubItems(8).Text)
                    End If


                    ' Payments are posted only when the entry has at least one row in
                    ' entry_collection_item; the status updates further down run either way.
                    commandsql2 = "select count(*) from entry_collection_item where nomor = '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).Text) & "' limit 1"
                    If conn.State <> ConnectionState.Open Then
                        conn.Open()
                    End If

                    command = New MySqlCommand(commandsql2, conn)

                    If command.ExecuteScalar <> 0 Then

                        If conn2.State <> ConnectionState.Open Then
                            conn2.Open()
                        End If

                        command.Dispose()


                        ' For LHI numbers starting with "DP", the posting also writes the row's
                        ' collector code into billing_detail; other entries keep the collector
                        ' already stored there.
                        If Mid(ListView1.Items(current_row_check).Text, 1, 2) = "DP" Then


                            ' t2 holds this entry's nonzero item payments, matched to
                            ' billing_detail on kwitansi, invoice and customer. Lines whose lhi_no
                            ' already equals this LHI are left out, so posting the same LHI again
                            ' adds nothing. Example: balance 500000 with pay 200000 becomes
                            ' balance 300000, and kredit and pay each grow by 200000.
                            commandsql = " update billing_detail as t1, " _
                                         & " (select a.kwitansi_number, a.invoice_number,a.customer_code, a.pay, a.nomor_lhi from entry_collection_item a, billing_detail b where (a.kwitansi_number = b.kuitansi_number and a.invoice_number = b.invoice_number and a.customer_code=b.customer_code) and nomor = '" _
                                            & MySqlHelper.EscapeString(ListView1.Items(current_row_check).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).Text) & "' and ( b.lhi_no <> '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).Text) & "') and a.pay <> 0) as t2 " _
                                            & " set t1.kredit= t1.kredit + t2.pay ,t1.balance=t1.balance - t2.pay, t1.pay=t1.pay + t2.pay, t1.lhi_no= t2.nomor_lhi, t1.lhi_date='" & toSQLDate(tanggal) & "' ,t1.collection_date='" & toSQLDate(tanggal_bank) & "',t1.collector_code = '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).SubItems(5).Text) & _
                                            "',t1.bank_number = '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).SubItems(7).Text) & "',t1.bank_date = '" & toSQLDate(tanggal_bank) & "' where t1.kuitansi_number = t2.kwitansi_number and t1.invoice_number = t2.invoice_number and t1.customer_code = t2.customer_code "


                            command = New MySqlCommand(commandsql, conn)
                            data = command.ExecuteReader
                            data.Close()
                            command.Dispose()

                        Else


                            commandsql = " update billing_detail as t1, " _
                                        & " (select a.kwitansi_number, a.invoice_number,a.customer_code, a.pay, a.nomor_lhi from entry_collection_item a, billing_detail b where (a.kwitansi_number = b.kuitansi_number and a.invoice_number = b.invoice_number and a.customer_code=b.customer_code) and nomor = '" _
                                           & MySqlHelper.EscapeString(ListView1.Items(current_row_check).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).Text) & "' and ( b.lhi_no <> '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).Text) & "') and a.pay <> 0) as t2 " _
                                           & " set t1.kredit= t1.kredit + t2.pay ,t1.balance=t1.balance - t2.pay, t1.pay=t1.pay + t2.pay, t1.lhi_no= t2.nomor_lhi, t1.lhi_date='" & toSQLDate(tanggal) & "' ,t1.collection_date='" & toSQLDate(tanggal_bank) & "', t1.bank_number = '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).SubItems(7).Text) & "',t1.bank_date = '" & toSQLDate(tanggal_bank) & "' where t1.kuitansi_number = t2.kwitansi_number and t1.invoice_number = t2.invoice_number and t1.customer_code = t2.customer_code "


                            command = New MySqlCommand(commandsql, conn)
                            data = command.ExecuteReader
                            data.Close()
                            command.Dispose()

                        End If

                        ' For each invoice touched by this LHI, sums debet and kredit and counts
                        ' the detail rows over all its billing_detail lines. status_billing
                        ' becomes '1' when the sums match and the count equals total_installment.
                        ' Example: three lines of debet 100 each, kredit now 300,
                        ' total_installment 3 gives '1'.
                        commandsql = " update billing  as t3, " _
                                    & " (select  sum(t1.debet) as debet1,sum(t1.kredit) as kredit1, count(t1.installment) as installment1, t1.invoice_number,t1.customer_code from billing_detail as t1," _
                                                    & " (select invoice_number, kuitansi_number, customer_code, installment  from billing_detail " _
                                                    & " where lhi_no = '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).Text) & "'" _
                                                    & " group by invoice_number,customer_code) as t2" _
                                    & " where t1. invoice_number = t2.invoice_number and t1.customer_code = t2.customer_code" _
                                    & " group by t1.invoice_number) as temp2 " _
                                    & " set t3.status_billing = '1'" _
                                    & " where t3.invoice_number = temp2.invoice_number and t3.customer_code = temp2.customer_code and (temp2.debet1 = temp2.kredit1 and t3.total_installment = temp2.installment1) "

                        command = New MySqlCommand(commandsql, conn)
                        data = command.ExecuteReader
                        data.Close()
                        command.Dispose()


                        ' Sets last_payment_date on each customer with lines under this LHI, using
                        ' one bank_date per customer from the group.
                        commandsql = " update customer as t3, " _
                                    & " (select  customer_code, bank_date  from billing_detail " _
                                    & " where lhi_no = '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).Text) & "'" _
                                    & " group by customer_code ) as t2 " _
                                    & " set last_payment_date = t2.bank_date where t3.customer_code = t2.customer_code "

                        command = New MySqlCommand(commandsql, conn)
                        data = command.ExecuteReader
                        data.Close()
                        command.Dispose()
                        ok = True
                    End If
                    conn2.Close()

                    ' Both status tables change through execute_commandsql, which closes conn when
                    ' done; the next row reopens it before its count query.
                    commandsql = "update entry_lembar_hasil_inkaso set status_LHI = '1' where nomor = '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).Text) & "' "
                    execute_commandsql(commandsql, "update", "")

                    commandsql = "update entry_collection set status_LHI = '1' where nomor = '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).Text) & "' "
                    execute_commandsql(commandsql, "update", "")

                Else
                    ' Rows that fail any check stay at status '0' and remain in the list after the
                    ' refresh.
                    cek_bank = True
                End If

            End If
        Next

        If cek_bank = True Then
            ' kode_cek_bank is not shown, so one message names all the checked areas.
            MsgBox("Please check bank number/bank date and kwitansi/collector and amount of pay", MsgBoxStyle.Information, "Information")
        End If
        logging("approve yes for data process collection posting [" & log & "]")
        ' Reloads the current page; approved rows now have status '1' and drop out of the list.
        refreshall()
        class_splash1.CloseWaitScreen()
        class_splash1 = Nothing
    End Sub

    ''' <summary>
    ''' Builds a "year-month-day hour:minute:second" string for SQL from any value that Year, Month
    ''' and the other date functions accept. One-digit parts get a leading zero, for example month 3
    ''' gives "03" and hour 9 gives "09". The year is not padded. These functions return numbers, so
    ''' the length checks only ever see one or two digits.
    ''' </summary>
    Function toSQLDate(ByVal dateInput) As Object
        Dim result As Object

        Dim tahun As String = Year(dateInput)
        Dim bulan As String = Month(dateInput)
        Dim hari As String = Microsoft.VisualBasic.Day(dateInput)
        Dim jam As String = Hour(dateInput)
        Dim menit As String = Minute(dateInput)
        Dim detik As String = Second(dateInput)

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

        result = tahun & "-" & bulan & "-" & hari & " " & jam & ":" & menit & ":" & detik
        result = result
        Return result
    End Function

    ''' <summary>
    ''' Reloads the page at the current limit_awal instead of returning to the first page.
    ''' ListView1.Clear removes the columns as well as the rows, so DataGrid_datafield must rebuild
    ''' them first. Returns False and stops before the button, navigation and total updates when the
    ''' select fails.
    ''' </summary>
    Function refreshall()
        Dim ReadOk As String = ""


        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()

        If kode_branc = "ADM" Then
            commandsql_umum = "select * from entry_collection where status_LHI = '0' order by nomor_lhi asc"
        Else
            commandsql_umum = "select * from entry_collection where nomor like '" & MySqlHelper.EscapeString(kode_branc) & "-%' and status_LHI = '0' order by nomor_lhi asc"
        End If

        If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") = "done" Then

        Else
            Return False
        End If

        billing_pra_Active_True()

        If kode_branc = "ADM" Then
            commandsql_umumqount = "select count(*)  from entry_collection where status_LHI = '0' order by nomor_lhi asc"
        Else
            commandsql_umumqount = "select count(*)  from entry_collection where nomor like '" & MySqlHelper.EscapeString(kode_branc) & "-%' and status_LHI = '0' order by nomor_lhi asc"
        End If

        execute_commandsql(commandsql_umumqount, "navigasi", "")
        total_all()
        Return True
    End Function
    ''' <summary>
    ''' Fails with kode_cek_bank 1 when cell 7 or cell 8 of the row is blank, or when cell 8 reads
    ''' 00/00/0000. Any other text passes.
    ''' </summary>
    Function pengecekan_bank_number(ByVal colom As Integer) As Boolean

        ' Callers read cek_valid, not this return value. On success kode_cek_bank keeps whatever
        ' value it had before.
        If ListView1.Items(colom).SubItems(7).Text = "" Or String.IsNullOrEmpty(ListView1.Items(colom).SubItems(7).Text) = True Then
            cek_valid = False
            kode_cek_bank = 1
            Return False
        ElseIf ListView1.Items(colom).SubItems(8).Text = "" Or ListView1.Items(colom).SubItems(8).Text = "00/00/0000" Or String.IsNullOrEmpty(ListView1.Items(colom).SubItems(8).Text) = True Then
            cek_valid = False
            kode_cek_bank = 1
            Return False
        Else
            cek_valid = True
            Return True
        End If

    End Function
    ''' <summary>
    ''' Compares this entry's payments with what is left on its bank number. Left means the deposit
    ''' in nomor_bank minus payments already posted with status '1' under that bank number. Example:
    ''' deposit 1000000 with 700000 posted leaves 300000, so an entry of 400000 fails with code 3
    ''' and one of 300000 passes. On a pass neither shared field changes.
    ''' </summary>
    Function pengecekan_jumlah_bank_number(ByVal colom As Integer) As Boolean
        Dim commandsql_cek As String
        Dim command As MySqlCommand
        Dim data As MySqlDataReader
        Dim temp_total As Double = 0
        Dim bank_deposit As Double = 0
        Dim jumlah_balance As Double = 0
        Dim commandsql_cek2 As String
        Dim i As Integer = colom

        ' An entry with no items keeps temp_total at 0, so it only fails when posted payments
        ' exceed the deposit.
        commandsql_cek2 = "select count(*) from entry_collection_item where nomor = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & MySqlHelper.EscapeString(ListView1.Items(i).Text) & "' "
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        command = New MySqlCommand(commandsql_cek2, conn)

        If command.ExecuteScalar <> 0 Then
            If conn2.State <> ConnectionState.Open Then
                conn2.Open()
            End If

            command.Dispose()

            'hitung total

            commandsql_cek = "select sum(pay) as jumlah_pay from entry_collection_item where nomor = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & MySqlHelper.EscapeString(ListView1.Items(i).Text) & "'"
            command = New MySqlCommand(commandsql_cek, conn)
            data = command.ExecuteReader
            While data.Read

                ' The reader's string becomes a Double through implicit conversion. The sum is one
                ' row, so the loop runs once.
                temp_total = data.GetString("jumlah_pay")

            End While

            data.Close()
            command.Dispose()
        End If

        ' A bank number missing from nomor_bank leaves bank_deposit at 0.
        commandsql_cek = "select count(*) from nomor_bank where bank_number = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(7).Text) & "'"
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        command = New MySqlCommand(commandsql_cek, conn)

        If command.ExecuteScalar <> 0 Then
            If conn2.State <> ConnectionState.Open Then
                conn2.Open()
            End If

            command.Dispose()

            'hitung total

            commandsql_cek = "select deposit from nomor_bank where bank_number = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(7).Text) & "'"
            command = New MySqlCommand(commandsql_cek, conn)
            data = command.ExecuteReader
            While data.Read

                bank_deposit = data.GetString("deposit")

            End While

            data.Close()
            command.Dispose()
        End If
        conn2.Close()

        commandsql_cek = "select  sum(pay) as total from entry_collection a, entry_collection_item b where a.nomor = b.nomor and  a.bank_number = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(7).Text) & "' and a.status_LHI = '1' "
        command = New MySqlCommand(commandsql_cek, conn)
        data = command.ExecuteReader
        While data.Read

            ' SUM returns NULL when no posted rows share the bank number, and that case counts as
            ' 0 here.
            If IsDBNull(data("total")) Or data("total") Is Nothing Then
                jumlah_balance = 0
            Else
                jumlah_balance = data.GetString("total")
            End If

        End While

        data.Close()
        command.Dispose()


        ' Only when the current tables give 0 are the backup tables summed in their place; the two
        ' sums are never added together.
        If jumlah_balance = 0 Then

            commandsql_cek = "select  sum(pay) as total from entry_collection_backup a, entry_collection_item_backup b where a.nomor = b.nomor and  a.bank_number = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(7).Text) & "' and a.status_LHI = '1' "
            command = New MySqlCommand(commandsql_cek, conn)
            data = command.ExecuteReader
            While data.Read

                If IsDBNull(data("total")) Or data("total") Is Nothing Then
                    jumlah_balance = 0
                Else
                    jumlah_balance = data.GetString("total")
                End If

            End While

            data.Close()
            command.Dispose()
        End If


        ' The current entry is still at status '0', so its own payments are not part of
        ' jumlah_balance.
        If temp_total > bank_deposit - (jumlah_balance) Then
            kode_cek_bank = 3
            cek_valid = False
            Return True
        Else

        End If

    End Function

    ''' <summary>
    ''' Checks that each of the entry's items on an installment other than 1 belongs to a billing
    ''' line whose collector_code matches this row's collector code, compared case-insensitively.
    ''' Lines already posted under this LHI are skipped. The first mismatch sets code 2 and stops.
    ''' Items on installment 1 are not compared.
    ''' </summary>
    Function pengecekan_collector(ByVal colom As Integer) As Boolean
        Dim commandsql_cek As String
        Dim command As MySqlCommand
        Dim data As MySqlDataReader
        Dim commandsql_cek2 As String
        Dim i As Integer = colom

        commandsql_cek2 = "select count(*) from entry_collection_item where nomor = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & MySqlHelper.EscapeString(ListView1.Items(i).Text) & "' "
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        command = New MySqlCommand(commandsql_cek2, conn)


        If command.ExecuteScalar <> 0 Then
            If conn2.State <> ConnectionState.Open Then
                conn2.Open()
            End If

            command.Dispose()

            commandsql_cek = "select b.collector_code, a.installment from entry_collection_item a, billing_detail b where (a.kwitansi_number = b.kuitansi_number and a.invoice_number = b.invoice_number and a.customer_code=b.customer_code) and nomor = '" _
                            & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & MySqlHelper.EscapeString(ListView1.Items(i).Text) & "' and ( b.lhi_no <> '" & MySqlHelper.EscapeString(ListView1.Items(i).Text) & "')"

            command = New MySqlCommand(commandsql_cek, conn)
            data = command.ExecuteReader
            While data.Read

                ' The installment text is compared to the number 1 through VB's implicit
                ' conversion.
                If data.GetString("installment") <> 1 Then
                    If LCase(data.GetString("collector_code")) = LCase(ListView1.Items(i).SubItems(5).Text) Then
                    Else
                        ' The reader is closed before the early return, because conn allows only
                        ' one open reader and later commands reuse it.
                        data.Close()
                        command.Dispose()
                        kode_cek_bank = 2
                        cek_valid = False
                        Return False
                    End If
                End If

            End While

            data.Close()
            command.Dispose()
            cek_valid = True
            Return True
        Else
            ' With no items this returns without changing cek_valid or kode_cek_bank.
            conn2.Close()
        End If

    End Function

    ''' <summary>
    ''' Approves every row on the current page, checked or not, using the same checks and postings
    ''' as yes1_Click. It starts with refreshall, so the rows match the database. Only the rows of
    ''' the loaded page are processed, at most interval of them. With an empty page the loop is
    ''' skipped, but logging and the refresh still run.
    ''' </summary>
    Private Sub yestoall1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yestoall1.Click

        refreshall()

        Dim a As Integer = 0
        Dim total As Integer = 0
        Dim status As Integer = 0
        Dim cek_counter As Integer = 1
        Dim current_row As Integer = 0
        Dim ok As Boolean = False
        Dim ok2 As Boolean = False
        Dim commandsql As String
        Dim commandsql2 As String
        Dim class_splash1 As Class_splash
        Dim log As String = ""
        Dim product As String = ""
        Dim command As MySqlCommand
        Dim data As MySqlDataReader

        class_splash1 = New Class_splash
        class_splash1.ShowWaitScreen("Please Wait ")

        cek_bank = False
        Dim current_row_check As Integer = 0
        Dim tanggal As Date
        Dim tanggal_bank As Date

        ' No Checked test here: each row on the page goes through the checks.
        For current_row_check = 0 To ListView1.Items.Count - 1
            pengecekan_bank_number(current_row_check)
            If cek_valid = False Then
            Else

                pengecekan_collector(current_row_check)

                If cek_valid = False Then

                Else
                    If Menu_Utama.LabelItem1.Text = "1" Then
                        pengecekan_jumlah_bank_number(current_row_check)

                        If cek_valid = False Then

                        Else
                            cek_valid = True

                        End If
                    End If
                End If
            End If
            If cek_valid = True Then
                log = log & " " & ListView1.Items(current_row_check).Text

                If ListView1.Items(current_row_check).SubItems(1).Text = "00/00/0000" Then
                    tanggal = Date.Parse("9998-12-31")
                Else
                    tanggal = Date.Parse(ListView1.Items(current_row_check).SubItems(1).Text)
                End If

                If ListView1.Items(current_row_check).SubItems(10).Text = "00/00/0000" Then
                    tanggal_bank = Date.Parse("9998-12-31")
                Else
                    tanggal_bank = Date.Parse(ListView1.Items(current_row_check).SubItems(8).Text)
                End If

                ' Same gate as yes1_Click: payments are posted only when items exist, and the
                ' status updates below still run.
                commandsql2 = "select count(*) from entry_collection_item where nomor = '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).Text) & "' "
                If conn.State <> ConnectionState.Open Then
                    conn.Open()
                End If

                command = New MySqlCommand(commandsql2, conn)

                If command.ExecuteScalar <> 0 Then

                    If conn2.State <> ConnectionState.Open Then
                        conn2.Open()
                    End If

                    command.Dispose()


                    ' As in yes1_Click, "DP" entries also overwrite collector_code on the billing
                    ' lines.
                    If Mid(ListView1.Items(current_row_check).Text, 1, 2) = "DP" Then
                        commandsql = " update billing_detail as t1, " _
                                     & " (select a.kwitansi_number, a.invoice_number,a.customer_code, a.pay, a.nomor_lhi from entry_collection_item a, billing_detail b where (a.kwitansi_number = b.kuitansi_number and a.invoice_number = b.invoice_number and a.customer_code=b.customer_code) and nomor = '" _
                                        & MySqlHelper.EscapeString(ListView1.Items(current_row_check).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).Text) & "' and ( b.lhi_no <> '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).Text) & "') and a.pay <> 0) as t2 " _
                                        & " set t1.kredit= t1.kredit + t2.pay ,t1.balance=t1.balance - t2.pay, t1.pay=t1.pay + t2.pay, t1.lhi_no= t2.nomor_lhi, t1.lhi_date='" & toSQLDate(tanggal) & "' ,t1.collection_date='" & toSQLDate(tanggal_bank) & "',t1.collector_code = '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).SubItems(5).Text) & _
                                        "',t1.bank_number = '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).SubItems(7).Text) & "',t1.bank_date = '" & toSQLDate(tanggal_bank) & "' where t1.kuitansi_number = t2.kwitansi_number and t1.invoice_number = t2.invoice_number and t1.customer_code = t2.customer_code "


                        command = New MySqlCommand(commandsql, conn)
                        data = command.ExecuteReader
                        data.Close()
                        command.Dispose()

                    Else


                        commandsql = " update billing_detail as t1, " _
                                    & " (select a.kwitansi_number, a.invoice_number,a.customer_code, a.pay, a.nomor_lhi from entry_collection_item a, billing_detail b where (a.kwitansi_number = b.kuitansi_number and a.invoice_number = b.invoice_number and a.customer_code=b.customer_code) and nomor = '" _
                                       & MySqlHelper.EscapeString(ListView1.Items(current_row_check).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).Text) & "' and ( b.lhi_no <> '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).Text) & "') and a.pay <> 0) as t2 " _
                                       & " set t1.kredit= t1.kredit + t2.pay ,t1.balance=t1.balance - t2.pay, t1.pay=t1.pay + t2.pay, t1.lhi_no= t2.nomor_lhi, t1.lhi_date='" & toSQLDate(tanggal) & "' ,t1.collection_date='" & toSQLDate(tanggal_bank) & "', t1.bank_number = '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).SubItems(7).Text) & "',t1.bank_date = '" & toSQLDate(tanggal_bank) & "' where t1.kuitansi_number = t2.kwitansi_number and t1.invoice_number = t2.invoice_number and t1.customer_code = t2.customer_code "


                        command = New MySqlCommand(commandsql, conn)
                        data = command.ExecuteReader
                        data.Close()
                        command.Dispose()

                    End If

                    ' Marks fully paid invoices touched by this LHI, using the same rule as
                    ' yes1_Click.
                    commandsql = " update billing  as t3, " _
                                & " (select  sum(t1.debet) as debet1,sum(t1.kredit) as kredit1, count(t1.installment) as installment1, t1.invoice_number,t1.customer_code from billing_detail as t1," _
                                                & " (select invoice_number, kuitansi_number, customer_code, installment  from billing_detail " _
                                                & " where lhi_no = '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).Text) & "'" _
                                                & " group by invoice_number,customer_code) as t2" _
                                & " where t1. invoice_number = t2.invoice_number and t1.customer_code = t2.customer_code" _
                                & " group by t1.invoice_number) as temp2 " _
                                & " set t3.status_billing = '1'" _
                                & " where t3.invoice_number = temp2.invoice_number and t3.customer_code = temp2.customer_code and (temp2.debet1 = temp2.kredit1 and t3.total_installment = temp2.installment1) "

                    command = New MySqlCommand(commandsql, conn)
                    data = command.ExecuteReader
                    data.Close()
                    command.Dispose()


                    commandsql = " update customer as t3, " _
                            & " (select  customer_code, bank_date  from billing_detail " _
                            & " where lhi_no = '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).Text) & "'" _
                            & " group by customer_code ) as t2 " _
                            & " set last_payment_date = t2.bank_date where t3.customer_code = t2.customer_code "

                    command = New MySqlCommand(commandsql, conn)
                    data = command.ExecuteReader
                    data.Close()
                    command.Dispose()
                    ok = True
                End If
                ' The status moves to '1' in both tables after the postings, or directly when the
                ' entry has no items.
                conn2.Close()
                commandsql = "update entry_lembar_hasil_inkaso set status_LHI = '1' where nomor = '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).Text) & "' "
                execute_commandsql(commandsql, "update", "")

                commandsql = "update entry_collection set status_LHI = '1' where nomor = '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & MySqlHelper.EscapeString(ListView1.Items(current_row_check).Text) & "' "
                execute_commandsql(commandsql, "update", "")

            Else
                cek_bank = True
            End If

        Next


        If cek_bank = True Then
            MsgBox("Please check bank number/bank date and kwitansi/collector and amount of pay", MsgBoxStyle.Information, "Information")
        End If
        logging("approve yes to all for data process collection posting [" & log & "]")
        ' Reloads the page, so the rows processed in this pass leave the list.
        refreshall()
        class_splash1.CloseWaitScreen()
        class_splash1 = Nothing
    End Sub

    Private Sub keluar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Jumps to the start of the last page. Example: 250 rows gives ((249) \ 100) * 100 = 200 and
    ''' 300 rows also gives 200. limit_akhir is passed as the LIMIT count; it is larger than the
    ''' rows remaining, so MySQL returns just those.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click

        If jumlah_record - interval > 0 Then

            limit_awal = ((jumlah_record - 1) \ interval) * interval
        Else
            limit_awal = 0
        End If


        limit_akhir = jumlah_record
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click

        ' Steps back one page and never goes below offset 0. Example: offset 200 becomes 100 with
        ' limit_akhir 200.
        If (limit_awal - interval >= 0) Then

            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If

        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        ' Advances a full page while it fits within jumlah_record. Otherwise the end is clamped to
        ' the total. Example: 250 rows at 100..200 move to 200..250, which navigasi shows as "201
        ' - 250 dari 250".
        If limit_akhir + interval <= jumlah_record Then

            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If

        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Sorts by the clicked column. A second click on the same header flips between ascending and
    ''' descending, and a new column starts ascending. The "&gt; " or "&lt; " prefix shows the
    ''' direction: it is removed from the previous header with Substring(2) before the new header
    ''' gets one.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, _
     ByVal e As ColumnClickEventArgs) Handles ListView1.ColumnClick

        Dim new_sorting_column As ColumnHeader = _
            ListView1.Columns(e.Column)

        Dim sort_order As System.Windows.Forms.SortOrder
        If m_SortingColumn Is Nothing Then

            sort_order = SortOrder.Ascending
        Else

            If new_sorting_column.Equals(m_SortingColumn) Then

                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else

                sort_order = SortOrder.Ascending
            End If
            m_SortingColumn.Text = _
                m_SortingColumn.Text.Substring(2)
        End If
        m_SortingColumn = new_sorting_column

        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        ' Sorting is handed to ListViewComparer with the column index and direction.
        ListView1.ListViewItemSorter = New _
            ListViewComparer(e.Column, sort_order)

        ListView1.Sort()

        ' Sorting reorders the rows, so the alternating colours are set again from the new
        ' indexes.
        ListView1.BackColor = Color.White

        Dim i As Integer

        For i = 0 To ListView1.Items.Count - 1
            If i Mod 2 = 0 Then
                ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
            Else

                ListView1.Items(i).BackColor = Color.White
            End If
        Next

    End Sub

    Private Sub transaksi_billing_pra_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged

        ' Rebuilding the columns sets their widths from the new list size. The new headers carry
        ' no sort prefix.
        DataGrid_datafield()


    End Sub

    ''' <summary>
    ''' Sets status '2' for each checked row in entry_collection and entry_lembar_hasil_inkaso,
    ''' matched on nomor alone. No checks run and no payments are posted. The LHI numbers are
    ''' logged, and the refresh removes the rows because their status is no longer '0'.
    ''' </summary>
    Private Sub reject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reject.Click
        Dim commandsql As String

        Dim log As String = ""

        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        Else
            For current_row = 0 To ListView1.Items.Count - 1
                If ListView1.Items(current_row).Checked = True Then

                    ' Each call to execute_commandsql opens its own connection, so every row costs
                    ' two reconnects.
                    commandsql = "update entry_collection set status_LHI = '2' where nomor = '" & MySqlHelper.EscapeString(ListView1.Items(current_row).SubItems(ListView1.Columns.Count - 1).Text) & "'"
                    execute_commandsql(commandsql, "update", "")

                    commandsql = "update entry_lembar_hasil_inkaso set status_LHI = '2' where nomor = '" & MySqlHelper.EscapeString(ListView1.Items(current_row).SubItems(ListView1.Columns.Count - 1).Text) & "'"
                    execute_commandsql(commandsql, "update", "")
                    log = log & " " & ListView1.Items(current_row).Text
                End If
            Next
            logging("reject for data process collection posting [" & log & "]")
            refreshall()
        End If
    End Sub

    ''' <summary>
    ''' Works like reject_Click but writes status '3'.
    ''' </summary>
    Private Sub cancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancel1.Click
        Dim commandsql As String

        Dim log As String = ""

        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        Else
            For current_row = 0 To ListView1.Items.Count - 1
                If ListView1.Items(current_row).Checked = True Then

                    commandsql = "update entry_collection set status_LHI = '3' where nomor = '" & MySqlHelper.EscapeString(ListView1.Items(current_row).SubItems(ListView1.Columns.Count - 1).Text) & "'"
                    execute_commandsql(commandsql, "update", "")

                    commandsql = "update entry_lembar_hasil_inkaso set status_LHI = '3' where nomor = '" & MySqlHelper.EscapeString(ListView1.Items(current_row).SubItems(ListView1.Columns.Count - 1).Text) & "'"
                    execute_commandsql(commandsql, "update", "")
                    log = log & " " & ListView1.Items(current_row).Text
                End If
            Next
            logging("cancel for data process collection posting [" & log & "]")
            refreshall()
        End If
    End Sub
    ''' <summary>
    ''' Totals the Total column of the rows on the current page only. Dots are removed before Val,
    ''' so "1.250.000" adds 1250000. Val reads digits until the first character it cannot parse.
    ''' </summary>
    Function total_all() As Object
        Dim temp_total As Double
        temp_total = 0

        If ListView1.Items.Count = 0 Then
            ToolStripLabel1.Text = "Total : 0"
        Else
            For i = 0 To ListView1.Items.Count - 1
                temp_total = temp_total + Val(Replace(ListView1.Items(i).SubItems(10).Text, ".", ""))
            Next

            ToolStripLabel1.Text = "Total : " & format_currency(temp_total)
        End If


        Return True
    End Function

    ''' <summary>
    ''' Opens entry_collection_detail modally for the first selected row. Its Tag is "edit|&lt;LHI
    ''' number&gt;|&lt;nomor&gt;|Existing". conn is closed beforehand, and nothing happens when no
    ''' row is selected.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If ListView1.Items.Count = 0 Then
            Exit Sub
        Else
            If ListView1.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            button = 2
            id = ListView1.SelectedItems(0).Tag
            entry_collection_detail.Tag = "edit|" & ListView1.SelectedItems(0).Text & "|" & ListView1.SelectedItems(0).SubItems(ListView1.Columns.Count - 1).Text & "|Existing"
            conn.Close()
            entry_collection_detail.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Non-numeric text becomes "0". Commas are removed and the value is converted to Long. The
    ''' result uses the current culture's group separator:
    ''' 1250000 becomes 1.250.000 where that separator is a dot.
    ''' </summary>
    Function format_currency(ByVal nilaitxt As String) As String
        Dim nilai As Long

        If Len(nilaitxt) > 0 Then
            ' A leading dot causes every dot to be removed, so ".500" becomes "500".
            If nilaitxt.Substring(0, 1) = "." Then
                nilaitxt = Replace(nilaitxt, ".", "")
            End If

            If IsNumeric(nilaitxt) = False Then
                nilaitxt = "0"
            Else

                ' "0" and empty input are returned unchanged.
                If nilaitxt <> "0" Then

                    ' Int truncates after the commas are removed. "##,#" then puts back the
                    ' culture's group separator, so "500" stays "500" and larger values gain
                    ' separators.
                    nilai = Int(Replace(nilaitxt, ",", ""))
                    Dim temp As String = nilai.ToString("##,#")
                    If nilaitxt <> temp Then
                        nilaitxt = temp
                    End If
                End If
            End If

        End If
        Return nilaitxt
    End Function
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

End Class
