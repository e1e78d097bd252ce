' Posts each checked row of ListView1 as a billing. For each one it flags the matching billing_pra
' row and books the sold item quantities out of inventory_product, expanding product sets into
' their parts. It then inserts one billing row and, when the order has sales items, one
' billing_detail row per installment. Sales item totals are split into a one-time part and an
' installment part; both get the row's discount, and the installment part is divided evenly over
' the installment count from the joined term row. Three connections are used because a MySQL
' connection serves only one open data reader at a time: conn2 holds the item reader, conn runs
' the stock updates and the product set reader, and conn3 runs the per-part updates. Each
' parameterised write goes through execute_parameterized, which binds its arguments to @p0, @p1
' and onward by position.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Partial Public Class process_billing_pra_posting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing happens unless the list has items and at least one is checked. The totals,
    ''' installment count, interval and printed flag are reset at the top of each checked row. No
    ''' transaction wraps the writes, so an exception part way through leaves the earlier rows
    ''' already written and the wait screen still showing.
    ''' </summary>
    Private Sub yes1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yes1.Click
        Dim command, command1, command2 As String
        Dim printed As Boolean
        ' The amount variables are Integers, so each assignment from a Double expression is
        ' rounded to a whole number. The SQL strings below therefore splice them in as plain
        ' digits.
        Dim itemListView, total_post, total_psr, total_akhir_formatted, cicilan, addDays, totalcount As Integer
        Dim discount As Double
        Dim spvcode, coordinatorcode, verifcode, colcode, asmcode, tmcode, dbcode, twoinonecode, pdcode, canvascode As String
        Dim temp_text As String
        Dim id_customer As String
        Dim tgl_nota As Date
        Dim tgl As Date
        Dim due_date As Date
        Dim addDues As Date
        Dim cmd As MySqlCommand
        Dim myReader As MySqlDataReader
        Dim cmd1 As MySqlCommand
        Dim myReader1 As MySqlDataReader
        Dim cmd2 As MySqlCommand
        Dim myReader2 As MySqlDataReader
        Dim k As Integer
        Dim loading As Class_splash
        If ListView1.Items.Count = 0 Then Exit Sub
        total_post = 0
        total_psr = 0
        total_akhir_formatted = 0
        cicilan = 1
        addDays = 0
        printed = False
        discount = 0
        spvcode = ""
        coordinatorcode = ""
        verifcode = ""
        colcode = ""
        asmcode = ""
        tmcode = ""
        dbcode = ""
        twoinonecode = ""
        pdcode = ""
        canvascode = ""
        id_customer = ""
        temp_text = ""

        ' The wait screen only appears when at least one row is checked.
        If ListView1.CheckedItems.Count = 0 Then Exit Sub
        loading = New Class_splash
        loading.ShowWaitScreen("Please Wait ")
        ' Rows are read by index, and only the checked ones are posted. The list is not modified
        ' inside this loop.
        For itemListView = 0 To ListView1.Items.Count - 1
            If ListView1.Items(itemListView).Checked = True Then
                total_post = 0
                total_psr = 0
                total_akhir_formatted = 0
                cicilan = 1
                addDays = 0
                printed = False
                discount = 0

                ' The last list column holds the sales order number, which keys every query and
                ' insert for this row. The flag is set before any items are read.
                command = "update billing_pra set status_billing = '1' where nomor_sales_order = @p0"
                Call execute_parameterized(command, ListView1.Items(itemListView).SubItems(ListView1.Columns.Count - 1).Text)
                temp_text = temp_text & " " & ListView1.Items(itemListView).Text

                ' A column showing 00/00/0000 is stored as 9998-12-31. Through the billing insert
                ' below, column 6 ends up in deli_date and column 7 in due_date.
                If ListView1.Items(itemListView).SubItems(6).Text = "00/00/0000" Then
                    due_date = Date.Parse("9998-12-31")
                Else
                    due_date = Date.Parse(ListView1.Items(itemListView).SubItems(6).Text)
                End If

                If ListView1.Items(itemListView).SubItems(7).Text = "00/00/0000" Then
                    addDues = Date.Parse("9998-12-31")
                Else
                    addDues = Date.Parse(ListView1.Items(itemListView).SubItems(7).Text)
                End If

                ' conn2 is opened on demand and carries only the item reader, which stays open
                ' while the stock updates run on conn and conn3.
                command1 = "select count(*) from entry_actual_of_sales_item where nomor = @nomor"
                If conn2.State = ConnectionState.Open Then
                Else
                    conn2.Open()
                End If
                cmd = New MySqlCommand(command1, conn2)
                cmd.Parameters.AddWithValue("@nomor", ListView1.Items(itemListView).SubItems(ListView1.Columns.Count - 1).Text)
                ' An order with no sales items still gets its billing row. However, printed stays
                ' False, so no billing_detail rows are written and cicilan stays 1.
                If cmd.ExecuteScalar <> 0 Then
                    command = "select *from entry_actual_of_sales_item a, term b where a.nomor = @nomor and a.code_term = b.term_code"
                    cmd = New MySqlCommand(command, conn2)
                    cmd.Parameters.AddWithValue("@nomor", ListView1.Items(itemListView).SubItems(ListView1.Columns.Count - 1).Text)
                    myReader = cmd.ExecuteReader
                    Do While myReader.Read
                        ' A term with one installment and an interval of 0 or 1 is treated as a
                        ' single payment and counts toward total_post. Any other term counts
                        ' toward total_psr.
                        If myReader.GetString("installment") = "1" And (myReader.GetString("install_interval") = "1" Or myReader.GetString("install_interval") = "0") Then
                            total_post = total_post + CDbl(myReader.GetString("total"))
                        Else
                            ' Since cicilan starts at 1 for each order, the first instalment row
                            ' fixes the instalment count and interval. Later rows only add to
                            ' total_psr.
                            If cicilan = 1 Then
                                cicilan = Int(myReader.GetString("installment"))
                                ' addDays turns the interval into days, so a term of 2 Months
                                ' gives 60. Any other unit leaves addDays at 0.
                                If myReader.GetString("interval_unit") = "Days" Then
                                    addDays = myReader.GetString("install_interval")
                                ElseIf myReader.GetString("interval_unit") = "Weeks" Then
                                    addDays = myReader.GetString("install_interval") * 7
                                ElseIf myReader.GetString("interval_unit") = "Months" Then
                                    addDays = myReader.GetString("install_interval") * 30
                                End If
                                total_psr = total_psr + CDbl(myReader.GetString("total"))
                            Else
                                total_psr = total_psr + CDbl(myReader.GetString("total"))
                            End If
                        End If
                        ' Items with zero quantity leave stock untouched.
                        If CDbl(myReader.GetString("quantity")) <> 0 Then
                            If conn.State = ConnectionState.Open Then
                            Else
                                conn.Open()
                            End If
                            ' Moves the sold quantity from qty_total into qty_penjualan for the
                            ' row's warehouse, taken from column 4. This runs on conn because
                            ' conn2 is busy with myReader.
                            command1 = "update inventory_product set qty_penjualan = qty_penjualan + @qty,qty_total = qty_total - @qty where warehouse_code = @warehouse and product_code = @product "
                            cmd1 = New MySqlCommand(command1, conn)
                            cmd1.Parameters.AddWithValue("@qty", myReader.GetString("quantity"))
                            cmd1.Parameters.AddWithValue("@warehouse", ListView1.Items(itemListView).SubItems(4).Text)
                            cmd1.Parameters.AddWithValue("@product", myReader.GetString("product_code"))
                            myReader1 = cmd1.ExecuteReader
                            myReader1.Close()
                            cmd1.Dispose()
                            command1 = "select count(*) from product_set where product_set_code = @product "
                            cmd1 = New MySqlCommand(command1, conn)
                            cmd1.Parameters.AddWithValue("@product", myReader.GetString("product_code"))
                            ' A product code that is also a product_set code has its component
                            ' rows booked out as well, on top of the set's own stock row.
                            If cmd1.ExecuteScalar <> 0 Then
                                cmd1.Dispose()
                                If conn3.State = ConnectionState.Open Then
                                Else
                                    conn3.Open()
                                End If
                                command1 = "select * from product_set where product_set_code = @product "
                                ' The set reader occupies conn, which is why the per-component
                                ' updates inside the loop go through conn3.
                                cmd1 = New MySqlCommand(command1, conn)
                                cmd1.Parameters.AddWithValue("@product", myReader.GetString("product_code"))
                                myReader1 = cmd1.ExecuteReader
                                Do While myReader1.Read
                                    command2 = "update inventory_product set qty_penjualan = qty_penjualan + @qty,qty_total = qty_total - @qty where warehouse_code = @warehouse and product_code = @product "
                                    cmd2 = New MySqlCommand(command2, conn3)
                                    ' Each component moves the item quantity times the set's
                                    ' quantity for that component. For example, 2 sets of a set
                                    ' that lists 3 of a part move 6 of that part.
                                    cmd2.Parameters.AddWithValue("@qty", CDbl(myReader.GetString("quantity")) * CDbl(myReader1.GetString("quantity")))
                                    cmd2.Parameters.AddWithValue("@warehouse", ListView1.Items(itemListView).SubItems(4).Text)
                                    cmd2.Parameters.AddWithValue("@product", myReader1.GetString("product_code"))
                                    myReader2 = cmd2.ExecuteReader
                                    myReader2.Close()
                                    cmd2.Dispose()
                                Loop
                                myReader1.Close()
                                cmd1.Dispose()
                                conn3.Close()
                            Else
                                cmd1.Dispose()
                            End If
                            ' conn is closed after each item's stock work and reopened for the
                            ' next item. execute_parameterized opens and closes it by itself
                            ' later.
                            conn.Close()
                        End If
                    Loop
                    myReader.Close()
                    cmd.Dispose()
                    ' Column 13 is a percentage taken as a Double. With a value of 10, a
                    ' total_post of 100000 becomes 90000.
                    discount = ListView1.Items(itemListView).SubItems(13).Text
                    total_post = total_post - ((discount / 100) * total_post)
                    total_akhir_formatted = total_post
                    ' The installment part gets the same discount and is added into
                    ' total_akhir_formatted. It is then divided so that total_psr holds the amount
                    ' per installment. For example, 300000 at 10% over 3 installments gives
                    ' 270000, then 90000 each.
                    If total_psr <> 0 Then
                        total_psr = total_psr - ((discount / 100) * total_psr)
                        total_akhir_formatted = total_post + total_psr
                        ' The Integer assignment rounds the share. For example, 100000 over 3
                        ' installments gives a share of 33333.
                        total_psr = total_psr / cicilan
                    End If
                    ' Staff codes from columns 21 to 30 are copied onto every billing_detail row
                    ' of this order.
                    spvcode = ListView1.Items(itemListView).SubItems(27).Text
                    coordinatorcode = ListView1.Items(itemListView).SubItems(28).Text
                    verifcode = ListView1.Items(itemListView).SubItems(29).Text
                    colcode = ListView1.Items(itemListView).SubItems(30).Text
                    asmcode = ListView1.Items(itemListView).SubItems(21).Text
                    tmcode = ListView1.Items(itemListView).SubItems(22).Text
                    dbcode = ListView1.Items(itemListView).SubItems(23).Text
                    twoinonecode = ListView1.Items(itemListView).SubItems(24).Text
                    pdcode = ListView1.Items(itemListView).SubItems(25).Text
                    canvascode = ListView1.Items(itemListView).SubItems(26).Text
                    printed = True
                End If
                ' conn2 is closed whether or not items were found, and it is reopened at the next
                ' checked row.
                conn2.Close()
                id_customer = ListView1.Items(itemListView).SubItems(1).Text
                ' cicilan goes into total_installment by concatenation rather than binding. Its
                ' value came from the term row through Int, or stayed at 1.
                command = "insert into billing (nomor_sales_order,no_order,deliveryman_code,helper_code,warehouse_code,deli_date,due_date,truck_number,no_spb,no_ro,no_rpf,status_billing,note,invoice_number,dp_receipt,diskon,total,total_installment,customer_code,dp,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,'0','',@p11,@p12,@p13,@p14," & cicilan & ",@p15,@p16,@p17,@p18,@p19,@p20)"
                ' Arguments map to @p0..@p20 in order, and @p15 (customer_code) gets id_customer.
                ' Dots are removed from columns 14 and 34 before storing.
                Call execute_parameterized(command, ListView1.Items(itemListView).SubItems(ListView1.Columns.Count - 1).Text, ListView1.Items(itemListView).Text, ListView1.Items(itemListView).SubItems(2).Text, ListView1.Items(itemListView).SubItems(3).Text, ListView1.Items(itemListView).SubItems(4).Text, toSQLDate(due_date), toSQLDate(addDues), ListView1.Items(itemListView).SubItems(5).Text, ListView1.Items(itemListView).SubItems(8).Text, ListView1.Items(itemListView).SubItems(9).Text, ListView1.Items(itemListView).SubItems(10).Text, ListView1.Items(itemListView).SubItems(11).Text, ListView1.Items(itemListView).SubItems(12).Text, ListView1.Items(itemListView).SubItems(13).Text, Replace(ListView1.Items(itemListView).SubItems(14).Text, ".", ""), id_customer, Replace(ListView1.Items(itemListView).SubItems(34).Text, ".", ""), ListView1.Items(itemListView).SubItems(17).Text, ListView1.Items(itemListView).SubItems(18).Text, ListView1.Items(itemListView).SubItems(19).Text, ListView1.Items(itemListView).SubItems(20).Text)
                ' Writes one billing_detail row per installment, with k running from 1 to cicilan.
                ' Row 1 carries total_post plus one share, and every later row carries the share
                ' alone. With total_post 90000 and a share of 90000 over 3 installments, the
                ' debets are 180000, 90000 and 90000, which add up to the discounted total.
                If printed = True Then
                    totalcount = total_psr
                    tgl_nota = Date.Parse("9998-12-31")
                    addDues = Date.Parse("9998-12-31")
                    For k = 1 To CInt(cicilan)
                        If k = 1 Then
                            ' Row 1's due date is column 6 if set, otherwise column 32, then
                            ' column 31, and finally today. For columns 32 and 31, the value
                            ' 9998-12-31 also counts as unset.
                            If ListView1.Items(itemListView).SubItems(6).Text = "00/00/0000" Then
                                If ListView1.Items(itemListView).SubItems(32).Text = "00/00/0000" Or ListView1.Items(itemListView).SubItems(32).Text = "9998-12-31" Then
                                    If ListView1.Items(itemListView).SubItems(31).Text = "00/00/0000" Or ListView1.Items(itemListView).SubItems(31).Text = "9998-12-31" Then
                                        addDues = Date.Parse(Date.Now)
                                    Else
                                        addDues = Date.Parse(ListView1.Items(itemListView).SubItems(31).Text)
                                    End If
                                Else
                                    addDues = Date.Parse(ListView1.Items(itemListView).SubItems(32).Text)
                                End If
                            Else
                                addDues = Date.Parse(ListView1.Items(itemListView).SubItems(6).Text)
                            End If
                            ' Debet and balance both receive the amount, while kredit and pay are
                            ' 0. Only row 1 gets a kuitansi_number, taken from column 12.
                            command = "insert into billing_detail (nomor_sales_order,no_order,invoice_number,kuitansi_number,due_date,installment,debet,kredit,balance,pay,note,lhi_no,lhi_date,cetak_kwitansi,terbilang,installment_text,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code) values (@p0,@p1,@p2,@p3,@p4," & k & "," & total_psr + total_post & ",0," & total_psr + total_post & "," & 0 & ",'','',@p5,'false',@p6,@p7,@p8,@p9,@p10,@p11,@p12,@p13,@p14,@p15,@p16,@p17,@p18)"
                            ' The @p values bind by position. lhi_date gets tgl_nota as text,
                            ' which is 9998-12-31 for row 1, while later rows get their own due
                            ' date.
                            Call execute_parameterized(command, ListView1.Items(itemListView).SubItems(ListView1.Columns.Count - 1).Text, ListView1.Items(itemListView).Text, ListView1.Items(itemListView).SubItems(11).Text, ListView1.Items(itemListView).SubItems(12).Text, toSQLDate(addDues), CStr(tgl_nota), TerBilang1.Terbilang(total_psr + total_post), TerBilang1.Terbilang(k), spvcode, coordinatorcode, verifcode, colcode, asmcode, tmcode, dbcode, twoinonecode, pdcode, canvascode, id_customer)
                        ElseIf k = 2 Then
                            ' Row 2 takes column 7 directly when it is set. Otherwise it falls one
                            ' interval after column 32 or column 31, or 30 days after today when
                            ' neither is set.
                            If ListView1.Items(itemListView).SubItems(7).Text = "00/00/0000" Then
                                If ListView1.Items(itemListView).SubItems(32).Text = "00/00/0000" Or ListView1.Items(itemListView).SubItems(32).Text = "9998-12-31" Then
                                    If ListView1.Items(itemListView).SubItems(31).Text = "00/00/0000" Or ListView1.Items(itemListView).SubItems(31).Text = "9998-12-31" Then
                                        tgl = Date.Parse(Date.Now)
                                        addDues = tgl.AddDays(30)
                                    Else
                                        ' When addDays is a multiple of 30, whole months are
                                        ' added, so 60 days becomes 2 months. An addDays of 0 also
                                        ' passes this test, and AddMonths(0) returns the base date
                                        ' itself.
                                        If addDays Mod 30 = 0 Then
                                            tgl = Date.Parse(ListView1.Items(itemListView).SubItems(31).Text)
                                            addDues = tgl.AddMonths(addDays / 30)
                                        Else
                                            tgl = Date.Parse(ListView1.Items(itemListView).SubItems(31).Text)
                                            addDues = tgl.AddDays(addDays)
                                        End If
                                    End If
                                Else
                                    If addDays Mod 30 = 0 Then
                                        tgl = Date.Parse(ListView1.Items(itemListView).SubItems(32).Text)
                                        addDues = tgl.AddMonths(addDays / 30)
                                    Else
                                        tgl = Date.Parse(ListView1.Items(itemListView).SubItems(32).Text)
                                        addDues = tgl.AddDays(addDays)
                                    End If
                                End If
                            Else
                                addDues = Date.Parse(ListView1.Items(itemListView).SubItems(7).Text)
                            End If
                            ' Rows after the first leave kuitansi_number empty. They bind their
                            ' due date twice: as due_date, and as text for lhi_date.
                            command = "insert into billing_detail (nomor_sales_order,no_order,invoice_number,kuitansi_number,due_date,installment,debet,kredit,balance,pay,note,lhi_no,lhi_date,cetak_kwitansi,terbilang,installment_text,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code) values (@p0,@p1,@p2,'',@p3," & k & "," & total_psr & ",0," & total_psr & "," & 0 & ",'','',@p4,'false',@p5,@p6,@p7,@p8,@p9,@p10,@p11,@p12,@p13,@p14,@p15,@p16,@p17)"
                            Call execute_parameterized(command, ListView1.Items(itemListView).SubItems(ListView1.Columns.Count - 1).Text, ListView1.Items(itemListView).Text, ListView1.Items(itemListView).SubItems(11).Text, toSQLDate(addDues), CStr(addDues), TerBilang1.Terbilang(total_psr), TerBilang1.Terbilang(k), spvcode, coordinatorcode, verifcode, colcode, asmcode, tmcode, dbcode, twoinonecode, pdcode, canvascode, id_customer)
                        Else
                            ' Worked case for the today branch with a 14-day interval: row 2 is
                            ' today plus 30 days, row 3 is today plus 44 and row 4 is today plus
                            ' 58. With a 30-day interval, row 3 falls two months after today.
                            If ListView1.Items(itemListView).SubItems(7).Text = "00/00/0000" Then
                                If ListView1.Items(itemListView).SubItems(32).Text = "00/00/0000" Or ListView1.Items(itemListView).SubItems(32).Text = "9998-12-31" Then
                                    If ListView1.Items(itemListView).SubItems(31).Text = "00/00/0000" Or ListView1.Items(itemListView).SubItems(31).Text = "9998-12-31" Then
                                        tgl = Date.Parse(Date.Now)
                                        ' Later rows are offset by (k - 1) intervals from the
                                        ' base, so row 3 sits one interval after row 2. When column 7
                                        ' is set, row 2 is column 7 itself and row 3 is one
                                        ' interval later.
                                        If addDays Mod 30 = 0 Then
                                            addDues = tgl.AddMonths(addDays / 30 * (k - 1))
                                        Else
                                            addDues = tgl.AddDays(30 + addDays * (k - 2))
                                        End If
                                    Else
                                        If addDays Mod 30 = 0 Then
                                            tgl = Date.Parse(ListView1.Items(itemListView).SubItems(31).Text)
                                            addDues = tgl.AddMonths(addDays / 30 * (k - 1))
                                        Else
                                            tgl = Date.Parse(ListView1.Items(itemListView).SubItems(31).Text)
                                            addDues = tgl.AddDays(addDays * (k - 1))
                                        End If
                                    End If
                                Else
                                    If addDays Mod 30 = 0 Then
                                        tgl = Date.Parse(ListView1.Items(itemListView).SubItems(32).Text)
                                        addDues = tgl.AddMonths(addDays / 30 * (k - 1))
                                    Else
                                        tgl = Date.Parse(ListView1.Items(itemListView).SubItems(32).Text)
                                        addDues = tgl.AddDays(addDays * (k - 1))
                                    End If
                                End If
                            Else
                                ' With column 7 set, k - 2 intervals are added to it. For a 30-day
                                ' interval, row 3 is one month after column 7 and row 4 is two
                                ' months after.
                                If addDays Mod 30 = 0 Then
                                    tgl = Date.Parse(ListView1.Items(itemListView).SubItems(7).Text)
                                    addDues = tgl.AddMonths(addDays / 30 * (k - 2))
                                Else
                                    tgl = Date.Parse(ListView1.Items(itemListView).SubItems(7).Text)
                                    addDues = tgl.AddDays(addDays * (k - 2))
                                End If
                            End If
                            command = "insert into billing_detail (nomor_sales_order,no_order,invoice_number,kuitansi_number,due_date,installment,debet,kredit,balance,pay,note,lhi_no,lhi_date,cetak_kwitansi,terbilang,installment_text,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code) values (@p0,@p1,@p2,'',@p3," & k & "," & total_psr & ",0," & total_psr & "," & 0 & ",'','',@p4,'false',@p5,@p6,@p7,@p8,@p9,@p10,@p11,@p12,@p13,@p14,@p15,@p16,@p17)"
                            Call execute_parameterized(command, ListView1.Items(itemListView).SubItems(ListView1.Columns.Count - 1).Text, ListView1.Items(itemListView).Text, ListView1.Items(itemListView).SubItems(11).Text, toSQLDate(addDues), CStr(addDues), TerBilang1.Terbilang(total_psr), TerBilang1.Terbilang(k), spvcode, coordinatorcode, verifcode, colcode, asmcode, tmcode, dbcode, twoinonecode, pdcode, canvascode, id_customer)
                        End If
                    Next
                End If
            End If
        Next
        ' temp_text lists the first column of each posted row, separated by spaces.
        Call logging("approve yes for data process billing posting [" & temp_text & "]")
        ' Reloads the form only after every checked row has been written, and before the wait
        ' screen closes.
        refreshall()
        loading.CloseWaitScreen()
        loading = Nothing
    End Sub

    Private Sub execute_parameterized(ByVal sql As String, ByVal ParamArray values() As Object)
        Dim wasOpen As Boolean = (conn.State = ConnectionState.Open)
        If Not wasOpen Then conn.Open()
        Using cmdp As New MySqlCommand(sql, conn)
            For i As Integer = 0 To values.Length - 1
                cmdp.Parameters.AddWithValue("@p" & i, values(i))
            Next
            cmdp.ExecuteNonQuery()
        End Using
        If Not wasOpen Then conn.Close()
    End Sub
End Class
