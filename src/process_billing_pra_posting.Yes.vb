' Posts the checked pre-billing rows of ListView1 into final billing records. For each checked
' row, the click handler marks the billing_pra row as posted. It then reads that order's
' entry_actual_of_sales_item rows to build per-installment amounts, and takes sold stock out of
' inventory_product, expanding product sets into their components. Finally it inserts one billing
' header and, when item rows exist, one billing_detail row per installment with its due date.
' conn2 holds the item reader open while conn and conn3 run the stock updates and set lookups
' beside it, and execute_with_values runs each parameterised write on conn.
Imports MySql.Data.MySqlClient
Partial Public Class process_billing_pra_posting
    Inherits System.Windows.Forms.Form

    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        ' Two guards return before the wait screen is shown: one for an empty list and one for a
        ' list where nothing is checked.
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        Dim command As MySqlCommand
        Dim command2 As MySqlCommand
        Dim command3 As MySqlCommand
        Dim data As MySqlDataReader
        Dim data2 As MySqlDataReader
        Dim data3 As MySqlDataReader
        Dim query As String
        Dim query2 As String
        Dim query3 As String
        Dim tgl_jatuh_tempo_lama As Date
        Dim tgl_jatuh_tempo_baru As Date
        Dim tgl_nota As Date
        Dim tgl_awal As Date
        Dim debet_now As Integer
        Dim debet_prev As Integer
        Dim max_category As Integer
        Dim counterdays As Integer
        Dim total_kredit As Integer = 0
        Dim total_kredit_stock As Integer = 0
        Dim counter_day As Integer = 0
        Dim counter_per_day As Integer = 1
        Dim counter_limit As Integer = 0
        Dim is_item_found_in_actual As Boolean = False
        Dim cicilan As Integer = 1
        Dim total_diskon_prosen As Double = 0
        Dim total_all As Double = 0
        'field in entryactual master
        Dim SPVCode As String = ""
        Dim CoordinatorCode As String = ""
        Dim VerifierCode As String = ""
        Dim CollectorCode As String = ""
        Dim ASMCode As String = ""
        Dim TMCode As String = ""
        Dim DBCode As String = ""
        Dim TwoinoneCode As String = ""
        Dim PDCode As String = ""
        Dim CanvasCode As String = ""
        Dim customercode As String = ""
        Dim temp_text As String = ""
        ' Holds one "count|amount" string per item row. It is resized to the item count for each
        ' order that has item rows, so this first size is only a starting value.
        Dim array_with_month(10) As String
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        Else
            ' The wait screen is closed only after the loop, the log entry and RefreshAll have all
            ' finished.
            Dim loading As New Class_splash

            loading.ShowWaitScreen("Please Wait ")
            For i = 0 To ListView1.Items.Count - 1

                If ListView1.Items(i).Checked = True Then
                    ' Resets every accumulator so that totals, the installment count and
                    ' counter_limit from the previous order do not carry into this one. cicilan
                    ' starts at 1, so an order without installment rows gets an installment count
                    ' of 1 in the billing header.
                    cicilan = 1
                    total_kredit = 0
                    total_kredit_stock = 0
                    counter_day = 0
                    counter_per_day = 1
                    counter_limit = 0
                    is_item_found_in_actual = False
                    total_diskon_prosen = 0
                    total_all = 0

                    ' Column 13 holds the discount as a percentage, applied to each item total
                    ' below. The text is converted implicitly to Double, so a non-numeric cell
                    ' throws here.
                    total_diskon_prosen = ListView1.Items(i).SubItems(13).Text

                    ' The last column carries the sales order number that keys every table touched
                    ' below. billing_pra is marked with status 1 before any item row is read.
                    query = "update billing_pra set status_billing = '1' where nomor_sales_order = @p0"
                    execute_with_values(query, ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text)
                    ' Collects the row's order text for the single log entry written after the
                    ' loop.
                    temp_text = temp_text & " " & ListView1.Items(i).Text
                    ' The text 00/00/0000 marks an empty date and is replaced by 9998-12-31, so
                    ' the header insert always gets a valid date. Column 6 feeds deli_date and
                    ' column 7 feeds due_date in that insert.
                    If ListView1.Items(i).SubItems(6).Text = "00/00/0000" Then
                        tgl_jatuh_tempo_lama = Date.Parse("9998-12-31")
                    Else
                        tgl_jatuh_tempo_lama = Date.Parse(ListView1.Items(i).SubItems(6).Text)
                    End If

                    If ListView1.Items(i).SubItems(7).Text = "00/00/0000" Then
                        tgl_jatuh_tempo_baru = Date.Parse("9998-12-31")
                    Else
                        tgl_jatuh_tempo_baru = Date.Parse(ListView1.Items(i).SubItems(7).Text)
                    End If
                    ' Counts the order's item rows first, so the slot array can be sized to one
                    ' entry per row before the rows are read.
                    query2 = "select count(*) from entry_actual_of_sales_item where nomor = @nomor"


                    ' conn2 serves only this count and the item reader. That leaves conn free for
                    ' the writes that run while the reader is open, since a MySqlConnection allows
                    ' one open reader at a time.
                    If Not conn2.State = ConnectionState.Open Then
                        conn2.Open()
                    End If
                    command = New MySqlCommand(query2, conn2)
                    command.Parameters.AddWithValue("@nomor", ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text)
                    ' With no item rows, the order still gets a billing header, but
                    ' is_item_found_in_actual stays False and no billing_detail rows are written.
                    If command.ExecuteScalar <> 0 Then
                        max_category = command.ExecuteScalar

                        ' An upper bound of max_category - 1 gives max_category slots, one per
                        ' item row, filled by index counterdays as rows are read.
                        ReDim array_with_month(max_category - 1)

                        counterdays = 0
                        query = "select *from entry_actual_of_sales_item  where  nomor = @nomor "
                        command = New MySqlCommand(query, conn2)
                        command.Parameters.AddWithValue("@nomor", ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text)

                        data = command.ExecuteReader
                        While data.Read
                            ' The category field is pipe-separated: part 1 is the installment
                            ' count, part 2 the period length, and part 3 its unit. A row with
                            ' count 1 and length 0 or 1 is paid at once, and every other row is
                            ' spread over installments.
                            If Split(data.GetString("category"), "|")(1) = "1" And (Split(data.GetString("category"), "|")(2) = "1" Or Split(data.GetString("category"), "|")(2) = "0") Then
                                ' A single-payment row adds its total less the rounded discount,
                                ' and its slot stores count 1 with that whole amount; for example,
                                ' a total of 500000 at 10% gives "1|450000".
                                total_kredit = total_kredit + (data.GetString("total") - Math.Round((total_diskon_prosen / 100) * data.GetString("total")))
                                total_all = total_all + (data.GetString("total") - Math.Round((total_diskon_prosen / 100) * data.GetString("total")))
                                array_with_month(counterdays) = Split(data.GetString("category"), "|")(1) + "|" & data.GetString("total") - Math.Round((total_diskon_prosen / 100) * data.GetString("total"))

                            Else
                                ' counter_limit turns the period into days: Weeks are multiplied
                                ' by 7 and Months by 30, so 2 Months gives 60. An unknown unit
                                ' leaves the previous value. Each installment row overwrites it,
                                ' so the due dates use the value from the last such row read.
                                If Split(data.GetString("category"), "|")(3) = "Days" Then
                                    counter_limit = Val(Split(data.GetString("category"), "|")(2))
                                ElseIf Split(data.GetString("category"), "|")(3) = "Weeks" Then
                                    counter_limit = Val(Split(data.GetString("category"), "|")(2)) * 7
                                ElseIf Split(data.GetString("category"), "|")(3) = "Months" Then
                                    counter_limit = Val(Split(data.GetString("category"), "|")(2)) * 30
                                End If
                                ' total_kredit_stock subtracts the discount unrounded, while the
                                ' other sums subtract the rounded discount.
                                total_kredit_stock = total_kredit_stock + (data.GetString("total") - (total_diskon_prosen / 100 * data.GetString("total")))
                                total_all = total_all + (data.GetString("total") - Math.Round((total_diskon_prosen / 100) * data.GetString("total")) / Split(data.GetString("category"), "|")(1))

                                ' The slot stores the count and the per-installment share. A total
                                ' of 1200000 at 10% over 12 installments gives 1080000 / 12,
                                ' stored as "12|90000".
                                array_with_month(counterdays) = Split(data.GetString("category"), "|")(1) + "|" + CStr(Math.Round((data.GetString("total") - Math.Round((total_diskon_prosen / 100) * data.GetString("total"))) / Val(Split(data.GetString("category"), "|")(1))))

                            End If
                            ' counterdays serves here as the slot index; the installment loop
                            ' below reuses it from 1.
                            counterdays = counterdays + 1
                            ' cicilan ends as the largest installment count across the order's
                            ' rows. It becomes total_installment in the header and sets the number
                            ' of billing_detail rows.
                            If Int(Split(data.GetString("category"), "|")(1)) > cicilan Then
                                cicilan = Int(Split(data.GetString("category"), "|")(1))
                            End If
                            ' Rows with zero quantity still count toward the totals but move no
                            ' stock.
                            If Not data.GetString("quantity") = 0 Then
                                If conn.State <> ConnectionState.Open Then
                                    conn.Open()
                                End If
                                ' The sold quantity is added to qty_penjualan and removed from
                                ' qty_total for the row's warehouse in column 4. This runs on conn
                                ' because conn2 still has the item reader open.
                                query2 = "update inventory_product set qty_penjualan = qty_penjualan + @quantity,qty_total = qty_total - @quantity where warehouse_code = @warehouse_code and product_code = @product_code "
                                command2 = New MySqlCommand(query2, conn)
                                command2.Parameters.AddWithValue("@quantity", data.GetString("quantity"))
                                command2.Parameters.AddWithValue("@warehouse_code", ListView1.Items(i).SubItems(4).Text)
                                command2.Parameters.AddWithValue("@product_code", data.GetString("product_code"))
                                data2 = command2.ExecuteReader
                                data2.Close()
                                command2.Dispose()
                                ' When the product code is also a product set code, each component
                                ' is reduced too, by the sold quantity times the component's
                                ' quantity per set. Selling 3 sets that each hold 2 of a part
                                ' moves 6 of that part.
                                query2 = "select count(*) from product_set where product_set_code = @product_code "
                                command2 = New MySqlCommand(query2, conn)
                                command2.Parameters.AddWithValue("@product_code", data.GetString("product_code"))
                                If command2.ExecuteScalar <> 0 Then


                                    command2.Dispose()
                                    ' conn3 carries the component updates because the component
                                    ' reader below holds conn open.
                                    If conn3.State <> ConnectionState.Open Then
                                        conn3.Open()

                                    End If

                                    query2 = "select * from product_set where product_set_code = @product_code "
                                    command2 = New MySqlCommand(query2, conn)
                                    command2.Parameters.AddWithValue("@product_code", data.GetString("product_code"))
                                    data2 = command2.ExecuteReader
                                    While data2.Read
                                        query3 = "update inventory_product set qty_penjualan = qty_penjualan + @quantity,qty_total = qty_total - @quantity where warehouse_code = @warehouse_code and product_code = @product_code "
                                        command3 = New MySqlCommand(query3, conn3)
                                        command3.Parameters.AddWithValue("@quantity", data.GetString("quantity") * data2.GetString("quantity"))
                                        command3.Parameters.AddWithValue("@warehouse_code", ListView1.Items(i).SubItems(4).Text)
                                        command3.Parameters.AddWithValue("@product_code", data2.GetString("product_code"))
                                        data3 = command3.ExecuteReader
                                        data3.Close()
                                        command3.Dispose()

                                    End While
                                    data2.Close()
                                    command2.Dispose()
                                    conn3.Close()

                                Else
                                    command2.Dispose()
                                End If
                                ' conn is closed after each item row's stock work. The next item
                                ' row and execute_with_values reopen it on demand.
                                conn.Close()
                            End If
                        End While
                        data.Close()
                        command.Dispose()


                        ' Set only after every item row has been read; it decides whether
                        ' billing_detail rows are written.
                        is_item_found_in_actual = True
                    End If
                    conn2.Close()
                    ' The staff codes and the customer code come from fixed column positions and
                    ' are copied into every billing_detail row of this order.
                    SPVCode = ListView1.Items(i).SubItems(27).Text
                    CoordinatorCode = ListView1.Items(i).SubItems(28).Text
                    VerifierCode = ListView1.Items(i).SubItems(29).Text
                    CollectorCode = ListView1.Items(i).SubItems(30).Text
                    customercode = ListView1.Items(i).SubItems(1).Text
                    ASMCode = ListView1.Items(i).SubItems(21).Text
                    TMCode = ListView1.Items(i).SubItems(22).Text
                    DBCode = ListView1.Items(i).SubItems(23).Text
                    TwoinoneCode = ListView1.Items(i).SubItems(24).Text
                    PDCode = ListView1.Items(i).SubItems(25).Text
                    CanvasCode = ListView1.Items(i).SubItems(26).Text
                    'billing
                    query = "insert into billing (nomor_sales_order,no_order,deliveryman_code,helper_code,warehouse_code,deli_date,due_date,truck_number,no_spb,no_ro,no_rpf,status_billing,note,invoice_number,dp_receipt,diskon,total,total_installment,customer_code,dp,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,'0','',@p11,@p12,@p13,@p14," & cicilan & ",@p15,@p16,@p17,@p18,@p19,@p20)"
                    ' Inserts the billing header with status 0. total_installment is spliced into
                    ' the SQL rather than bound, so the @p numbering skips it. Dots are stripped
                    ' from the total and dp texts in columns 14 and 34, so 1.250.000 is stored as
                    ' 1250000. Parameters bind by position, so this value list must stay in step
                    ' with the @p names.
                    execute_with_values(query, ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text, ListView1.Items(i).Text, ListView1.Items(i).SubItems(2).Text, ListView1.Items(i).SubItems(3).Text, ListView1.Items(i).SubItems(4).Text, toSQLDate(tgl_jatuh_tempo_lama), toSQLDate(tgl_jatuh_tempo_baru), ListView1.Items(i).SubItems(5).Text, ListView1.Items(i).SubItems(8).Text, ListView1.Items(i).SubItems(9).Text, ListView1.Items(i).SubItems(10).Text, ListView1.Items(i).SubItems(11).Text, ListView1.Items(i).SubItems(12).Text, ListView1.Items(i).SubItems(13).Text, Replace(ListView1.Items(i).SubItems(14).Text, ".", ""), customercode, Replace(ListView1.Items(i).SubItems(34).Text, ".", ""), ListView1.Items(i).SubItems(17).Text, ListView1.Items(i).SubItems(18).Text, ListView1.Items(i).SubItems(19).Text, ListView1.Items(i).SubItems(20).Text)
                    If is_item_found_in_actual = True Then
                        debet_prev = total_kredit_stock

                        debet_now = 0
                        ' tgl_jatuh_tempo_baru is set again in every branch below. tgl_nota stays
                        ' at 9998-12-31 and goes as text into lhi_date of installment 1.
                        tgl_nota = Date.Parse("9998-12-31")
                        tgl_jatuh_tempo_baru = Date.Parse("9998-12-31")

                        ' counterdays now counts installments from 1 to cicilan, and each pass
                        ' inserts one billing_detail row.
                        For counterdays = 1 To cicilan
                            debet_now = 0
                            ' An installment's debet sums the shares of every slot whose count
                            ' reaches that installment. With slots "1|450000" and "12|90000",
                            ' installment 1 gets 540000 and installments 2 to 12 get 90000 each.
                            For item As Integer = 0 To array_with_month.Count - 1
                                If Not array_with_month(item) = "" Then
                                    If CDbl(Split(array_with_month(item), "|")(0)) >= counterdays Then
                                        debet_now = debet_now + Val(Split(array_with_month(item), "|")(1))
                                    End If
                                Else
                                    ' The scan stops at the first empty slot, since slots are
                                    ' filled in order from index 0.
                                    Exit For
                                End If

                            Next
                            ' Installment 1 is due on the column 6 date, or else on column 32,
                            ' then column 31, then today. In these fallbacks, both 00/00/0000 and
                            ' 9998-12-31 count as empty.
                            If counterdays = 1 Then
                                If ListView1.Items(i).SubItems(6).Text = "00/00/0000" Then
                                    If ListView1.Items(i).SubItems(32).Text = "00/00/0000" Or ListView1.Items(i).SubItems(32).Text = "9998-12-31" Then
                                        If ListView1.Items(i).SubItems(31).Text = "00/00/0000" Or ListView1.Items(i).SubItems(31).Text = "9998-12-31" Then
                                            tgl_jatuh_tempo_baru = Date.Parse(Date.Now)
                                        Else
                                            tgl_jatuh_tempo_baru = Date.Parse(ListView1.Items(i).SubItems(31).Text)
                                        End If
                                    Else
                                        tgl_jatuh_tempo_baru = Date.Parse(ListView1.Items(i).SubItems(32).Text)
                                    End If


                                Else
                                    tgl_jatuh_tempo_baru = Date.Parse(ListView1.Items(i).SubItems(6).Text)
                                End If
                                ' Only installment 1 stores a kuitansi number, from column 12.
                                ' Debet and balance both start at debet_now, kredit and pay start
                                ' at 0, and terbilang and installment_text hold TerBilang1's text
                                ' for the amount and the installment number.
                                query = "insert into billing_detail (nomor_sales_order,no_order,invoice_number,kuitansi_number,due_date,installment,debet,kredit,balance,pay,note,lhi_no,lhi_date,cetak_kwitansi,terbilang,installment_text,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code) values (@p0,@p1,@p2,@p3,@p4," & counterdays & "," & debet_now & ",0," & debet_now & "," & 0 & ",'','',@p5,'false',@p6,@p7,@p8,@p9,@p10,@p11,@p12,@p13,@p14,@p15,@p16,@p17,@p18)"
                                execute_with_values(query, ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text, ListView1.Items(i).Text, ListView1.Items(i).SubItems(11).Text, ListView1.Items(i).SubItems(12).Text, toSQLDate(tgl_jatuh_tempo_baru), CStr(tgl_nota), TerBilang1.Terbilang(CStr(debet_now)), TerBilang1.Terbilang(counterdays), SPVCode, CoordinatorCode, VerifierCode, CollectorCode, ASMCode, TMCode, DBCode, TwoinoneCode, PDCode, CanvasCode, customercode)
                            ElseIf counterdays = 2 Then
                                ' Installment 2 uses the column 7 date when it is set. Otherwise
                                ' the base from column 32 or 31 moves one period on: by whole
                                ' months when counter_limit is a multiple of 30 (60 gives two
                                ' months), and by days otherwise. A base of today always moves 30
                                ' days.
                                If ListView1.Items(i).SubItems(7).Text = "00/00/0000" Then
                                    If ListView1.Items(i).SubItems(32).Text = "00/00/0000" Or ListView1.Items(i).SubItems(32).Text = "9998-12-31" Then
                                        If ListView1.Items(i).SubItems(31).Text = "00/00/0000" Or ListView1.Items(i).SubItems(31).Text = "9998-12-31" Then
                                            tgl_awal = Date.Parse(Date.Now())
                                            tgl_jatuh_tempo_baru = tgl_awal.AddDays(30)
                                        ElseIf counter_limit Mod 30 = 0 Then
                                            tgl_awal = Date.Parse(ListView1.Items(i).SubItems(31).Text)
                                            tgl_jatuh_tempo_baru = tgl_awal.AddMonths(counter_limit / 30)
                                        Else
                                            tgl_awal = Date.Parse(ListView1.Items(i).SubItems(31).Text)
                                            tgl_jatuh_tempo_baru = tgl_awal.AddDays(counter_limit)
                                        End If
                                    ElseIf counter_limit Mod 30 = 0 Then
                                        tgl_awal = Date.Parse(ListView1.Items(i).SubItems(32).Text)
                                        tgl_jatuh_tempo_baru = tgl_awal.AddMonths(counter_limit / 30)
                                    Else
                                        tgl_awal = Date.Parse(ListView1.Items(i).SubItems(32).Text)
                                        tgl_jatuh_tempo_baru = tgl_awal.AddDays(counter_limit)
                                    End If
                                Else
                                    tgl_jatuh_tempo_baru = Date.Parse(ListView1.Items(i).SubItems(7).Text)
                                End If
                                ' From installment 2 on, kuitansi_number is empty and lhi_date
                                ' holds the due date as text.
                                query = "insert into billing_detail (nomor_sales_order,no_order,invoice_number,kuitansi_number,due_date,installment,debet,kredit,balance,pay,note,lhi_no,lhi_date,cetak_kwitansi,terbilang,installment_text,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code) values (@p0,@p1,@p2,'',@p3," & counterdays & "," & debet_now & ",0," & debet_now & "," & 0 & ",'','',@p4,'false',@p5,@p6,@p7,@p8,@p9,@p10,@p11,@p12,@p13,@p14,@p15,@p16,@p17)"
                                execute_with_values(query, ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text, ListView1.Items(i).Text, ListView1.Items(i).SubItems(11).Text, toSQLDate(tgl_jatuh_tempo_baru), CStr(tgl_jatuh_tempo_baru), TerBilang1.Terbilang(debet_now), TerBilang1.Terbilang(counterdays), SPVCode, CoordinatorCode, VerifierCode, CollectorCode, ASMCode, TMCode, DBCode, TwoinoneCode, PDCode, CanvasCode, customercode)
                            Else
                                ' From installment 3 on, the offset grows with the installment
                                ' number. When column 7 holds a date D, installment n falls (n -
                                ' 2) periods after D, so with counter_limit 7, installment 4 falls
                                ' 14 days after D.
                                If ListView1.Items(i).SubItems(7).Text = "00/00/0000" Then
                                    If ListView1.Items(i).SubItems(32).Text = "00/00/0000" Or ListView1.Items(i).SubItems(32).Text = "9998-12-31" Then
                                        If ListView1.Items(i).SubItems(31).Text = "00/00/0000" Or ListView1.Items(i).SubItems(31).Text = "9998-12-31" Then
                                            tgl_awal = Date.Parse(Date.Now())
                                            ' With a base of today, the month path counts (n - 1)
                                            ' periods. The day path adds 30 days first, matching
                                            ' installment 2, then (n - 2) periods, so with
                                            ' counter_limit 14, installment 3 falls 44 days after
                                            ' today.
                                            If counter_limit Mod 30 = 0 Then
                                                tgl_jatuh_tempo_baru = tgl_awal.AddMonths(counter_limit / 30 * (counterdays - 1))
                                            Else
                                                tgl_jatuh_tempo_baru = tgl_awal.AddDays(30 + counter_limit * (counterdays - 2))
                                            End If
                                        ElseIf counter_limit Mod 30 = 0 Then
                                            tgl_awal = Date.Parse(ListView1.Items(i).SubItems(31).Text)
                                            ' From the third installment on, the offset grows by
                                            ' one period each time, counted from the base date.
                                            ' With counter_limit 30, installment 4 falls three
                                            ' months after the base.
                                            tgl_jatuh_tempo_baru = tgl_awal.AddMonths(counter_limit / 30 * (counterdays - 1))
                                        Else
                                            ' From a column 31 or 32 base, the day path counts (n
                                            ' - 1) periods like the month path, so with
                                            ' counter_limit 10, installment 3 falls 20 days after
                                            ' the base.
                                            tgl_awal = Date.Parse(ListView1.Items(i).SubItems(31).Text)
                                            tgl_jatuh_tempo_baru = tgl_awal.AddDays(counter_limit * (counterdays - 1))
                                        End If
                                    ElseIf counter_limit Mod 30 = 0 Then
                                        tgl_awal = Date.Parse(ListView1.Items(i).SubItems(32).Text)
                                        tgl_jatuh_tempo_baru = tgl_awal.AddMonths(counter_limit / 30 * (counterdays - 1))
                                    Else
                                        tgl_awal = Date.Parse(ListView1.Items(i).SubItems(32).Text)
                                        tgl_jatuh_tempo_baru = tgl_awal.AddDays(counter_limit * (counterdays - 1))
                                    End If
                                Else
                                    If counter_limit Mod 30 = 0 Then
                                        tgl_awal = Date.Parse(ListView1.Items(i).SubItems(7).Text)
                                        tgl_jatuh_tempo_baru = tgl_awal.AddMonths(counter_limit / 30 * (counterdays - 2))
                                    Else
                                        tgl_awal = Date.Parse(ListView1.Items(i).SubItems(7).Text)
                                        tgl_jatuh_tempo_baru = tgl_awal.AddDays(counter_limit * (counterdays - 2))
                                    End If
                                End If
                                query = "insert into billing_detail (nomor_sales_order,no_order,invoice_number,kuitansi_number,due_date,installment,debet,kredit,balance,pay,note,lhi_no,lhi_date,cetak_kwitansi,terbilang,installment_text,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code) values (@p0,@p1,@p2,'',@p3," & counterdays & "," & debet_now & ",0," & debet_now & "," & 0 & ",'','',@p4,'false',@p5,@p6,@p7,@p8,@p9,@p10,@p11,@p12,@p13,@p14,@p15,@p16,@p17)"
                                execute_with_values(query, ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text, ListView1.Items(i).Text, ListView1.Items(i).SubItems(11).Text, toSQLDate(tgl_jatuh_tempo_baru), CStr(tgl_jatuh_tempo_baru), TerBilang1.Terbilang(debet_now), TerBilang1.Terbilang(counterdays), SPVCode, CoordinatorCode, VerifierCode, CollectorCode, ASMCode, TMCode, DBCode, TwoinoneCode, PDCode, CanvasCode, customercode)
                            End If

                        Next

                    End If

                End If

            Next

            ' One log entry lists the order texts of all rows posted in this click.
            logging("approve yes for data process billing posting [" & temp_text & "]")
            RefreshAll()
            loading.CloseWaitScreen()
            loading = Nothing

        End If
    End Sub

    Private Sub execute_with_values(ByVal query As String, ByVal ParamArray values() As Object)
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        Using cmd As New MySqlCommand(query, conn)
            For n As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & n, values(n))
            Next
            cmd.ExecuteNonQuery()
        End Using
        ' conn is closed on return even if it was already open before the call. Callers must not
        ' expect it to stay open, and must not call this while a reader is open on conn.
        conn.Close()
    End Sub
End Class
