' Lists entry_collection rows whose status_LHI is '0' in a paged, checkable ListView, and lets the
' user post, reject or cancel them. The Load handler and refreshall build a base select and a
' matching count query into shared fields. Unless the branch tag is "ADM", both are limited to
' that branch's nomor prefix. execute_commandsql then fills the list from the select and sets the
' paging label and buttons from the count. Posting validates each row with up to three checks that
' report through the shared cek_valid flag. A row that passes has its item payments added to
' billing_detail, may close its billing, stamps the customer's last payment date and gets
' status_LHI '1'.
Imports MySql.Data.MySqlClient
Public Class process_collection_posting_back
    Dim item As ListViewItem
    Dim button, button_foto As Byte
    Dim id As String
    ''' <summary>
    ''' Shared result flag of the check methods. Each check sets it to False on failure; some leave
    ''' it untouched on success. The posting loops read it after each check instead of using return
    ''' values.
    ''' </summary>
    Dim cek_valid As Boolean
    Dim cek_bank As Boolean
    ''' <summary>
    ''' Failure reason set by the checks: 1 for a missing bank number or bank date, 2 for a
    ''' collector mismatch, 3 for an amount above the remaining bank deposit.
    ''' </summary>
    Dim kode_cek_bank As Byte
    ''' <summary>
    ''' Zero-based row offset of the page being shown. It is used as the offset in the SQL limit
    ''' clause and as the start of the paging label.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' End position of the current page in rows. The navigation handlers and the "navigasi" label
    ''' logic compare it with jumlah_record.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Row count from the last "navigasi" or "count" query. next1 and last1 depend on it, so it
    ''' must be refreshed after any change to the list.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size in rows. Load, first1 and the refresh queries use it as the limit row count.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' commandsql_umum is the base select without a limit clause; commandsql_umumqount is the count
    ''' over the same filter. Load and refreshall rebuild both, and the paging handlers append
    ''' limits to the first and run the second.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    ''' <summary>
    ''' The header currently showing a "&gt; " or "&lt; " sort marker. The marker is stripped from
    ''' this header before the next sort.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' Read once when the form instance is created. "ADM" sees every branch; any other code
    ''' restricts the queries to nomor values starting with that code and a hyphen.
    ''' </summary>
    Dim kode_branc As String = Menu_Utama.ToolStripStatusLabel5.Tag
    ''' <summary>
    ''' Returns an empty string for Nothing. Otherwise MySqlHelper.EscapeString escapes quotes and
    ''' backslashes, so the value can sit inside the single-quoted literals these queries build.
    ''' </summary>
    Private Function escape_sql(ByVal nilai As String) As String
        If nilai Is Nothing Then
            Return ""
        End If
        Return MySqlHelper.EscapeString(nilai)
    End Function
    ''' <summary>
    ''' execute_commandsql calls this before every statement, so the connection file is read and the
    ''' connection rebuilt on each query.
    ''' </summary>
    Public Function konek_database() As Boolean
        Dim server, username, password, port As String

        ' Fields 1 to 4 of the pipe-separated file are host, user, password and port. A result of
        ' "rusak" from baca_file_koneksi ends with False, and the file is read again for each
        ' field.
        If cek_file_koneksi("vndlnx.dll") Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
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
    ''' Disables all four action buttons when the first pipe field of Menu_Utama.ButtonItem56.Tag is
    ''' "0", and enables them otherwise. No result is assigned, so the function returns False, and
    ''' the shown callers ignore it.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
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
    ''' Enables the four action buttons only when the current page has rows. At Load it runs before
    ''' autorisasi_user, so the authorization setting has the last word there.
    ''' </summary>
    Public Function billing_pra_Active_True() As Boolean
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
    ''' Rebuilds the thirteen columns with widths given as percentages of the ListView width; the
    ''' percentages add up to 100. The posting and total code read subitems by position (1 date, 5
    ''' collector code, 7 bank number, 8 bank date, 10 total), so the column order must stay in step
    ''' with the fill order in execute_commandsql.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        Dim kolom As New ColumnHeader
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True

        ListView1.Scrollable = True

        ListView1.FullRowSelect = True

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

        ' Hidden zero-width key column. Other methods reach it as Columns.Count - 1, so it must
        ' remain the last column.
        ListView1.Columns.Add("nomor", pengaturan(0), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function
    ''' <summary>
    ''' Truncates to whole pixels. For example, a width of 945 at 5 percent gives 47.25, which
    ''' becomes 47.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' Reconnects for each call and dispatches on jenis_query. "select" refills the list, "count"
    ''' stores and returns the row count, "navigasi" stores the count and sets the paging controls,
    ''' and any other value just runs the statement, as the update calls do. It returns "done", or
    ''' "fail" when konek_database fails.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim commandsql_execute As MySqlCommand
        Dim hasil_execute As String = "", jumlah_baris As Integer
        Dim dr As MySqlDataReader
        Dim connection_String As String, sourcefile As String = ""

        ' conn is shared with the posting loops. It is closed here before reconnecting and closed
        ' again at the end, so callers that use conn afterwards reopen it first.
        conn.Close()
        If konek_database() Then
            conn.Open()
            commandsql_execute = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"

                    ' Clearing first makes each select replace the page rather than append to it.
                    ListView1.Items.Clear()
                    dr = commandsql_execute.ExecuteReader
                    Dim nomer As Integer = 0
                    While dr.Read
                        ' The item text is the LHI number. Subitems are added in the same order as
                        ' the columns built by DataGrid_datafield.
                        item = ListView1.Items.Add(dr.GetString("nomor_lhi"))

                        Dim dates As DateTime
                        Dim pay As String = ""

                        ' The string is converted to DateTime by Visual Basic's implicit
                        ' conversion, which follows the current culture.
                        dates = dr.GetString("lhi_date")
                        item.SubItems.Add(Format(dates, "dd/MM/yyyy"))
                        item.SubItems.Add(dr.GetString("spv_code"))
                        item.SubItems.Add(dr.GetString("coordinator_code"))
                        item.SubItems.Add(dr.GetString("verificator_code"))

                        item.SubItems.Add(dr.GetString("collector_code"))
                        ' collector_detail2 returns a pipe-separated string, and field 1 is shown
                        ' as the collector name.
                        pay = Split(collector_detail2(dr.GetString("collector_code")), "|")(1)

                        item.SubItems.Add(pay)


                        item.SubItems.Add(dr.GetString("bank_number"))

                        dates = dr.GetString("bank_date")
                        item.SubItems.Add(Format(dates, "dd/MM/yyyy"))


                        ' With the select limited to status '0', this always shows "Process". A
                        ' value outside 0 to 3 would add no subitem, and the later columns would
                        ' shift one place left.
                        If dr.GetString("status_LHI") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf dr.GetString("status_LHI") = "1" Then
                            item.SubItems.Add("Done")
                        ElseIf dr.GetString("status_LHI") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf dr.GetString("status_LHI") = "3" Then
                            item.SubItems.Add("Cancel")
                        End If

                        ' Field 1 from collection_LHI_detail is the LHI total. Zero or negative
                        ' totals are shown as they are; positive ones go through format_currency.
                        pay = Split(collection_LHI_detail(dr.GetString("nomor_lhi")), "|")(1)
                        If Int(pay) <= 0 Then
                            item.SubItems.Add(pay)
                        Else
                            item.SubItems.Add(format_currency(pay))
                        End If


                        item.SubItems.Add(dr.GetString("note"))

                        item.SubItems.Add((dr.GetString("nomor")))

                        item.Tag = dr.GetString("nomor")
                        ' nomer counts the rows added since the clear, so it equals the index of
                        ' the item just added, and both assignments hit the same item.
                        ListView1.Items(nomer).Tag = dr.GetString("nomor")


                        ' Alternating shading: even indexes are light blue and odd ones white.
                        ' ListView1_ColumnClick repeats this after sorting.
                        If nomer Mod 2 = 0 Then
                            ListView1.Items(nomer).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(nomer).BackColor = Color.White
                        End If

                        nomer = nomer + 1
                    End While
                    dr.Close()

                    commandsql_execute.Dispose()
                    hasil_execute = "done"


                Case "count"
                    ' Str pads positive numbers with a leading space, so 5 is returned as " 5".
                    jumlah_record = commandsql_execute.ExecuteScalar
                    hasil_execute = Str(jumlah_record)
                    commandsql_execute.Dispose()

                ' Example with interval 100 and 250 rows. On page one (limit_awal 0, limit_akhir
                ' 100) the label reads "1 - 100 dari 250", First and Previous are disabled, and
                ' Next and Last are enabled. On the last page (200, 250) it reads "201 - 250 dari
                ' 250", and only First and Previous are enabled.
                Case "navigasi"
                    jumlah_record = commandsql_execute.ExecuteScalar
                    ' Covers an empty result or an offset at or past the end; for example, 0 rows
                    ' shows "0 - 0 dari 0" with every button disabled.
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

                    commandsql_execute.Dispose()
                    hasil_execute = "done"
                ' Used for update statements. The reader is opened only to run the statement and
                ' is closed right away.
                Case Else
                    dr = commandsql_execute.ExecuteReader
                    dr.Close()
                    commandsql_execute.Dispose()
                    hasil_execute = "done"
            End Select
            ' Both shared connections are closed here, which is why the posting code checks State
            ' and reopens them before use.
            conn.Close()
            conn2.Close()
        Else
            hasil_execute = "fail"
        End If

        Return hasil_execute

    End Function
    ''' <summary>
    ''' Clears the form's Tag and key preview when the form closes.
    ''' </summary>
    Private Sub transaksi_billing_pra_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Tag = ""
        KeyPreview = False

    End Sub

    Private Sub billing_pra_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then


        ElseIf e.KeyCode = Keys.F2 Then

        ElseIf e.KeyCode = Keys.F3 Then

        End If
    End Sub
    Private Sub transaksi_billing_pra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then
            ' With KeyPreview off, this runs only when the form itself receives the Escape key
            ' press.
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Sets the form size, builds the columns, starts at the first page, builds the base and count
    ''' queries for the branch, loads page one and sets navigation. It then totals the page, applies
    ''' user authorization and writes a log entry.
    ''' </summary>
    Private Sub billing_pra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim commandsql As String
        With Me
            .Height = 660
            .Width = 962

        End With
        button = 10
        DataGrid_datafield()
        limit_awal = 0
        limit_akhir = interval
        If kode_branc = "ADM" Then
            commandsql_umum = "select * from entry_collection where status_LHI = '0' order by nomor_lhi asc"
        Else
            ' For a branch code such as B01 this becomes nomor like 'B01-%'.
            commandsql_umum = "select * from entry_collection where nomor like '" & escape_sql(kode_branc) & "-%' and status_LHI = '0' order by nomor_lhi asc"
        End If

        Me.Tag = ""
        KeyPreview = False
        ' MySQL's "limit offset,count" form; page one is "limit 0,100".
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then
            billing_pra_Active_True()

            If kode_branc = "ADM" Then
                commandsql_umumqount = "select count(*) from entry_collection where status_LHI = '0' order by nomor_lhi"
            Else
                commandsql_umumqount = "select count(*) from entry_collection where nomor like '" & escape_sql(kode_branc) & "-%' and status_LHI = '0' order by nomor_lhi"
            End If

            ' Runs after the select so that jumlah_record and the paging buttons match the loaded
            ' data before the user can page.
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        End If


        ' Totals only the rows on the current page.
        total_all()
        autorisasi_user()
        logging("Open form of process collection posting")
    End Sub
    ''' <summary>
    ''' Returns to offset 0. limit_akhir equals interval here, so the row count matches a normal
    ''' page.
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
    ''' Posts only the checked rows on the current page. A wait screen stays up throughout, and
    ''' Finally closes it and both connections even if a query throws. Rows that fail any check are
    ''' skipped and reported together in a single message after the loop.
    ''' </summary>
    Private Sub yes1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yes1.Click
        Dim total_all As Integer = 0
        Dim total_pay As Integer = 0
        Dim total_pay_all As Integer = 0
        Dim i As Integer = 1
        Dim jumlah_pay_colection_item As Integer = 0

        Dim a As Boolean = False
        Dim cek As Boolean = False
        Dim customer_trans As String
        Dim customer_code As String = ""



        'cek bank number dan tanggalnya
        Dim logging As String = ""
        Dim customer_code1 As String = ""
        ' Nothing checked means nothing happens, and no wait screen is shown.
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        End If
        Dim form_Splash As New Class_splash
        form_Splash.ShowWaitScreen("Please Wait ")
        Try

        ' Set when any checked row fails a check, so one message covers every failure.
        cek_bank = False

        For zz = 0 To ListView1.Items.Count - 1
            If ListView1.Items(zz).Checked = True Then
                ' Each check runs only if the previous one left cek_valid True.
                ' pengecekan_collector leaves the flag untouched when the LHI has no items, and
                ' pengecekan_jumlah_bank_number only ever sets it to False. So the last check that
                ' actually wrote the flag decides the row.
                pengecekan_bank_number(zz)
                If cek_valid = True Then
                    pengecekan_collector(zz)
                    If cek_valid = True Then
                        ' The amount-against-deposit check applies only when Menu_Utama.LabelItem1
                        ' shows "1".
                        If Menu_Utama.LabelItem1.Text = "1" Then
                            pengecekan_jumlah_bank_number(zz)
                            If cek_valid = True Then
                                cek_valid = True
                            End If

                        End If
                    End If
                End If

                If cek_valid = True Then
                    logging = logging & " " & ListView1.Items(zz).Text
                    Dim dt As DateTime
                    Dim bank_date As DateTime
                    ' The placeholder "00/00/0000" maps to 9998-12-31. Other values are parsed
                    ' using the current culture's date order.
                    If ListView1.Items(zz).SubItems(1).Text = "00/00/0000" Then
                        dt = DateTime.Parse("9998-12-31")
                    Else
                        dt = DateTime.Parse(ListView1.Items(zz).SubItems(1).Text)
                    End If


                    If ListView1.Items(zz).SubItems(10).Text = "00/00/0000" Then
                        bank_date = DateTime.Parse("9998-12-31")
                    Else
                        ' bank_date comes from the Bank Date subitem, which pengecekan_bank_number
                        ' has already required to be non-empty and not "00/00/0000".
                        bank_date = DateTime.Parse(ListView1.Items(zz).SubItems(8).Text)
                    End If

                    ' Counts this LHI's items, keyed by the hidden nomor column and the LHI
                    ' number.
                    Dim commandsql1 As String = "select count(*) from entry_collection_item where nomor = '" & escape_sql(ListView1.Items(zz).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & escape_sql(ListView1.Items(zz).Text) & "' "
                    Dim commandsql As String
                    Dim commandsql_execute As MySqlCommand
                    Dim dr, dr1 As MySqlDataReader
                    ' An earlier execute_commandsql call in this loop may have closed conn, so it
                    ' is reopened here.
                    If conn.State <> ConnectionState.Open Then
                        conn.Open()
                    End If
                    commandsql_execute = New MySqlCommand(commandsql1, conn)
                    ' An LHI with no items skips the billing updates, but it still gets status '1'
                    ' below.
                    If commandsql_execute.ExecuteScalar <> 0 Then

                        ' dr keeps a reader open on conn during the loop, and a MySqlConnection
                        ' allows only one open reader at a time. The updates and sums inside the
                        ' loop therefore go through conn2.
                        If conn2.State <> ConnectionState.Open Then
                            conn2.Open()
                        End If
                        commandsql_execute.Dispose()

                        ' Joins each item to its billing_detail line by receipt, invoice and
                        ' customer. It leaves out lines whose lhi_no already equals this LHI, so a
                        ' line already posted under this LHI is not credited twice.
                        commandsql1 = "select *from entry_collection_item a, billing_detail b where (a.kwitansi_number = b.kuitansi_number and a.invoice_number = b.invoice_number and a.customer_code=b.customer_code) and nomor = '" & escape_sql(ListView1.Items(zz).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & escape_sql(ListView1.Items(zz).Text) & "' and ( b.lhi_no <> '" & escape_sql(ListView1.Items(zz).Text) & "')"
                        commandsql_execute = New MySqlCommand(commandsql1, conn)
                        dr = commandsql_execute.ExecuteReader
                        While dr.Read
                            ' Items with zero pay change nothing in billing_detail or customer.
                            If dr.GetString("pay") <> 0 Then
                                ' Only for installment "1" does the update also overwrite
                                ' collector_code with the row's collector. For other installments
                                ' pengecekan_collector has already required the codes to match.
                                If dr.GetString("installment") = "1" Then
                                    ' Example: pay 50000 on a line with kredit 0 and balance
                                    ' 200000 leaves kredit 50000 and balance 150000, and pay grows
                                    ' by 50000. The pay text is inserted unquoted as a number.
                                    commandsql = "update billing_detail set kredit= kredit + " & dr.GetString("pay") & ",balance=balance - " & dr.GetString("pay") & ",pay=pay + " & dr.GetString("pay") & ", lhi_no='" & escape_sql(dr.GetString("nomor_lhi")) & "', lhi_date='" & toSQLDate(dt) & "' ,collection_date='" & toSQLDate(bank_date) & "',collector_code = '" & escape_sql(ListView1.Items(zz).SubItems(5).Text) & "',bank_number = '" & escape_sql(ListView1.Items(zz).SubItems(7).Text) & "',bank_date = '" & toSQLDate(bank_date) & "' where kuitansi_number = '" & escape_sql(dr.GetString("kwitansi_number")) & "' and invoice_number = '" & escape_sql(dr.GetString("invoice_number")) & "' and customer_code = '" & escape_sql(dr.GetString("customer_code")) & "'"
                                Else
                                    commandsql = "update billing_detail set kredit= kredit + " & dr.GetString("pay") & ",balance=balance - " & dr.GetString("pay") & ",pay=pay + " & dr.GetString("pay") & ", lhi_no='" & escape_sql(dr.GetString("nomor_lhi")) & "', lhi_date='" & toSQLDate(dt) & "' ,collection_date='" & toSQLDate(bank_date) & "',bank_number = '" & escape_sql(ListView1.Items(zz).SubItems(7).Text) & "',bank_date = '" & toSQLDate(bank_date) & "' where kuitansi_number = '" & escape_sql(dr.GetString("kwitansi_number")) & "' and invoice_number = '" & escape_sql(dr.GetString("invoice_number")) & "' and customer_code = '" & escape_sql(dr.GetString("customer_code")) & "'"
                                End If


                                commandsql_execute = New MySqlCommand(commandsql, conn2)
                                dr1 = commandsql_execute.ExecuteReader
                                dr1.Close()
                                commandsql_execute.Dispose()

                                ' a becomes True when the invoice's summed debet equals its summed
                                ' kredit, compared as text, and this line's installment equals the
                                ' number of installment rows. For example, three rows totalling
                                ' 300000 on each side while posting installment "3" closes the
                                ' invoice.
                                commandsql1 = "select sum(debet) as debet1,sum(kredit) as kredit1, count(installment) as installment1 from billing_detail where invoice_number = '" & escape_sql(dr.GetString("invoice_number")) & "' and customer_code = '" & escape_sql(dr.GetString("customer_code")) & "' group by invoice_number"
                                commandsql_execute = New MySqlCommand(commandsql1, conn2)
                                dr1 = commandsql_execute.ExecuteReader
                                While dr1.Read

                                    If dr1.GetString("debet1") = dr1.GetString("kredit1") And dr.GetString("installment") = dr1.GetString("installment1") Then
                                        a = True

                                    Else
                                        a = False

                                    End If


                                End While
                                dr1.Close()
                                commandsql_execute.Dispose()
                                ' Marks the whole invoice as settled in billing.
                                If a = True Then
                                    commandsql1 = "update billing set status_billing = '1' where invoice_number = '" & escape_sql(dr.GetString("invoice_number")) & "' and customer_code = '" & escape_sql(dr.GetString("customer_code")) & "'"
                                    commandsql_execute = New MySqlCommand(commandsql1, conn2)
                                    dr1 = commandsql_execute.ExecuteReader
                                    dr1.Close()
                                    commandsql_execute.Dispose()
                                End If

                                customer_code = dr.GetString("customer_code")


                                ' Overwritten for each paid item, so the customer ends up with
                                ' this row's bank date.
                                commandsql1 = "update customer set last_payment_date = '" & toSQLDate(bank_date) & "' where customer_code = '" & escape_sql(customer_code) & "'"
                                commandsql_execute = New MySqlCommand(commandsql1, conn2)
                                dr1 = commandsql_execute.ExecuteReader
                                dr1.Close()
                                commandsql_execute.Dispose()

                            End If
                        End While


                        dr.Close()
                        commandsql_execute.Dispose()
                        cek = True

                    End If
                    ' Both status tables are set to '1' even when the LHI had no items. These
                    ' statements go through execute_commandsql, which closes conn afterwards.
                    conn2.Close()
                    commandsql1 = "update entry_lembar_hasil_inkaso set status_LHI = '1' where nomor = '" & escape_sql(ListView1.Items(zz).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & escape_sql(ListView1.Items(zz).Text) & "' "
                    execute_commandsql(commandsql1, "update", "")
                    commandsql1 = "update entry_collection set status_LHI = '1' where nomor = '" & escape_sql(ListView1.Items(zz).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & escape_sql(ListView1.Items(zz).Text) & "' "
                    execute_commandsql(commandsql1, "update", "")

                Else
                    ' The row stays unposted and keeps status '0', so it remains in the list after
                    ' refresh.
                    cek_bank = True
                End If
            End If

        Next

        If cek_bank = True Then
            MsgBox("Please check bank number/bank date and kwitansi/collector and amount of pay", MsgBoxStyle.Information, "Information")
        End If
        ' The log line lists the LHI numbers of the rows that were posted.
        global1.logging("approve yes for data process collection posting [" & logging & "]")
        ' Reloads the current offset. Posted rows drop out because the select keeps only status
        ' '0'.
        refreshall()

        Finally
            form_Splash.CloseWaitScreen()
            form_Splash = Nothing
            conn.Close()
            conn2.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Builds "yyyy-MM-dd HH:mm:ss" with two-digit month, day and time parts; the year is not
    ''' padded. For example, the placeholder 9998-12-31 gives "9998-12-31 00:00:00".
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput) As Object
        Dim strYear, strMonth, strDay, strHour, strMin, strSec, Result As String


        strYear = Year(dateInput)
        strMonth = Month(dateInput)
        strDay = Microsoft.VisualBasic.DateAndTime.Day(dateInput)
        strHour = Hour(dateInput)
        strMin = Minute(dateInput)
        strSec = Second(dateInput)

        If Len(strHour) = 1 Then
            strHour = "0" + strHour
        ElseIf Len(strHour) = 0 Then
            strHour = "00"
        End If

        If Len(strMin) = 1 Then
            strMin = "0" + strMin
        ElseIf Len(strMin) = 0 Then
            strMin = "00"
        End If

        If Len(strSec) = 1 Then
            strSec = "0" + strSec
        ElseIf Len(strSec) = 0 Then
            strSec = "00"
        End If

        If Len(strDay) = 1 Then
            strDay = "0" + strDay
        ElseIf Len(strDay) = 0 Then
            strDay = "00"
        End If

        If Len(strMonth) = 1 Then
            strMonth = "0" + strMonth
        ElseIf Len(strMonth) = 0 Then
            strMonth = "00"
        End If

        Result = strYear & "-" & strMonth & "-" & strDay & " " & strHour & ":" & strMin & ":" & strSec

        toSQLDate = Result

    End Function
    ''' <summary>
    ''' Reloads the page at the current limit_awal rather than returning to page one, and rebuilds
    ''' both base queries for the branch. It returns False when the select fails; otherwise it
    ''' refreshes the buttons, navigation and total and returns True.
    ''' </summary>
    Public Function refreshall()
        Dim commandsql As String
        Dim hasil_proses As String = ""
        conn.Close()
        ' ListView.Clear removes the columns as well as the items, so DataGrid_datafield must run
        ' before the select refills the list.
        ListView1.Clear()



        DataGrid_datafield()
        If kode_branc = "ADM" Then
            commandsql_umum = "select * from entry_collection where status_LHI = '0' order by nomor_lhi asc"
        Else
            commandsql_umum = "select * from entry_collection where nomor like '" & escape_sql(kode_branc) & "-%' and status_LHI = '0' order by nomor_lhi asc"
        End If

        ' If removed rows leave this offset at or past the end, the "navigasi" branch for that
        ' case disables every paging button.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then
        Else
            Return False
        End If
        billing_pra_Active_True()
        If kode_branc = "ADM" Then
            commandsql_umumqount = "select count(*)  from entry_collection where status_LHI = '0' order by nomor_lhi asc"
        Else
            commandsql_umumqount = "select count(*)  from entry_collection where nomor like '" & escape_sql(kode_branc) & "-%' and status_LHI = '0' order by nomor_lhi asc"
        End If
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        total_all()
        Return True
    End Function
    ''' <summary>
    ''' On failure sets cek_valid to False and kode_cek_bank to 1. A row passes only when subitems 7
    ''' and 8 are non-empty and subitem 8 is not "00/00/0000". Callers read cek_valid, not the
    ''' return value.
    ''' </summary>
    Public Function pengecekan_bank_number(ByVal colom As Integer) As Boolean
        If ListView1.Items(colom).SubItems(7).Text = "" Or String.IsNullOrEmpty(ListView1.Items(colom).SubItems(7).Text) Then
            cek_valid = False
            kode_cek_bank = 1
            Return False
        End If
        If ListView1.Items(colom).SubItems(8).Text = "" Or ListView1.Items(colom).SubItems(8).Text = "00/00/0000" Or String.IsNullOrEmpty(ListView1.Items(colom).SubItems(8).Text) Then
            cek_valid = False
            kode_cek_bank = 1
            Return False
        Else
            cek_valid = True
            Return True


        End If

    End Function
    ''' <summary>
    ''' Compares this LHI's item total with what is left of the bank deposit: the deposit in
    ''' nomor_bank minus the pay already posted under the same bank number. It sets code 3 and
    ''' cek_valid False when the item total is larger, and otherwise leaves cek_valid as it was.
    ''' Example: deposit 1000000 with 700000 already posted leaves 300000, so items of 400000 fail.
    ''' </summary>
    Public Function pengecekan_jumlah_bank_number(ByVal colom As Integer) As Boolean
        Dim pay_collection_item As Double = 0
        Dim pay_collection_bank As Double = 0
        Dim pay_collection As Double = 0
        Dim z As Integer = colom
        Dim jumlah_pay As Double = 0

        Dim commandsql As String

        Dim commandsql_execute As MySqlCommand
        Dim dr, dr1 As MySqlDataReader
        commandsql = "select count(*) from entry_collection_item where nomor = '" & escape_sql(ListView1.Items(z).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & escape_sql(ListView1.Items(z).Text) & "' "

        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        commandsql_execute = New MySqlCommand(commandsql, conn)
        ' When the LHI has no items, pay_collection_item stays 0 and the row can only fail if the
        ' remaining deposit is negative.
        If commandsql_execute.ExecuteScalar <> 0 Then

            'cek pay di collection_item 

            If conn2.State <> ConnectionState.Open Then
                conn2.Open()
            End If
            commandsql_execute.Dispose()
            commandsql = "select sum(pay) as jumlah_pay from entry_collection_item where nomor = '" & escape_sql(ListView1.Items(z).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & escape_sql(ListView1.Items(z).Text) & "'"
            commandsql_execute = New MySqlCommand(commandsql, conn)
            dr = commandsql_execute.ExecuteReader
            While dr.Read
                ' sum(pay) is read as text and converted to Double.
                pay_collection_item = dr.GetString("jumlah_pay")



            End While
            dr.Close()
            commandsql_execute.Dispose()

        End If
        'proses cek di bank number
        commandsql = "select count(*) from nomor_bank where bank_number = '" & escape_sql(ListView1.Items(z).SubItems(7).Text) & "'"
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        commandsql_execute = New MySqlCommand(commandsql, conn)
        ' A bank number missing from nomor_bank leaves the deposit at 0, so any positive item
        ' total fails.
        If commandsql_execute.ExecuteScalar <> 0 Then


            If conn2.State <> ConnectionState.Open Then
                conn2.Open()
            End If
            commandsql_execute.Dispose()

            commandsql = "select deposit from nomor_bank where bank_number = '" & escape_sql(ListView1.Items(z).SubItems(7).Text) & "'"


            commandsql_execute = New MySqlCommand(commandsql, conn)
            dr = commandsql_execute.ExecuteReader
            While dr.Read
                pay_collection_bank = dr.GetString("deposit")

            End While
            dr.Close()
            commandsql_execute.Dispose()

        End If
        conn2.Close()
        'proses cek adalah berdasarkan pay_collection berdasarkan pengecekan bank numbernya

        commandsql = "select  sum(pay) as total from entry_collection a, entry_collection_item b where a.nomor = b.nomor and  a.bank_number = '" & escape_sql(ListView1.Items(z).SubItems(7).Text) & "' and a.status_LHI = '1' "
        ' Sums pay over collections already posted (status '1') under this bank number. The row
        ' being checked still has status '0', so its own items are not counted.
        commandsql_execute = New MySqlCommand(commandsql, conn)
        dr = commandsql_execute.ExecuteReader
        While dr.Read
            ' SUM over no rows yields NULL, and that is treated as 0.
            If IsDBNull(dr.Item("total")) Or dr.Item("total") Is Nothing Then
                pay_collection = 0
            Else
                pay_collection = dr.GetString("total")
            End If
        End While
        dr.Close()
        commandsql_execute.Dispose()

        ' The backup tables are consulted only when the live tables show nothing posted for this
        ' bank number.
        If pay_collection = 0 Then
            commandsql = "select  sum(pay) as total from entry_collection_backup a, entry_collection_item_backup b where a.nomor = b.nomor and  a.bank_number = '" & escape_sql(ListView1.Items(z).SubItems(7).Text) & "' and a.status_LHI = '1' "
            commandsql_execute = New MySqlCommand(commandsql, conn)
            dr = commandsql_execute.ExecuteReader
            While dr.Read
                If IsDBNull(dr.Item("total")) Or dr.Item("total") Is Nothing Then
                    pay_collection = 0
                Else
                    pay_collection = dr.GetString("total")
                End If
            End While
            dr.Close()
            commandsql_execute.Dispose()

        End If


        If pay_collection_item > (pay_collection_bank - pay_collection) Then
            kode_cek_bank = 3
            cek_valid = False
            Return True
        End If

    End Function
    ''' <summary>
    ''' For this LHI's items whose billing lines are not yet posted under it, every line with an
    ''' installment other than 1 must carry the row's collector code, ignoring case. The first
    ''' mismatch closes the reader, sets code 2 and cek_valid False, and returns. With no items it
    ''' only closes conn2, leaving cek_valid as pengecekan_bank_number set it.
    ''' </summary>
    Public Function pengecekan_collector(ByVal colom As Integer) As Boolean
        Dim z As Integer = colom
        Dim commandsql As String
        Dim commandsql_execute As MySqlCommand
        Dim dr, dr1 As MySqlDataReader
        commandsql = "select count(*) from entry_collection_item where nomor = '" & escape_sql(ListView1.Items(z).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & escape_sql(ListView1.Items(z).Text) & "' "

        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        commandsql_execute = New MySqlCommand(commandsql, conn)
        If commandsql_execute.ExecuteScalar <> 0 Then

            'cek pay di collection_item 

            If conn2.State <> ConnectionState.Open Then
                conn2.Open()
            End If
            commandsql_execute.Dispose()
            commandsql = "select b.collector_code, a.installment from entry_collection_item a, billing_detail b where (a.kwitansi_number = b.kuitansi_number and a.invoice_number = b.invoice_number and a.customer_code=b.customer_code) and nomor = '" & escape_sql(ListView1.Items(z).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & escape_sql(ListView1.Items(z).Text) & "' and ( b.lhi_no <> '" & escape_sql(ListView1.Items(z).Text) & "')"
            commandsql_execute = New MySqlCommand(commandsql, conn)
            dr = commandsql_execute.ExecuteReader
            While dr.Read
                ' The installment text is converted to a number for comparison with 1.
                If dr.GetString("installment") <> 1 Then
                    If LCase(dr.GetString("collector_code")) = LCase(ListView1.Items(z).SubItems(5).Text) Then

                    Else
                        dr.Close()
                        commandsql_execute.Dispose()
                        kode_cek_bank = 2
                        cek_valid = False
                        Return False
                    End If
                End If

            End While
            dr.Close()
            commandsql_execute.Dispose()
            cek_valid = True
            Return True
        Else
            conn2.Close()

        End If
    End Function
    ''' <summary>
    ''' Refreshes first, then processes every row on the current page, whether checked or not, with
    ''' the same checks as yes1. Unlike yes1, the invoice-closing test below compares only debet and
    ''' kredit, and no Try/Finally surrounds the work. An empty page still shows and closes the wait
    ''' screen and writes a log line with no LHI numbers.
    ''' </summary>
    Private Sub yestoall1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yestoall1.Click



        refreshall()

        Dim total_all As Integer = 0
        Dim total_pay As Integer = 0
        Dim total_pay_all As Integer = 0
        Dim i As Integer = 1
        Dim jumlah_pay_colection_item As Integer = 0

        Dim a As Boolean = False
        Dim cek As Boolean = False
        Dim customer_trans As String
        Dim customer_code As String = ""


        Dim logging As String = ""
        Dim customer_code1 As String = ""
        Dim form_Splash As New Class_splash
        form_Splash.ShowWaitScreen("Please Wait ")


        cek_bank = False

        For zz = 0 To ListView1.Items.Count - 1
            ' Same check chain and shared-flag rules as in yes1.
            pengecekan_bank_number(zz)
            If cek_valid = True Then
                pengecekan_collector(zz)
                If cek_valid = True Then
                    If Menu_Utama.LabelItem1.Text = "1" Then
                        pengecekan_jumlah_bank_number(zz)
                        If cek_valid = True Then
                            cek_valid = True
                        End If

                    End If
                End If
            End If

            If cek_valid = True Then
                logging = logging & " " & ListView1.Items(zz).Text
                Dim dt As DateTime
                Dim bank_date As DateTime
                If ListView1.Items(zz).SubItems(1).Text = "00/00/0000" Then
                    dt = DateTime.Parse("9998-12-31")
                Else
                    dt = DateTime.Parse(ListView1.Items(zz).SubItems(1).Text)
                End If

                If ListView1.Items(zz).SubItems(10).Text = "00/00/0000" Then
                    bank_date = DateTime.Parse("9998-12-31")
                Else
                    bank_date = DateTime.Parse(ListView1.Items(zz).SubItems(8).Text)
                End If

                Dim commandsql1 As String = "select count(*) from entry_collection_item where nomor = '" & escape_sql(ListView1.Items(zz).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & escape_sql(ListView1.Items(zz).Text) & "' "
                Dim commandsql As String
                Dim commandsql_execute As MySqlCommand
                Dim dr, dr1 As MySqlDataReader
                If conn.State <> ConnectionState.Open Then
                    conn.Open()
                End If
                commandsql_execute = New MySqlCommand(commandsql1, conn)
                If commandsql_execute.ExecuteScalar <> 0 Then

                    If conn2.State <> ConnectionState.Open Then
                        conn2.Open()
                    End If
                    commandsql_execute.Dispose()

                    commandsql1 = "select *from entry_collection_item a, billing_detail b where (a.kwitansi_number = b.kuitansi_number and a.invoice_number = b.invoice_number and a.customer_code=b.customer_code) and nomor = '" & escape_sql(ListView1.Items(zz).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & escape_sql(ListView1.Items(zz).Text) & "' and ( b.lhi_no <> '" & escape_sql(ListView1.Items(zz).Text) & "')"
                    commandsql_execute = New MySqlCommand(commandsql1, conn)
                    dr = commandsql_execute.ExecuteReader
                    While dr.Read
                        If dr.GetString("pay") <> 0 Then
                            If dr.GetString("installment") = "1" Then
                                commandsql = "update billing_detail set kredit= kredit + " & dr.GetString("pay") & ",balance=balance - " & dr.GetString("pay") & ",pay=pay + " & dr.GetString("pay") & ", lhi_no='" & escape_sql(dr.GetString("nomor_lhi")) & "', lhi_date='" & toSQLDate(dt) & "' ,collection_date='" & toSQLDate(bank_date) & "',collector_code = '" & escape_sql(ListView1.Items(zz).SubItems(5).Text) & "',bank_number = '" & escape_sql(ListView1.Items(zz).SubItems(7).Text) & "',bank_date = '" & toSQLDate(bank_date) & "' where kuitansi_number = '" & escape_sql(dr.GetString("kwitansi_number")) & "' and invoice_number = '" & escape_sql(dr.GetString("invoice_number")) & "' and customer_code = '" & escape_sql(dr.GetString("customer_code")) & "'"
                            Else
                                commandsql = "update billing_detail set kredit= kredit + " & dr.GetString("pay") & ",balance = balance - " & dr.GetString("pay") & " ,pay=pay + " & dr.GetString("pay") & ", lhi_no='" & escape_sql(dr.GetString("nomor_lhi")) & "', lhi_date='" & toSQLDate(dt) & "' ,collection_date='" & toSQLDate(bank_date) & "',bank_number = '" & escape_sql(ListView1.Items(zz).SubItems(7).Text) & "',bank_date = '" & toSQLDate(bank_date) & "' where kuitansi_number = '" & escape_sql(dr.GetString("kwitansi_number")) & "' and invoice_number = '" & escape_sql(dr.GetString("invoice_number")) & "' and customer_code = '" & escape_sql(dr.GetString("customer_code")) & "'"
                            End If


                            commandsql_execute = New MySqlCommand(commandsql, conn2)
                            dr1 = commandsql_execute.ExecuteReader
                            dr1.Close()
                            commandsql_execute.Dispose()

                            ' Closes the invoice as soon as summed debet equals summed kredit,
                            ' whichever installment is being posted.
                            commandsql1 = "select sum(debet) as debet1,sum(kredit) as kredit1 from billing_detail where invoice_number = '" & escape_sql(dr.GetString("invoice_number")) & "' and customer_code = '" & escape_sql(dr.GetString("customer_code")) & "' group by invoice_number"
                            commandsql_execute = New MySqlCommand(commandsql1, conn2)
                            dr1 = commandsql_execute.ExecuteReader
                            While dr1.Read

                                If dr1.GetString("debet1") = dr1.GetString("kredit1") Then
                                    a = True

                                Else
                                    a = False

                                End If


                            End While
                            dr1.Close()
                            commandsql_execute.Dispose()
                            If a = True Then
                                commandsql1 = "update billing set status_billing = '1' where invoice_number = '" & escape_sql(dr.GetString("invoice_number")) & "' and customer_code = '" & escape_sql(dr.GetString("customer_code")) & "'"
                                commandsql_execute = New MySqlCommand(commandsql1, conn2)
                                dr1 = commandsql_execute.ExecuteReader
                                dr1.Close()
                                commandsql_execute.Dispose()
                            End If

                            customer_code = dr.GetString("customer_code")


                            commandsql1 = "update customer set last_payment_date = '" & toSQLDate(bank_date) & "' where customer_code = '" & escape_sql(customer_code) & "'"
                            commandsql_execute = New MySqlCommand(commandsql1, conn2)
                            dr1 = commandsql_execute.ExecuteReader
                            dr1.Close()
                            commandsql_execute.Dispose()

                        End If
                    End While


                    dr.Close()
                    commandsql_execute.Dispose()
                    cek = True

                End If
                ' Statuses are set to '1' here even when the LHI had no items.
                conn2.Close()
                commandsql1 = "update entry_lembar_hasil_inkaso set status_LHI = '1' where nomor = '" & escape_sql(ListView1.Items(zz).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & escape_sql(ListView1.Items(zz).Text) & "' "
                execute_commandsql(commandsql1, "update", "")
                commandsql1 = "update entry_collection set status_LHI = '1' where nomor = '" & escape_sql(ListView1.Items(zz).SubItems(ListView1.Columns.Count - 1).Text) & "' and nomor_lhi= '" & escape_sql(ListView1.Items(zz).Text) & "' "
                execute_commandsql(commandsql1, "update", "")

            Else
                cek_bank = True
            End If

        Next

        If cek_bank = True Then
            MsgBox("Please check bank number/bank date and kwitansi/collector and amount of pay", MsgBoxStyle.Information, "Information")
        End If
        global1.logging("approve yes to all for data process collection posting [" & logging & "]")


        ' Posted rows leave the list because the select keeps only status '0'.
        refreshall()

        form_Splash.CloseWaitScreen()
        form_Splash = Nothing
    End Sub

    Private Sub keluar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Close()


    End Sub

    ''' <summary>
    ''' Jumps to the last page's offset. limit_akhir is set to the total and also used as the limit
    ''' row count; MySQL simply returns whatever rows remain.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        Dim commandsql As String

        If jumlah_record - interval > 0 Then
            ' Example with interval 100: 250 rows gives (249 mod 100) + 1 = 50 and an offset of
            ' 200, while 300 rows gives 100 and an offset of 200.
            limit_awal = jumlah_record - ((jumlah_record - 1) Mod interval + 1)
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps back one page; for example, offset 200 becomes 100 with limit_akhir 200. An offset
    ''' below interval falls back to 0.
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
    ''' Example with interval 100 and 250 rows. From limit_akhir 100, 200 fits, giving offset 100
    ''' and end 200. Next, 300 exceeds 250, so the end becomes 250 and the offset 200.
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


    Private Sub ListView1_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        Dim clickedCol As System.Windows.Forms.ColumnHeader = Me.ListView1.Columns(e.Column)
        Dim sort_order As System.Windows.Forms.SortOrder

        ' The first click on any header always sorts ascending.
        If m_SortingColumn Is Nothing Then
            sort_order = Windows.Forms.SortOrder.Ascending
        Else
            ' See If this is the same column.
            If clickedCol.Equals(m_SortingColumn) Then
                ' Reverse the current sort direction for this column.
                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = System.Windows.Forms.SortOrder.Descending

                Else
                    sort_order = System.Windows.Forms.SortOrder.Ascending
                End If
            Else
                ' New column. Sort ascending.
                sort_order = System.Windows.Forms.SortOrder.Ascending
            End If

            ' Remove the old sort indicator.
            m_SortingColumn.Text = _
                m_SortingColumn.Text.Substring(2)
        End If

        ' Display the new sort order.
        m_SortingColumn = clickedCol
        ' The two-character prefix is what the Substring(2) above strips on the next click.
        If sort_order = System.Windows.Forms.SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text

        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        ' Create a comparer.
        ListView1.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)

        ' Sort.
        ListView1.Sort()
        ' Shading follows position, not data, so it is reapplied after the rows have been
        ' reordered.
        ListView1.BackColor = Color.White
        For i As Integer = 0 To ListView1.Items.Count - 1
            If i Mod 2 = 0 Then
                ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items(i).BackColor = Color.White
            End If

        Next


    End Sub

    ''' <summary>
    ''' Rebuilding on every resize keeps the column widths proportional to the list. The rebuilt
    ''' headers carry no sort marker.
    ''' </summary>
    Private Sub transaksi_billing_pra_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()


    End Sub

    ''' <summary>
    ''' Sets status_LHI '2' in both tables for each checked row, matching on nomor alone and with no
    ''' validation checks. The refresh then removes those rows from the list.
    ''' </summary>
    Private Sub reject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reject.Click
        Dim commandsql As String
        Dim commandsql_execute As MySqlCommand
        Dim dr As MySqlDataReader
        Dim logging As String = ""
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        End If
        Dim result As MsgBoxResult

        For x As Integer = 0 To ListView1.Items.Count - 1
            If ListView1.Items(x).Checked = True Then
                commandsql = "update entry_collection set status_LHI = '2' where nomor = '" & escape_sql(ListView1.Items(x).SubItems(ListView1.Columns.Count - 1).Text) & "'"
                execute_commandsql(commandsql, "update", "")
                commandsql = "update entry_lembar_hasil_inkaso set status_LHI = '2' where nomor = '" & escape_sql(ListView1.Items(x).SubItems(ListView1.Columns.Count - 1).Text) & "'"
                execute_commandsql(commandsql, "update", "")
                logging = logging & " " & ListView1.Items(x).Text

            End If
        Next
        global1.logging("reject for data process collection posting [" & logging & "]")
        refreshall()


    End Sub

    ''' <summary>
    ''' Same flow as reject_Click, but with status '3'.
    ''' </summary>
    Private Sub cancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancel1.Click
        Dim commandsql As String
        Dim commandsql_execute As MySqlCommand
        Dim dr As MySqlDataReader
        Dim logging As String = ""
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        End If
        Dim result As MsgBoxResult

        For x As Integer = 0 To ListView1.Items.Count - 1
            If ListView1.Items(x).Checked = True Then
                commandsql = "update entry_collection set status_LHI = '3' where nomor = '" & escape_sql(ListView1.Items(x).SubItems(ListView1.Columns.Count - 1).Text) & "'"
                execute_commandsql(commandsql, "update", "")
                commandsql = "update entry_lembar_hasil_inkaso set status_LHI = '3' where nomor = '" & escape_sql(ListView1.Items(x).SubItems(ListView1.Columns.Count - 1).Text) & "'"
                execute_commandsql(commandsql, "update", "")
                logging = logging & " " & ListView1.Items(x).Text
            End If
        Next
        global1.logging("cancel for data process collection posting [" & logging & "]")
        refreshall()
    End Sub
    ''' <summary>
    ''' Adds up the Total column of the current page after stripping "." group separators; for
    ''' example, "1.500.000" becomes 1500000. It returns True.
    ''' </summary>
    Public Function total_all()
        Dim total As Double = 0
        If ListView1.Items.Count <> 0 Then
            For x As Integer = 0 To ListView1.Items.Count - 1
                total = total + Val(Replace(ListView1.Items(x).SubItems(10).Text, ".", ""))
            Next
            ToolStripLabel1.Text = "Total : " & format_currency(total)
        Else
            ToolStripLabel1.Text = "Total : 0"
        End If

        Return True
    End Function
    ''' <summary>
    ''' Opens the detail dialog for the selected row, not the checked ones. The Tag is passed as
    ''' "edit|LHI number|nomor|Existing", and conn is closed first.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If ListView1.Items.Count = 0 Then Exit Sub
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        button = 2

        id = ListView1.SelectedItems(0).Tag
        entry_collection_detail.Tag = "edit" & "|" & ListView1.SelectedItems(0).Text & "|" & ListView1.SelectedItems(0).SubItems(ListView1.Columns.Count - 1).Text & "|Existing"
        conn.Close()

        entry_collection_detail.ShowDialog()


    End Sub
    ''' <summary>
    ''' An empty string is returned unchanged. A value starting with "." has every "." removed, text
    ''' that is not numeric becomes "0", and "0" stays "0". Otherwise the number is formatted with
    ''' group separators from the current culture; for example, under comma grouping "1500000"
    ''' becomes "1,500,000".
    ''' </summary>
    Function format_currency(ByVal nilaitxt As String) As String

        Dim nilaitxt1 As String

        Dim nilai As Long

        If Len(nilaitxt) > 0 Then

            If nilaitxt.Substring(0, 1) = "." Then

                nilaitxt = Replace(nilaitxt, ".", "")

            End If

            If Not IsNumeric(nilaitxt) Then

                nilaitxt = "0"

            ElseIf nilaitxt <> "0" Then

                ' Commas are removed and the value is truncated to a whole number.
                nilai = Int(Replace(nilaitxt, ",", ""))

                nilaitxt1 = nilai.ToString("##,#")

                ' The formatted text replaces the input only when it differs from it.
                If nilaitxt <> nilaitxt1 Then

                    nilaitxt = nilaitxt1

                End If

            End If

        End If

        format_currency = nilaitxt

    End Function

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub
End Class
