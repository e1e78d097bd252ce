' Posts every row of the pending billing list in one click: each row's sales order is marked in
' billing_pra, gets a billing header and, when its order has items, a schedule of billing_detail
' instalment rows. For each order, the item rows joined with their payment term are read once.
' That pass sums the cash part and the instalment part, fixes the instalment count and interval,
' and moves sold stock in inventory_product, including the components of product sets. The
' discount from the list row is then applied, and due dates are worked out from the list's date
' columns or from today. Three connections are used side by side (conn2, conn and conn3), because
' a reader stays open on one while commands run on another. Statements built by string
' concatenation escape their text through sqlEscape; the item and stock queries use parameters
' instead.
Imports MySql.Data.MySqlClient
Partial Public Class process_billing_pra_posting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works through ListView1 from the top row to the bottom and writes each row straight to the
    ''' database as it goes, with no transaction. A failure part-way leaves earlier rows already
    ''' posted.
    ''' </summary>
    Private Sub yestoall1_Click(sender As System.Object, e As System.EventArgs) Handles yestoall1.Click
        ' An empty list does nothing at all: no wait screen, no log entry and no refresh.
        If (ListView1.Items.Count = 0) Then

        Else
            ' nominal sums the cash-paid items, total sums the instalment items, and cicilan is
            ' the instalment count; install_interval holds the gap between instalments in days.
            Dim nominal As Integer = 0
            Dim total As Integer = 0
            Dim dp As Integer = 0
            Dim cicilan As Integer = 1
            Dim install_interval As Integer = 0
            Dim var_status As Boolean = False
            Dim disk_nominal1 As Double = 0
            Dim spv As String = ""
            Dim coordinatorcode As String = ""
            Dim verifiercode As String = ""
            Dim collectorcode As String = ""
            Dim asmcode As String = ""
            Dim tmcode As String = ""
            Dim dbcode As String = ""
            Dim twoinonecode As String = ""
            Dim pdcode As String = ""
            Dim canvascode As String = ""
            Dim id_customer As String = ""
            Dim sqlku As String
            Dim sqlmik As String
            Dim msg As String = ""
            Dim loading As New Class_splash
            ' The wait screen stays up for the whole loop and is closed only after refreshall at
            ' the end.
            loading.ShowWaitScreen("Please Wait ")

            For item As Integer = 0 To ListView1.Items.Count - 1
                ' Every accumulator is reset for each row; without this, amounts and the
                ' instalment count of one order would carry into the next.
                nominal = 0
                total = 0
                dp = 0
                cicilan = 1
                install_interval = 0
                var_status = False
                disk_nominal1 = 0
                id_customer = ListView1.Items(item).SubItems(1).Text
                ' The last column holds the sales order number, which is the key for every table
                ' touched here. The billing_pra row is marked '1' before anything else is written
                ' for it.
                sqlku = "update billing_pra set status_billing = '1' where nomor_sales_order = '" & sqlEscape(ListView1.Items(item).SubItems(ListView1.Columns.Count - 1).Text) & "'"
                execute_commandsql(sqlku, "update", "")
                ' msg gathers the first-column text of each row for the log line written after the
                ' loop.
                msg += " " & ListView1.Items.Item(item).Text
                Dim faktur_billdate As Date
                Dim faktur_billdate2 As Date
                ' "00/00/0000" in the list stands for no date and is stored as 9998-12-31. Column
                ' 6 feeds deli_date and column 7 feeds due_date.
                If (ListView1.Items(item).SubItems(6).Text = "00/00/0000") Then
                    faktur_billdate = Date.Parse("9998-12-31")

                Else
                    faktur_billdate = Date.Parse(ListView1.Items(item).SubItems(6).Text)

                End If

                If (ListView1.Items(item).SubItems(7).Text = "00/00/0000") Then
                    faktur_billdate2 = Date.Parse("9998-12-31")

                Else
                    faktur_billdate2 = Date.Parse(ListView1.Items(item).SubItems(7).Text)

                End If
                ' Items are counted first, so that the term join and everything that depends on it
                ' only runs for orders that have items. Otherwise var_status stays False and no
                ' detail rows are written.
                sqlku = "select count(*) from entry_actual_of_sales_item where nomor = @nomor"
                ' conn2 may still be open from an earlier row or caller, so it is opened only when
                ' it is not already open.
                If conn2.State = ConnectionState.Open Then
                Else
                    conn2.Open()
                End If
                Dim cmdku As New MySqlCommand(sqlku, conn2)
                cmdku.Parameters.AddWithValue("@nomor", ListView1.Items(item).SubItems(ListView1.Columns.Count - 1).Text)
                If cmdku.ExecuteScalar <> 0 Then
                    ' The join with term supplies installment, install_interval and interval_unit
                    ' for each item row.
                    sqlku = "select *from entry_actual_of_sales_item a, term b where a.nomor = @nomor and a.code_term = b.term_code"
                    cmdku = New MySqlCommand(sqlku, conn2)
                    cmdku.Parameters.AddWithValue("@nomor", ListView1.Items(item).SubItems(ListView1.Columns.Count - 1).Text)
                    Dim reader As MySqlDataReader = cmdku.ExecuteReader
                    While reader.Read
                        ' An item with one instalment and an interval of "1" or "0" counts as paid
                        ' in cash, so its total goes to nominal. Any other term adds to total,
                        ' which is later split into instalments.
                        If (reader.GetString("installment") = "1" And (reader.GetString("install_interval") = "1" Or reader.GetString("install_interval") = "0")) Then

                            nominal += CDbl(reader.GetString("total"))
                        Else
                            ' The instalment count and interval are taken from the first
                            ' instalment row only, while cicilan still holds its starting value of 1.
                            If cicilan = 1 Then
                                cicilan = Int(reader.GetString("installment"))
                                ' The interval is turned into days: Weeks times 7, Months times
                                ' 30, so 3 Months gives 90. Any other unit leaves it at 0.
                                If reader.GetString("interval_unit") = "Days" Then
                                    install_interval = reader.GetString("install_interval")
                                ElseIf reader.GetString("interval_unit") = "Weeks" Then
                                    install_interval = reader.GetString("install_interval") * 7
                                ElseIf reader.GetString("interval_unit") = "Months" Then
                                    install_interval = reader.GetString("install_interval") * 30
                                End If
                                total += CDbl(reader.GetString("total"))
                            Else
                                total += CDbl(reader.GetString("total"))
                            End If
                        End If
                        ' Stock is moved for every item with a non-zero quantity, whether it is
                        ' paid in cash or by instalments.
                        If reader.GetString("quantity") <> 0 Then
                            ' conn is used here because reader still holds conn2 open, and a MySQL
                            ' connection allows only one open reader at a time.
                            If conn.State <> ConnectionState.Open Then
                                conn.Open()
                            End If
                            ' The sold quantity moves from qty_total into qty_penjualan for the
                            ' warehouse in column 4.
                            sqlmik = "update inventory_product set qty_penjualan = qty_penjualan + @quantity,qty_total = qty_total - @quantity where warehouse_code = @warehouse_code and product_code = @product_code "
                            Dim cmdmik2 As New MySqlCommand(sqlmik, conn)
                            cmdmik2.Parameters.AddWithValue("@quantity", reader.GetString("quantity"))
                            cmdmik2.Parameters.AddWithValue("@warehouse_code", ListView1.Items(item).SubItems(4).Text)
                            cmdmik2.Parameters.AddWithValue("@product_code", reader.GetString("product_code"))
                            ' The update is run through ExecuteReader; the reader is closed at
                            ' once so that conn is free for the next command.
                            Dim readermik3 As MySqlDataReader = cmdmik2.ExecuteReader
                            readermik3.Close()
                            cmdmik2.Dispose()
                            ' When the product code is also a product_set code, each component of
                            ' the set is deducted as well as the set itself.
                            sqlmik = "select count(*) from product_set where product_set_code = @product_code "
                            cmdmik2 = New MySqlCommand(sqlmik, conn)
                            cmdmik2.Parameters.AddWithValue("@product_code", reader.GetString("product_code"))
                            If cmdmik2.ExecuteScalar <> 0 Then
                                cmdmik2.Dispose()
                                ' conn3 is needed because readermik2 keeps conn busy while the
                                ' component updates run.
                                If conn3.State <> ConnectionState.Open Then
                                    conn3.Open()
                                End If
                                sqlmik = "select * from product_set where product_set_code = @product_code "
                                cmdmik2 = New MySqlCommand(sqlmik, conn)
                                cmdmik2.Parameters.AddWithValue("@product_code", reader.GetString("product_code"))
                                Dim readermik2 As MySqlDataReader = cmdmik2.ExecuteReader
                                While readermik2.Read
                                    sqlmik = "update inventory_product set qty_penjualan = qty_penjualan + @quantity,qty_total = qty_total - @quantity where warehouse_code = @warehouse_code and product_code = @product_code "
                                    Dim cmdmik As New MySqlCommand(sqlmik, conn3)
                                    ' A component's quantity is the item quantity times its
                                    ' per-set quantity; for example, 2 sets holding 3 of a
                                    ' component deduct 6.
                                    cmdmik.Parameters.AddWithValue("@quantity", reader.GetString("quantity") * readermik2.GetString("quantity"))
                                    cmdmik.Parameters.AddWithValue("@warehouse_code", ListView1.Items(item).SubItems(4).Text)
                                    cmdmik.Parameters.AddWithValue("@product_code", readermik2.GetString("product_code"))
                                    Dim readermik As MySqlDataReader = cmdmik.ExecuteReader
                                    readermik.Close()
                                    cmdmik.Dispose()
                                End While
                                readermik2.Close()
                                cmdmik2.Dispose()
                                conn3.Close()
                            Else
                                cmdmik2.Dispose()
                            End If
                            ' conn is closed after each item row and opened again for the next
                            ' one.
                            conn.Close()
                        End If
                    End While
                    reader.Close()
                    cmdku.Dispose()
                    ' Column 13 holds the discount as a percentage. The same text is also stored
                    ' as diskon in the header.
                    disk_nominal1 = ListView1.Items(item).SubItems(13).Text
                    ' For example, with a cash part of 200000 and a 10 discount: 200000 - 0.1 ×
                    ' 200000 = 180000. Assigning the result to an Integer rounds any fraction.
                    nominal -= ((disk_nominal1 / 100) * nominal)
                    dp = nominal
                    ' The instalment part gets the same discount and is then divided per
                    ' instalment. For example, 1200000 at 10 becomes 1080000, and with cicilan 12,
                    ' total becomes 90000 per instalment.
                    If total <> 0 Then
                        total -= ((disk_nominal1 / 100) * total)
                        dp = nominal + total
                        total = total / cicilan
                    End If
                    'spv
                    spv = ListView1.Items(item).SubItems(27).Text

                    'coordinator
                    coordinatorcode = ListView1.Items(item).SubItems(28).Text

                    'verificator
                    verifiercode = ListView1.Items(item).SubItems(29).Text

                    'collector
                    collectorcode = ListView1.Items(item).SubItems(30).Text

                    'customer code
                    id_customer = ListView1.Items(item).SubItems(1).Text

                    'asm
                    asmcode = ListView1.Items(item).SubItems(21).Text

                    'tm
                    tmcode = ListView1.Items(item).SubItems(22).Text

                    'db
                    dbcode = ListView1.Items(item).SubItems(23).Text

                    'twoinone
                    twoinonecode = ListView1.Items(item).SubItems(24).Text

                    'pd
                    pdcode = ListView1.Items(item).SubItems(25).Text

                    'canvas
                    canvascode = ListView1.Items(item).SubItems(26).Text

                    ' var_status is set only on this path, once the amounts and the staff codes
                    ' from columns 21 to 30 are filled in. It alone decides whether detail rows
                    ' are written.
                    var_status = True

                End If
                ' conn2 is closed on both paths, whether or not the order had items.
                conn2.Close()
                ' The header is stored with status_billing '0' and total_installment = cicilan. Dots
                ' are stripped from columns 14 and 34 because they are thousand separators in the
                ' list text.
                sqlku = ("insert into billing (nomor_sales_order,no_order,deliveryman_code,helper_code,warehouse_code,deli_date,due_date,truck_number,no_spb,no_ro,no_rpf,status_billing,note,invoice_number,dp_receipt,diskon,total,total_installment,customer_code,dp,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa) values ('" & sqlEscape(ListView1.Items(item).SubItems(ListView1.Columns.Count - 1).Text) & "','" & sqlEscape(ListView1.Items.Item(item).Text) & "','" & sqlEscape(ListView1.Items(item).SubItems(2).Text) & "','" & sqlEscape(ListView1.Items(item).SubItems(3).Text) & "','" & sqlEscape(ListView1.Items(item).SubItems(4).Text) & "','" & toSQLDate(faktur_billdate) & "','" & toSQLDate(faktur_billdate2) & "','" & sqlEscape(ListView1.Items(item).SubItems(5).Text) & "','" & sqlEscape(ListView1.Items(item).SubItems(8).Text) & "','" & sqlEscape(ListView1.Items(item).SubItems(9).Text) & "','" & sqlEscape(ListView1.Items(item).SubItems(10).Text) & "','0','','" & sqlEscape(ListView1.Items(item).SubItems(11).Text) & "','" & sqlEscape(ListView1.Items(item).SubItems(12).Text) & "','" & sqlEscape(ListView1.Items(item).SubItems(13).Text) & "','" & sqlEscape(Replace(ListView1.Items(item).SubItems(14).Text, ".", "")) & "'," & cicilan & ",'" & sqlEscape(id_customer) & "','" & sqlEscape(Replace(ListView1.Items(item).SubItems(34).Text, ".", "")) & "','" & sqlEscape(ListView1.Items(item).SubItems(17).Text) & "','" & sqlEscape(ListView1.Items(item).SubItems(18).Text) & "','" & sqlEscape(ListView1.Items(item).SubItems(19).Text) & "','" & sqlEscape(ListView1.Items(item).SubItems(20).Text) & "')")
                ' The header is written even when no items were found; in that case it carries
                ' total_installment 1 and gets no detail rows.
                execute_commandsql(sqlku, "insert", "")
                'billing detail

                If var_status = True Then
                    Dim nominal1 As Integer = total

                    Dim Tgl_TO As Date
                    Dim Tgl_DUE As Date
                    ' The first detail row stores this 9998-12-31 value as its lhi_date.
                    Tgl_TO = Date.Parse("9998-12-31")
                    Tgl_DUE = Date.Parse("9998-12-31")
                    ' One detail row is written per instalment. An order with only cash items
                    ' keeps cicilan at 1, so it gets a single row worth the discounted cash part.
                    For h1 As Integer = 1 To cicilan
                        If h1 = 1 Then
                            ' The first due date is taken from column 6 when set; otherwise from
                            ' column 32, then column 31, and finally today. Columns 31 and 32
                            ' count as unset when they hold either "00/00/0000" or "9998-12-31".
                            If ListView1.Items(item).SubItems(6).Text = "00/00/0000" Then
                                If ListView1.Items(item).SubItems(32).Text = "00/00/0000" Or ListView1.Items(item).SubItems(32).Text = "9998-12-31" Then
                                    If ListView1.Items(item).SubItems(31).Text = "00/00/0000" Or ListView1.Items(item).SubItems(31).Text = "9998-12-31" Then
                                        Tgl_DUE = Date.Parse(DateTime.Now)
                                    Else
                                        Tgl_DUE = Date.Parse(ListView1.Items(item).SubItems(31).Text)
                                    End If
                                Else
                                    Tgl_DUE = Date.Parse(ListView1.Items(item).SubItems(32).Text)

                                End If

                            Else
                                Tgl_DUE = Date.Parse(ListView1.Items(item).SubItems(6).Text)
                            End If

                            ' The first row's debet and balance are total + nominal, meaning the
                            ' cash part plus the first instalment: 180000 + 90000 = 270000 in the
                            ' example above. Only this row gets the kuitansi number from column
                            ' 12, and kredit and pay start at 0. The terbilang and
                            ' installment_text columns receive TerBilang1.Terbilang of the amount
                            ' and of the instalment number.
                            sqlku = ("insert into billing_detail (nomor_sales_order,no_order,invoice_number,kuitansi_number,due_date,installment,debet,kredit,balance,pay,note,lhi_no,lhi_date,cetak_kwitansi,terbilang,installment_text,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code) values ('" & sqlEscape(ListView1.Items(item).SubItems(ListView1.Columns.Count - 1).Text) & "','" & sqlEscape(ListView1.Items.Item(item).Text) & "','" & sqlEscape(ListView1.Items(item).SubItems(11).Text) & "','" & sqlEscape(ListView1.Items(item).SubItems(12).Text) & "','" & toSQLDate(Tgl_DUE) & "'," & h1 & "," & total + nominal & ",0," & total + nominal & "," & 0 & ",'',''," & "'" & Tgl_TO & "','false','" & TerBilang1.Terbilang(total + nominal) & "','" & TerBilang1.Terbilang(h1) & "','" & sqlEscape(spv) & "','" & sqlEscape(coordinatorcode) & "','" & sqlEscape(verifiercode) & "','" & sqlEscape(collectorcode) & "','" & sqlEscape(asmcode) & "','" & sqlEscape(tmcode) & "','" & sqlEscape(dbcode) & "','" & sqlEscape(twoinonecode) & "','" & sqlEscape(pdcode) & "','" & sqlEscape(canvascode) & "','" & sqlEscape(id_customer) & "')")
                            execute_commandsql(sqlku, "insert", "")
                        Else
                            If h1 = 2 Then
                                ' The second due date is column 7 itself when set. Otherwise it is
                                ' the column 32 or column 31 date plus one interval, or else today
                                ' plus 30 days.
                                If ListView1.Items(item).SubItems(7).Text = "00/00/0000" Then
                                    If ListView1.Items(item).SubItems(32).Text = "00/00/0000" Or ListView1.Items(item).SubItems(32).Text = "9998-12-31" Then
                                        If ListView1.Items(item).SubItems(31).Text = "00/00/0000" Or ListView1.Items(item).SubItems(31).Text = "9998-12-31" Then
                                            Tgl_DUE = Date.Parse(DateTime.Now).AddDays(30)
                                        Else
                                            ' Intervals that are multiples of 30 step in calendar
                                            ' months through AddMonths, so 60 becomes
                                            ' AddMonths(2); other intervals step in days. An
                                            ' interval of 0 also counts as a multiple of 30 and
                                            ' adds nothing.
                                            If install_interval Mod 30 = 0 Then
                                                Tgl_DUE = Date.Parse(ListView1.Items(item).SubItems(31).Text).AddMonths(install_interval / 30)
                                            Else
                                                Tgl_DUE = Date.Parse(ListView1.Items(item).SubItems(31).Text).AddDays(install_interval)
                                            End If
                                        End If
                                    Else
                                        If install_interval Mod 30 = 0 Then
                                            Tgl_DUE = Date.Parse(ListView1.Items(item).SubItems(32).Text).AddMonths(install_interval / 30)
                                        Else
                                            Tgl_DUE = Date.Parse(ListView1.Items(item).SubItems(32).Text).AddDays(install_interval)
                                        End If
                                    End If
                                Else
                                    Tgl_DUE = Date.Parse(ListView1.Items(item).SubItems(7).Text)
                                End If
                                ' From the second row on, each row carries only the per-instalment
                                ' total, an empty kuitansi_number, and its own due date as
                                ' lhi_date.
                                sqlku = ("insert into billing_detail (nomor_sales_order,no_order,invoice_number,kuitansi_number,due_date,installment,debet,kredit,balance,pay,note,lhi_no,lhi_date,cetak_kwitansi,terbilang,installment_text,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code) values ('" & sqlEscape(ListView1.Items(item).SubItems(ListView1.Columns.Count - 1).Text) & "','" & sqlEscape(ListView1.Items.Item(item).Text) & "','" & sqlEscape(ListView1.Items(item).SubItems(11).Text) & "','" & "" & "','" & toSQLDate(Tgl_DUE) & "'," & h1 & "," & total & ",0," & total & "," & 0 & ",'',''," & "'" & Tgl_DUE & "','false','" & TerBilang1.Terbilang(total) & "','" & TerBilang1.Terbilang(h1) & "','" & sqlEscape(spv) & "','" & sqlEscape(coordinatorcode) & "','" & sqlEscape(verifiercode) & "','" & sqlEscape(collectorcode) & "','" & sqlEscape(asmcode) & "','" & sqlEscape(tmcode) & "','" & sqlEscape(dbcode) & "','" & sqlEscape(twoinonecode) & "','" & sqlEscape(pdcode) & "','" & sqlEscape(canvascode) & "','" & sqlEscape(id_customer) & "')")
                                execute_commandsql(sqlku, "insert", "")
                            Else
                                ' Rows 3 and later are offset from the same base dates, each by a
                                ' whole number of intervals.
                                If ListView1.Items(item).SubItems(7).Text = "00/00/0000" Then
                                    If ListView1.Items(item).SubItems(32).Text = "00/00/0000" Or ListView1.Items(item).SubItems(32).Text = "9998-12-31" Then
                                        If ListView1.Items(item).SubItems(31).Text = "00/00/0000" Or ListView1.Items(item).SubItems(31).Text = "9998-12-31" Then
                                            ' With no base date set, later lines step from today
                                            ' in months, or in days after line 2 for other intervals.
                                            If install_interval Mod 30 = 0 Then
                                                Tgl_DUE = Date.Parse(DateTime.Now).AddMonths((install_interval / 30) * (h1 - 1))
                                            Else
                                                ' For example, with a 14-day interval, row 3 falls
                                                ' 30 + 14 = 44 days from today and row 4 falls 58
                                                ' days from today. This follows on from row 2's
                                                ' today-plus-30.
                                                Tgl_DUE = Date.Parse(DateTime.Now).AddDays(30 + install_interval * (h1 - 2))
                                            End If
                                        Else
                                            If install_interval Mod 30 = 0 Then
                                                ' Counting from column 31 or 32, row h1 lies h1 - 1
                                                ' intervals out, which matches row 2 lying one
                                                ' interval out. For a monthly term, row 3 lands two
                                                ' months after the base date.
                                                Tgl_DUE = Date.Parse(ListView1.Items(item).SubItems(31).Text).AddMonths((install_interval / 30) * (h1 - 1))
                                            Else
                                                Tgl_DUE = Date.Parse(ListView1.Items(item).SubItems(31).Text).AddDays(install_interval * (h1 - 1))
                                            End If
                                        End If
                                    Else
                                        If install_interval Mod 30 = 0 Then
                                            Tgl_DUE = Date.Parse(ListView1.Items(item).SubItems(32).Text).AddMonths((install_interval / 30) * (h1 - 1))
                                        Else
                                            Tgl_DUE = Date.Parse(ListView1.Items(item).SubItems(32).Text).AddDays(install_interval * (h1 - 1))
                                        End If
                                    End If
                                Else
                                    ' Column 7 is row 2's own due date, so here the offset is h1 -
                                    ' 2. For a monthly term, row 3 lands one month after it and
                                    ' row 4 two months after it.
                                    If install_interval Mod 30 = 0 Then
                                        Tgl_DUE = Date.Parse(ListView1.Items(item).SubItems(7).Text).AddMonths((install_interval / 30) * (h1 - 2))
                                    Else
                                        Tgl_DUE = Date.Parse(ListView1.Items(item).SubItems(7).Text).AddDays(install_interval * (h1 - 2))
                                    End If
                                End If
                                sqlku = ("insert into billing_detail (nomor_sales_order,no_order,invoice_number,kuitansi_number,due_date,installment,debet,kredit,balance,pay,note,lhi_no,lhi_date,cetak_kwitansi,terbilang,installment_text,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code) values ('" & sqlEscape(ListView1.Items(item).SubItems(ListView1.Columns.Count - 1).Text) & "','" & sqlEscape(ListView1.Items.Item(item).Text) & "','" & sqlEscape(ListView1.Items(item).SubItems(11).Text) & "','" & "" & "','" & toSQLDate(Tgl_DUE) & "'," & h1 & "," & total & ",0," & total & "," & 0 & ",'',''," & "'" & Tgl_DUE & "','false','" & TerBilang1.Terbilang(total) & "','" & TerBilang1.Terbilang(h1) & "','" & sqlEscape(spv) & "','" & sqlEscape(coordinatorcode) & "','" & sqlEscape(verifiercode) & "','" & sqlEscape(collectorcode) & "','" & sqlEscape(asmcode) & "','" & sqlEscape(tmcode) & "','" & sqlEscape(dbcode) & "','" & sqlEscape(twoinonecode) & "','" & sqlEscape(pdcode) & "','" & sqlEscape(canvascode) & "','" & sqlEscape(id_customer) & "')")
                                execute_commandsql(sqlku, "insert", "")
                            End If
                        End If
                    Next
                Else
                End If
            Next
            ' A single log line lists the first-column text of every row posted in this run.
            logging("approve yes to all for data process billing posting [" + msg + "]")

            ' refreshall runs only after every row has been posted, while the wait screen is still
            ' showing.
            Call refreshall()
            loading.CloseWaitScreen()
            loading = Nothing
        End If
    End Sub

    ''' <summary>
    ''' MySqlHelper.EscapeString escapes quotes and backslashes so that list text can sit inside the
    ''' single-quoted literals of the concatenated statements above. It adds no surrounding quotes
    ''' itself.
    ''' </summary>
    Private Function sqlEscape(ByVal value As String) As String
        Return MySqlHelper.EscapeString(value)
    End Function

End Class
