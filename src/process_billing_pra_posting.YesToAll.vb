' Posts every row of ListView1 into billing. For each row it flags the billing_pra entry, inserts
' a billing header, takes the sold quantities out of inventory_product (product sets are expanded
' into their components) and, when the order has item lines, writes one billing_detail row per
' installment. Item lines are read from entry_actual_of_sales_item on conn2 while stock updates
' run on conn and set components on conn3, since each open reader ties up its connection. Per-row
' totals, the installment table arr and the staff codes are rebuilt for each row before the
' inserts use them. A wait screen covers the whole run, and refreshall runs before and after.
Imports MySql.Data.MySqlClient
Partial Public Class process_billing_pra_posting
    Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Returns at once on an empty list, so no wait screen is shown, nothing is logged and
   ''' refreshall is not called.
   ''' </summary>
   Private Sub ButtonX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX2.Click
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        ' ListView1 is read after this call, so the rows that get posted are whatever the list
        ' holds once it returns.
        refreshall()
        Dim sum_isi As Integer = 0
        Dim sum_dp_total As Integer = 0
        Dim sum_dp_cash As Integer = 0
        Dim sum_dp_forcash As Integer = 1
        Dim sum_jatuhtempo As Integer = 0
        Dim cetak_dp As Boolean = False

        ' cicilan ends up as the largest installment count among a row's item lines, and it sets
        ' how many billing_detail rows are written for that row.
        Dim cicilan As Integer = 1
        Dim diskon As Double = 0
        Dim dp_receipt As Double = 0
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
        Dim temp_text As String = ""

        Dim qerty As String
        Dim arr(10) As String
        Dim tmp_qty_item_sell_out As String


        Dim loading As New Class_splash
        loading.ShowWaitScreen("Please Wait ")
        For i As Integer = 0 To ListView1.Items.Count - 1
            ' Every accumulator and flag is reset here so that no total, term or print flag
            ' carries over from the previous row.
            sum_isi = 0
            sum_dp_total = 0
            sum_dp_cash = 0
            sum_dp_forcash = 1
            sum_jatuhtempo = 0
            cetak_dp = False
            diskon = 0.0
            dp_receipt = 0.0


            ' Column 13 holds the discount as a percentage and is applied to every item total
            ' below; for example, 10 turns a total of 1000000 into 900000.
            diskon = ListView1.Items(i).SubItems.Item(13).Text
            cicilan = 1


            Dim max_category As Integer = 0
            ' The last column holds the sales order number, and every query and insert for this
            ' row uses it as the key.
            qerty = "update billing_pra set status_billing = '1' where nomor_sales_order = @p0"
            execute_parameterized(qerty, ListView1.Items(i).SubItems.Item(ListView1.Columns.Count - 1).Text)
            temp_text = temp_text & " " & ListView1.Items(i).Text
            Dim due_date1 As Date
            ' "00/00/0000" marks a missing date, and the header stores 9998-12-31 in its place.
            ' Any other text is parsed with Date.Parse under the current culture.
            If ListView1.Items(i).SubItems.Item(6).Text = "00/00/0000" Then
                due_date1 = Date.Parse("9998-12-31")
            Else
                due_date1 = Date.Parse(ListView1.Items(i).SubItems.Item(6).Text)
            End If



            Dim due_date2 As Date
            If ListView1.Items(i).SubItems.Item(7).Text = "00/00/0000" Then
                due_date2 = Date.Parse("9998-12-31")
            Else
                due_date2 = Date.Parse(ListView1.Items(i).SubItems.Item(7).Text)
            End If

            Dim str3 As String = "select count(*) from entry_actual_of_sales_item where nomor = @nomor"
            If Not conn2.State = ConnectionState.Open Then
                conn2.Open()
            End If
            Dim cmd3 As MySqlCommand = New MySqlCommand(str3, conn2)
            cmd3.Parameters.AddWithValue("@nomor", ListView1.Items(i).SubItems.Item(ListView1.Columns.Count - 1).Text)

            If cmd3.ExecuteScalar() <> 0 Then
                max_category = cmd3.ExecuteScalar()
                ' The array gets one slot per item line, so incr never goes past its bounds while
                ' the reader walks those same lines.
                arr = New String(max_category - 1) {}
                Dim incr As Integer = 0
                qerty = "select *from entry_actual_of_sales_item  where  nomor = @nomor "
                cmd3 = New MySqlCommand(qerty, conn2)
                cmd3.Parameters.AddWithValue("@nomor", ListView1.Items(i).SubItems.Item(ListView1.Columns.Count - 1).Text)
                Dim rd3 As MySqlDataReader = cmd3.ExecuteReader()
                Do While rd3.Read
                    ' The category text is split on "|". Field 1 is the installment count, field 2
                    ' is a number and field 3 is a unit. A count of 1 with field 2 equal to "0" or
                    ' "1" is a single payment, and the whole net total goes into arr as "1|net".
                    If Split(rd3.GetString("category"), "|")(1) = "1" And (Split(rd3.GetString("category"), "|")(2) = "1" Or Split(rd3.GetString("category"), "|")(2) = "0") Then
                        ' Net means total minus the rounded discount. With a total of 500000 and a
                        ' discount of 10, that is 500000 - 50000 = 450000.
                        sum_isi = sum_isi + (rd3.GetString("total") - Math.Round(diskon / 100 * rd3.GetString("total")))
                        dp_receipt = dp_receipt + (rd3.GetString("total") - Math.Round(diskon / 100 * rd3.GetString("total")))
                        arr(incr) = Split(rd3.GetString("category"), "|")(1) & "|" & rd3.GetString("total") - Math.Round(diskon / 100 * rd3.GetString("total"))
                    Else
                        ' The term in days is field 2 times 1, 7 or 30 for Days, Weeks or Months.
                        ' For example, "3|2|Weeks" gives 14. Each installment line overwrites the
                        ' value instead of adding to it, so the last such line decides the spacing
                        ' of due dates.
                        If Split(rd3.GetString("category"), "|")(3) = "Days" Then
                            sum_jatuhtempo = Val(Split(rd3.GetString("category"), "|")(2))
                        ElseIf Split(rd3.GetString("category"), "|")(3) = "Weeks" Then
                            sum_jatuhtempo = Val(Split(rd3.GetString("category"), "|")(2)) * 7
                        ElseIf Split(rd3.GetString("category"), "|")(3) = "Months" Then
                            sum_jatuhtempo = Val(Split(rd3.GetString("category"), "|")(2)) * 30
                        End If
                        sum_dp_total = sum_dp_total + (rd3.GetString("total") - ((diskon / 100 * rd3.GetString("total"))))
                        dp_receipt = dp_receipt + (rd3.GetString("total") - Math.Round(diskon / 100 * rd3.GetString("total")) / Split(rd3.GetString("category"), "|")(1))
                        ' The installment amount is the net total divided by the count and then
                        ' rounded. A category of "3|1|Months" on a net total of 900000 stores
                        ' "3|300000".
                        arr(incr) = Split(rd3.GetString("category"), "|")(1) & "|" & Math.Round((rd3.GetString("total") - Math.Round(diskon / 100 * rd3.GetString("total"))) / Val(Split(rd3.GetString("category"), "|")(1)))
                    End If
                    incr = incr + 1
                    ' Keeps the largest count seen. Line items counted 1 and 3 give cicilan = 3.
                    If Int(Split(rd3.GetString("category"), "|")(1)) > cicilan Then
                        cicilan = Int(Split(rd3.GetString("category"), "|")(1))
                    End If

                    ' Stock moves only for lines with a nonzero quantity. Each one adds the
                    ' quantity to qty_penjualan and subtracts it from qty_total for the warehouse
                    ' in column 4.
                    If rd3.GetString("quantity") <> 0 Then
                        If Not conn.State = ConnectionState.Open Then
                            conn.Open()
                        End If
                        tmp_qty_item_sell_out = "update inventory_product set qty_penjualan = qty_penjualan + @qty,qty_total = qty_total - @qty where warehouse_code = @warehouse and product_code = @product "
                        Dim cmd_inven As New MySqlCommand(tmp_qty_item_sell_out, conn)
                        cmd_inven.Parameters.AddWithValue("@qty", rd3.GetString("quantity"))
                        cmd_inven.Parameters.AddWithValue("@warehouse", ListView1.Items(i).SubItems.Item(4).Text)
                        cmd_inven.Parameters.AddWithValue("@product", rd3.GetString("product_code"))
                        Dim rdr_inven As MySqlDataReader = cmd_inven.ExecuteReader
                        rdr_inven.Close()
                        cmd_inven.Dispose()


                        ' If the product code is also a product_set code, each component of the
                        ' set has its own stock adjusted as well as the set row above.
                        tmp_qty_item_sell_out = "select count(*) from product_set where product_set_code = @code "
                        cmd_inven = New MySqlCommand(tmp_qty_item_sell_out, conn)
                        cmd_inven.Parameters.AddWithValue("@code", rd3.GetString("product_code"))
                        If cmd_inven.ExecuteScalar <> 0 Then
                            cmd_inven.Dispose()
                            ' The components are read through a reader on conn, so their updates
                            ' go through conn3, which is opened here and closed after the loop.
                            If Not conn3.State = ConnectionState.Open Then
                                conn3.Open()
                            End If
                            tmp_qty_item_sell_out = "select * from product_set where product_set_code = @code "
                            cmd_inven = New MySqlCommand(tmp_qty_item_sell_out, conn)
                            cmd_inven.Parameters.AddWithValue("@code", rd3.GetString("product_code"))
                            Dim rd_inven As MySqlDataReader = cmd_inven.ExecuteReader
                            Do While rd_inven.Read
                                Dim qeryn As String
                                qeryn = "update inventory_product set qty_penjualan = qty_penjualan + @qty,qty_total = qty_total - @qty where warehouse_code = @warehouse and product_code = @product "
                                Dim compro_inven As New MySqlCommand(qeryn, conn3)
                                ' A component's quantity is the sold quantity times its quantity
                                ' in the set. Selling 2 sets that each hold 3 of a component moves
                                ' 6.
                                compro_inven.Parameters.AddWithValue("@qty", rd3.GetString("quantity") * rd_inven.GetString("quantity"))
                                compro_inven.Parameters.AddWithValue("@warehouse", ListView1.Items(i).SubItems.Item(4).Text)
                                compro_inven.Parameters.AddWithValue("@product", rd_inven.GetString("product_code"))
                                Dim compr_ven As MySqlDataReader = compro_inven.ExecuteReader
                                compr_ven.Close()
                                compro_inven.Dispose()
                            Loop
                            rd_inven.Close()
                            cmd_inven.Dispose()
                            conn3.Close()
                        Else
                            cmd_inven.Dispose()
                        End If

                        conn.Close()
                    End If
                Loop

                rd3.Close()
                cmd3.Dispose()

                ' Columns 21 to 30 hold staff codes that are copied onto every installment row.
                ' They are refreshed only for rows that have item lines.
                spv = ListView1.Items(i).SubItems.Item(27).Text
                coordinatorcode = ListView1.Items(i).SubItems.Item(28).Text
                verifiercode = ListView1.Items(i).SubItems.Item(29).Text
                collectorcode = ListView1.Items(i).SubItems.Item(30).Text


                asmcode = ListView1.Items(i).SubItems.Item(21).Text
                tmcode = ListView1.Items(i).SubItems.Item(22).Text
                dbcode = ListView1.Items(i).SubItems.Item(23).Text
                twoinonecode = ListView1.Items(i).SubItems.Item(24).Text
                pdcode = ListView1.Items(i).SubItems.Item(25).Text
                canvascode = ListView1.Items(i).SubItems.Item(26).Text

                ' Installment rows are written only when the order had item lines.
                cetak_dp = True
            End If

            conn2.Close()
            id_customer = ListView1.Items(i).SubItems.Item(1).Text

            qerty = "insert into billing (nomor_sales_order,no_order,deliveryman_code,helper_code,warehouse_code,deli_date,due_date,truck_number,no_spb,no_ro,no_rpf,status_billing,note,invoice_number,dp_receipt,diskon,total,total_installment,customer_code,dp,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,'0','',@p11,@p12,@p13,@p14,@p15,@p16,@p17,@p18,@p19,@p20,@p21)"
            ' The argument list follows the placeholder order @p0 to @p21. Dots are stripped from
            ' columns 14 and 34, so text like 1.500.000 is stored as 1500000. cicilan goes in as
            ' total_installment.
            execute_parameterized(qerty, ListView1.Items.Item(i).SubItems.Item(ListView1.Columns.Count - 1).Text, ListView1.Items(i).Text, ListView1.Items(i).SubItems.Item(2).Text, ListView1.Items(i).SubItems.Item(3).Text, ListView1.Items(i).SubItems.Item(4).Text, toSQLDate(due_date1), toSQLDate(due_date2), ListView1.Items(i).SubItems.Item(5).Text, ListView1.Items(i).SubItems.Item(8).Text, ListView1.Items(i).SubItems.Item(9).Text, ListView1.Items(i).SubItems.Item(10).Text, ListView1.Items(i).SubItems.Item(11).Text, ListView1.Items(i).SubItems.Item(12).Text, ListView1.Items(i).SubItems.Item(13).Text, Replace(ListView1.Items(i).SubItems.Item(14).Text, ".", ""), cicilan, id_customer, Replace(ListView1.Items(i).SubItems.Item(34).Text, ".", ""), ListView1.Items(i).SubItems.Item(17).Text, ListView1.Items(i).SubItems.Item(18).Text, ListView1.Items(i).SubItems.Item(19).Text, ListView1.Items(i).SubItems.Item(20).Text)
            If cetak_dp = True Then

                Dim dp_totalan As Integer = sum_dp_total
                Dim tmp_dp As Integer = 0
                Dim due_date3 As Date = Date.Parse("9998-12-31")
                ' due_date2 now holds the date of each installment in turn, instead of the header
                ' value parsed from column 7.
                due_date2 = Date.Parse("9998-12-31")
                Dim tmp_due_date As Date

                ' Writes one billing_detail row for each installment from 1 to cicilan. Each row
                ' carries the same amount in debet and balance.
                For j As Integer = 1 To cicilan
                    tmp_dp = 0
                    ' The installment amount is the sum of every arr entry whose count is at least
                    ' j. Entries {"1|500000","3|300000"} give 800000 for j = 1 and 300000 for j =
                    ' 2 and 3.
                    For h As Integer = 0 To arr.Count - 1
                        ' Unfilled slots are Nothing, which VB treats as equal to "". The scan
                        ' therefore stops at the first unfilled slot.
                        If arr(h) <> "" Then
                            ' The string count is compared numerically with j through VB's
                            ' implicit conversion.
                            If Split(arr(h), "|")(0) >= j Then
                                tmp_dp = tmp_dp + (Val(Split(arr(h), "|")(1)))
                            End If
                        Else
                            Exit For
                        End If

                        Continue For
                    Next


                    If j = 1 Then
                        ' The first due date falls back in order through column 6, column 32,
                        ' column 31 and then the current time. Both "00/00/0000" and 9998-12-31
                        ' count as unset in columns 31 and 32.
                        If ListView1.Items(i).SubItems.Item(6).Text = "00/00/0000" Then
                            If ListView1.Items(i).SubItems.Item(32).Text = "00/00/0000" Or ListView1.Items(i).SubItems.Item(32).Text = "9998-12-31" Then
                                If ListView1.Items(i).SubItems.Item(31).Text = "00/00/0000" Or ListView1.Items(i).SubItems.Item(31).Text = "9998-12-31" Then
                                    due_date2 = Date.Parse(Date.Now)
                                Else
                                    due_date2 = Date.Parse(ListView1.Items(i).SubItems.Item(31).Text)
                                End If
                            Else
                                due_date2 = Date.Parse(ListView1.Items(i).SubItems.Item(32).Text)
                            End If

                        Else
                            due_date2 = Date.Parse(ListView1.Items(i).SubItems.Item(6).Text)
                        End If

                        qerty = "insert into billing_detail (nomor_sales_order,no_order,invoice_number,kuitansi_number,due_date,installment,debet,kredit,balance,pay,note,lhi_no,lhi_date,cetak_kwitansi,terbilang,installment_text,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,0,@p7,0,'','',@p8,'false',@p9,@p10,@p11,@p12,@p13,@p14,@p15,@p16,@p17,@p18,@p19,@p20,@p21)"
                        ' Only the first installment gets the number from column 12 as
                        ' kuitansi_number; later installments pass "". lhi_date receives the
                        ' 9998-12-31 text of due_date3.
                        execute_parameterized(qerty, ListView1.Items.Item(i).SubItems.Item(ListView1.Columns.Count - 1).Text, ListView1.Items(i).Text, ListView1.Items(i).SubItems.Item(11).Text, ListView1.Items(i).SubItems.Item(12).Text, toSQLDate(due_date2), j, tmp_dp, tmp_dp, CStr(due_date3), TerBilang1.Terbilang(CStr(tmp_dp)), TerBilang1.Terbilang(j), spv, coordinatorcode, verifiercode, collectorcode, asmcode, tmcode, dbcode, twoinonecode, pdcode, canvascode, id_customer)
                    ElseIf j = 2 Then
                        ' The second due date is column 7 when that is set. Otherwise it is the
                        ' base date from column 32 or 31 plus the term, or the current time plus
                        ' 30 days when neither base date is set.
                        If ListView1.Items(i).SubItems.Item(7).Text = "00/00/0000" Then
                            If ListView1.Items(i).SubItems.Item(32).Text = "00/00/0000" Or ListView1.Items(i).SubItems.Item(32).Text = "9998-12-31" Then
                                If ListView1.Items(i).SubItems.Item(31).Text = "00/00/0000" Or ListView1.Items(i).SubItems.Item(31).Text = "9998-12-31" Then
                                    tmp_due_date = Date.Parse(Date.Now)
                                    due_date2 = tmp_due_date.AddDays(30)
                                Else
                                    ' A term that is a multiple of 30 is added as whole months, so
                                    ' 60 days becomes AddMonths(2) and month ends follow the
                                    ' calendar. A term of 0 also passes this test and adds
                                    ' nothing.
                                    If sum_jatuhtempo Mod 30 = 0 Then
                                        tmp_due_date = Date.Parse(ListView1.Items(i).SubItems.Item(31).Text)
                                        due_date2 = tmp_due_date.AddMonths(sum_jatuhtempo / 30)
                                    Else
                                        tmp_due_date = Date.Parse(ListView1.Items(i).SubItems.Item(31).Text)
                                        due_date2 = tmp_due_date.AddDays(sum_jatuhtempo)
                                    End If
                                End If
                            Else
                                If sum_jatuhtempo Mod 30 = 0 Then
                                    tmp_due_date = Date.Parse(ListView1.Items(i).SubItems.Item(32).Text)
                                    due_date2 = tmp_due_date.AddMonths(sum_jatuhtempo / 30)
                                Else
                                    tmp_due_date = Date.Parse(ListView1.Items(i).SubItems.Item(32).Text)
                                    due_date2 = tmp_due_date.AddDays(sum_jatuhtempo)
                                End If
                            End If
                        Else

                            due_date2 = Date.Parse(ListView1.Items(i).SubItems.Item(7).Text)
                        End If

                        qerty = "insert into billing_detail (nomor_sales_order,no_order,invoice_number,kuitansi_number,due_date,installment,debet,kredit,balance,pay,note,lhi_no,lhi_date,cetak_kwitansi,terbilang,installment_text,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,0,@p7,0,'','',@p8,'false',@p9,@p10,@p11,@p12,@p13,@p14,@p15,@p16,@p17,@p18,@p19,@p20,@p21)"
                        ' Unlike the first installment, lhi_date here gets the text of the
                        ' installment's own due date.
                        execute_parameterized(qerty, ListView1.Items.Item(i).SubItems.Item(ListView1.Columns.Count - 1).Text, ListView1.Items(i).Text, ListView1.Items(i).SubItems.Item(11).Text, "", toSQLDate(due_date2), j, tmp_dp, tmp_dp, CStr(due_date2), TerBilang1.Terbilang(tmp_dp), TerBilang1.Terbilang(j), spv, coordinatorcode, verifiercode, collectorcode, asmcode, tmcode, dbcode, twoinonecode, pdcode, canvascode, id_customer)

                    Else
                        ' From the third installment on, the date steps by the term from a base.
                        ' When column 7 is set, it is the base and the step count is j - 2. For
                        ' column 32 or 31 the count is j - 1. From the current time, the months
                        ' case steps j - 1 times and the days case adds 30 plus the term times j -
                        ' 2.
                        If ListView1.Items(i).SubItems.Item(7).Text = "00/00/0000" Then
                            If ListView1.Items(i).SubItems.Item(32).Text = "00/00/0000" Or ListView1.Items(i).SubItems.Item(32).Text = "9998-12-31" Then
                                If ListView1.Items(i).SubItems.Item(31).Text = "00/00/0000" Or ListView1.Items(i).SubItems.Item(31).Text = "9998-12-31" Then
                                    tmp_due_date = Date.Parse(Date.Now)
                                    If sum_jatuhtempo Mod 30 = 0 Then
                                        due_date2 = tmp_due_date.AddMonths((sum_jatuhtempo / 30) * (j - 1))
                                    Else
                                        ' With a term of 14 days and no dates set, installment 3
                                        ' falls 30 + 14 = 44 days after now and installment 4
                                        ' falls 58 days after now.
                                        due_date2 = tmp_due_date.AddDays(30 + sum_jatuhtempo * (j - 2))
                                    End If
                                Else
                                    If sum_jatuhtempo Mod 30 = 0 Then
                                        tmp_due_date = Date.Parse(ListView1.Items(i).SubItems.Item(31).Text)
                                        due_date2 = tmp_due_date.AddMonths((sum_jatuhtempo / 30) * (j - 1))
                                    Else
                                        tmp_due_date = Date.Parse(ListView1.Items(i).SubItems.Item(31).Text)
                                        due_date2 = tmp_due_date.AddDays(sum_jatuhtempo * (j - 1))
                                    End If
                                End If
                            Else
                                If sum_jatuhtempo Mod 30 = 0 Then
                                    tmp_due_date = Date.Parse(ListView1.Items(i).SubItems.Item(32).Text)
                                    due_date2 = tmp_due_date.AddMonths((sum_jatuhtempo / 30) * (j - 1))
                                Else
                                    tmp_due_date = Date.Parse(ListView1.Items(i).SubItems.Item(32).Text)
                                    due_date2 = tmp_due_date.AddDays(sum_jatuhtempo * (j - 1))
                                End If
                            End If

                        Else
                            If sum_jatuhtempo Mod 30 = 0 Then
                                tmp_due_date = Date.Parse(ListView1.Items(i).SubItems.Item(7).Text)
                                due_date2 = tmp_due_date.AddMonths((sum_jatuhtempo / 30) * (j - 2))
                            Else
                                tmp_due_date = Date.Parse(ListView1.Items(i).SubItems.Item(7).Text)
                                due_date2 = tmp_due_date.AddDays(sum_jatuhtempo * (j - 2))
                            End If
                        End If

                        qerty = "insert into billing_detail (nomor_sales_order,no_order,invoice_number,kuitansi_number,due_date,installment,debet,kredit,balance,pay,note,lhi_no,lhi_date,cetak_kwitansi,terbilang,installment_text,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,0,@p7,0,'','',@p8,'false',@p9,@p10,@p11,@p12,@p13,@p14,@p15,@p16,@p17,@p18,@p19,@p20,@p21)"
                        execute_parameterized(qerty, ListView1.Items.Item(i).SubItems.Item(ListView1.Columns.Count - 1).Text, ListView1.Items(i).Text, ListView1.Items(i).SubItems.Item(11).Text, "", toSQLDate(due_date2), j, tmp_dp, tmp_dp, CStr(due_date2), TerBilang1.Terbilang(tmp_dp), TerBilang1.Terbilang(j), spv, coordinatorcode, verifiercode, collectorcode, asmcode, tmcode, dbcode, twoinonecode, pdcode, canvascode, id_customer)
                    End If
                    Continue For
                Next

            End If
        Next i
        ' One log entry lists the first-column text of every row posted in this run.
        logging("approve yes for data process billing posting [" & temp_text & "]")
        refreshall()
        ' The wait screen closes only after refreshall has reloaded the list.
        loading.CloseWaitScreen()
        loading = Nothing
    End Sub
End Class
