' Billing, kwitansi (receipts), credit notes and statements. Sales of branch JKT, numbered JKT-T13-*.
Public Class BillingTests

    ' A delivered sale as process_actual_of_sales_posting (its yes1_Click) leaves it for billing: the sales order,
    ' its items with their term in category ("category|installment|interval|unit"), the stock of the
    ' warehouse, and the billing_pra row of status 0 with its invoice and DP receipt numbers.
    ' Items: T13-P1 x1 for 1.200.000 on the term given, T13-SET (a set of 3 x T13-P3) x2 for 300.000 cash.
    Friend Shared Function Penjualan(n As String, Optional term As String = "1|4|1|Months", Optional diskon As Double = 0) As String
        Dim nomor = "JKT-T13-" & n
        Dim invoice = "JKT3171" & Format(Today, "MMyy") & "0" & n
        Exec("delete from entry_credit_notes_item where nomor in (select nomor from entry_credit_notes where nomor_sales_order = @p0)", nomor)
        Exec("delete from entry_credit_notes_detail where invoice_number = @p0", invoice)
        For Each t In {"billing_pra", "billing", "billing_detail", "entry_credit_notes"}
            Exec("delete from " & t & " where nomor_sales_order = @p0", nomor)
        Next
        Exec("delete from entry_sales_order where nomor = @p0", nomor)
        Exec("delete from entry_actual_of_sales_item where nomor = @p0", nomor)
        Exec("delete from customer where customer_code = 'T13-C1'")
        Exec("insert into customer (customer_code, customer_name_mr, customer_name_mrs, address1, cabang) values ('T13-C1', 'Budi', 'Ani', 'Jl. Melati 1', 'JKT')")
        Exec("delete from product_set where product_set_code = 'T13-SET'")
        Exec("insert into product_set (product_code, product_set_code, quantity) values ('T13-P3', 'T13-SET', 3)")
        Exec("delete from inventory_product where warehouse_code = 'T13-WH'")
        Exec("insert into inventory_product (warehouse_code, product_code, qty_total) values ('T13-WH', 'T13-P1', 10), ('T13-WH', 'T13-SET', 10), ('T13-WH', 'T13-P3', 30)")
        Exec("insert into entry_sales_order (nomor, no_order, customer_code, status_sales_order) values (@p0, @p1, 'T13-C1', '1')", nomor, "T13-" & n)
        Exec("insert into entry_actual_of_sales_item (nomor, no_urut, product_code, product_name, quantity, unit, code_term, unit_price, total, category) values " &
             "(@p0, 1, 'T13-P1', 'Kompor', 1, 'Pcs', 'T13-K', 1200000, 1200000, @p1), (@p0, 2, 'T13-SET', 'Paket Panci', 2, 'Set', 'T13-C', 150000, 300000, '1|1|1|Months')", nomor, term)
        Exec("insert into billing_pra (nomor_sales_order, no_order, deliveryman_code, warehouse_code, deli_date, due_date, status_billing, invoice_number, dp_receipt, diskon, total, total_installment, customer_code, veri_date, sp_date, kode_provinsi, kode_kabupaten, spv_code, collector_code) values " &
             "(@p0, @p1, 'T13-D', 'T13-WH', @p2, @p3, '0', @p4, @p5, @p6, 1500000, @p7, 'T13-C1', @p2, @p2, '31', '71', 'T13-SPV', 'T13-COL')",
             nomor, "T13-" & n, Today, Today.AddMonths(1), invoice, "DP3171" & Format(Today, "MMyy") & "/01/0" & n, diskon, Split(term, "|")(1))
        Return nomor
    End Function

    ' The Billing Posting screen from the menu with the given orders checked.
    Friend Shared Function LayarPosting(ParamArray nomor() As String) As process_billing_pra_posting
        Dim f = OpenFromMenu(Of process_billing_pra_posting)(AdminMenu().ButtonItem51)
        For Each it As ListViewItem In f.ListView1.Items
            it.Checked = nomor.Contains(it.SubItems(f.ListView1.Columns.Count - 1).Text)
        Next
        Return f
    End Function

    ' Posts the orders as the user does: checked on Billing Posting, then Yes.
    Friend Shared Sub Posting(ParamArray nomor() As String)
        Using mb As New MsgBoxCatcher()
            LayarPosting(nomor).ButtonX1.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub BillingPosting_Yes_MakesTheBillingItsInstalmentsAndMovesTheStock()
        Dim nomor = Penjualan("101")
        Dim f = LayarPosting(nomor)
        Assert.Equal(1, f.ListView1.CheckedItems.Count)
        f.ButtonX1.PerformClick()

        Assert.Equal("1", Scalar("select status_billing from billing_pra where nomor_sales_order = @p0", nomor))
        Assert.DoesNotContain(nomor, f.ListView1.Items.Cast(Of ListViewItem).Select(Function(x) x.SubItems(f.ListView1.Columns.Count - 1).Text))
        Assert.Equal("0|4|1500000|T13-C1", Scalar("select concat(status_billing, '|', total_installment, '|', total, '|', customer_code) from billing where nomor_sales_order = @p0", nomor))
        ' the cash item falls in the first instalment, the credit item is spread over the four of its term
        Dim rows = Scalar("select group_concat(concat(installment, '|', date_format(due_date, '%Y-%m-%d'), '|', debet, '|', balance, '|', kuitansi_number <> '', '|', terbilang, '|', installment_text) order by installment separator ';') from billing_detail where nomor_sales_order = @p0", nomor)
        ' the first on the delivery date, the second on the due date, the later ones a month apart from it
        Dim d = Function(m As Integer) Format(If(m = 0, Today, Today.AddMonths(1).AddMonths(m - 1)), "yyyy-MM-dd")
        Assert.Equal("1|" & d(0) & "|600000|600000|1|Enam Ratus Ribu|Satu;" &
                     "2|" & d(1) & "|300000|300000|0|Tiga Ratus Ribu|Dua;" &
                     "3|" & d(2) & "|300000|300000|0|Tiga Ratus Ribu|Tiga;" &
                     "4|" & d(3) & "|300000|300000|0|Tiga Ratus Ribu|Empat", rows)
        ' stock: the product, the set and the set's parts (2 sets x 3)
        Assert.Equal("T13-P1 9 1,T13-P3 24 6,T13-SET 8 2", Scalar("select group_concat(concat(product_code, ' ', qty_total, ' ', qty_penjualan) order by product_code) from inventory_product where warehouse_code = 'T13-WH'"))
        ' without a due date the instalments after the first fall a month apart from the verification date
        nomor = Penjualan("102")
        Exec("update billing_pra set due_date = '9998-12-31' where nomor_sales_order = @p0", nomor)
        Posting(nomor)
        Assert.Equal(String.Join(",", Enumerable.Range(0, 4).Select(Function(m) Format(Today.AddMonths(m), "yyyy-MM-dd"))), Scalar("select group_concat(date_format(due_date, '%Y-%m-%d') order by installment) from billing_detail where nomor_sales_order = @p0", nomor))
    End Sub

    ' the Approve Kwitansi screen's Yes for branch JKT over the due dates from today to three months on,
    ' printing in format 1; gives what the print viewer showed
    Friend Shared Function Approve() As String
        Dim cetak As String = ""
        Dim f = OpenFromMenu(Of process_approve_kwitansi)(AdminMenu().ButtonItem254)
        Using mb As New MsgBoxCatcher(), d As New DialogAnswerer()
            d.Add("pilihan_cabang", AddressOf CabangJakarta)
            d.Add("interval_kwitansi", Sub(x)
                                           Dim i = DirectCast(x, interval_kwitansi)
                                           i.DateTimePicker1.Value = Today
                                           i.DateTimePicker2.Value = Today.AddMonths(3)
                                           i.RadioButton1.Checked = True
                                           i.ok.PerformClick()
                                       End Sub)
            d.Add("form_cetak", Sub(x)
                                    cetak = DirectCast(x, form_cetak).CrystalReportViewer2.SummaryText
                                    x.Close()
                                End Sub)
            f.yes1.PerformClick()
            Assert.Equal({"Done !", "Done !"}, mb.Seen)
        End Using
        Return cetak
    End Function

    <Fact>
    Public Sub ApproveKwitansi_NumbersTheDueInstalmentsAndPrintsThem()
        Dim nomor = Penjualan("201")
        Posting(nomor)
        Dim cetak = Approve()

        Dim rows = Scalar("select group_concat(concat(installment, '|', kuitansi_number, '|', no_urut_kwitansi, '|', terbilang, '|', cetak_kwitansi) order by installment separator ';') from billing_detail where nomor_sales_order = @p0", nomor)
        ' instalments 2 to 4 numbered in due-date order from the branch counter: the invoice without its first
        ' 2 and last 12 characters, the month and year, the instalment, the counter
        Dim n = Split(Scalar("select group_concat(no_urut_kwitansi order by installment) from billing_detail where nomor_sales_order = @p0", nomor), ",")
        Dim k = Function(i As Integer) i & "|T31" & Format(Today, "MMyy") & "/0" & i & "/" & Format(CInt(n(i - 1)), "000000") & "|" & n(i - 1) & "|Tiga Ratus Ribu Rupiah|true"
        Assert.Equal("1|DP3171" & Format(Today, "MMyy") & "/01/0201|0|Enam Ratus Ribu|false;" & k(2) & ";" & k(3) & ";" & k(4), rows)
        Assert.True(0 < CInt(n(1)) AndAlso CInt(n(1)) < CInt(n(2)) AndAlso CInt(n(2)) < CInt(n(3)))
        Assert.Equal(Scalar("select max(no_urut_kwitansi) from billing_detail where nomor_sales_order like 'JKT-%'"), Scalar("select kuitansi from master_cabang where kode_cabang = 'JKT'"))
        ' the viewer got the receipt report of format 1 for the instalments just numbered
        Assert.Contains("kwitansi_cetak1.rpt", cetak)
        Assert.Contains("{billing_detail.cetak_kwitansi} = 'false' and {billing_detail.kuitansi_number} <> '' and {billing_detail.nomor_sales_order} like 'JKT-*' and {billing_detail.installment} <> 1", cetak)
    End Sub

    ' the head office approves the kwitansi of branch JKT, then Refresh: the list still counts the billings of every branch
    <Fact>
    Public Sub ApproveKwitansi_ForOneBranch_KeepsTheAllBranchList()
        Try
            Posting(Penjualan("202"))
            Exec("insert into billing (nomor_sales_order, no_order, status_billing) values ('PST-T13-ALL', 'T13-ALL', '0')")
            Exec("insert into entry_sales_order (nomor, no_order, customer_code) values ('PST-T13-ALL', 'T13-ALL', 'T13-C1')")
            Approve()
            Dim f = AdminMenu().Panel1.Controls.OfType(Of process_approve_kwitansi)().First()
            f.refresh1.PerformClick()
            Assert.EndsWith(" dari " & CStr(Scalar("select count(*) from billing a, entry_sales_order b where a.nomor_sales_order = b.nomor and a.status_billing = '0'")), f.ToolStripLabel4.Text)
        Finally
            Exec("delete from billing where nomor_sales_order = 'PST-T13-ALL'")
            Exec("delete from entry_sales_order where nomor = 'PST-T13-ALL'")
        End Try
    End Sub

    ' Approve Kwitansi with its orders in Process made a whole number of pages (at least two): Last shows the
    ' last full page, not an empty one past the end
    <Fact>
    Public Sub ApproveKwitansi_LastOfWholePages_ShowsTheLastPage()
        Try
            Dim n = 200 - CInt(Scalar("select count(*) from billing where status_billing = '0'")) Mod 100
            Exec("insert into billing (nomor_sales_order, no_order, status_billing) select concat('JKT-T33PG-', seq), concat('ZZT33PG', lpad(seq, 3, '0')), '0' from seq_1_to_" & n)
            Exec("insert into entry_sales_order (nomor, no_order, customer_code) select concat('JKT-T33PG-', seq), concat('ZZT33PG', lpad(seq, 3, '0')), 'T33-C' from seq_1_to_" & n)
            Dim total = CInt(Scalar("select count(*) from billing where status_billing = '0'"))
            Dim f = OpenFromMenu(Of process_approve_kwitansi)(AdminMenu().ButtonItem254)
            f.last1.PerformClick()
            Assert.Contains("ZZT33PG" & Format(n, "000"), f.ListView1.Items.Cast(Of ListViewItem).Select(Function(x) x.Text))
            Assert.Equal(total - 99 & " - " & total & " dari " & total, f.ToolStripLabel4.Text)
        Finally
            Exec("delete from billing where nomor_sales_order like 'JKT-T33PG-%'")
            Exec("delete from entry_sales_order where nomor like 'JKT-T33PG-%'")
        End Try
    End Sub

    ' the statement of account (inquiry_statement_of_account_detail) of the order, opened with Detail on the
    ' Approve Kwitansi screen (status Process); the action runs on it while it is open
    Friend Shared Sub Statement(nomor As String, d As DialogAnswerer, lihat As Action(Of inquiry_statement_of_account_detail))
        Dim f = OpenFromMenu(Of process_approve_kwitansi)(AdminMenu().ButtonItem254)
        f.ListView1.Items.Cast(Of ListViewItem).First(Function(x) x.Tag = nomor).Selected = True
        d.Add("inquiry_statement_of_account_detail", Sub(x)
                                                         lihat(DirectCast(x, inquiry_statement_of_account_detail))
                                                         x.Close()
                                                     End Sub)
        f.detail.PerformClick()
    End Sub

    Friend Shared Function Baris(lv As ListView) As String
        Return String.Join(";", lv.Items.Cast(Of ListViewItem).Select(Function(x) String.Join("|", x.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(c) c.Text))))
    End Function

    <Fact>
    Public Sub StatementOfAccount_ShowsTheInstalmentsOfTheInvoice()
        Dim nomor = Penjualan("301")
        Posting(nomor)
        Dim rows As String = "", total As String = ""
        Using mb As New MsgBoxCatcher(), d As New DialogAnswerer()
            Statement(nomor, d, Sub(s)
                                    rows = Baris(s.ListView1)
                                    total = s.ToolStripLabel3.Text
                                End Sub)
        End Using
        Dim inv = "JKT3171" & Format(Today, "MMyy") & "0301"
        Assert.Equal(inv & "|DP3171" & Format(Today, "MMyy") & "/01/0301|" & Format(Today, "dd/MM/yyyy") & "|1|600.000|0|600.000|0|00/00/0000||false|T13-COL;" &
                     inv & "||" & Format(Today.AddMonths(1), "dd/MM/yyyy") & "|2|300.000|0|300.000|0|00/00/0000||false|T13-COL;" &
                     inv & "||" & Format(Today.AddMonths(1).AddMonths(1), "dd/MM/yyyy") & "|3|300.000|0|300.000|0|00/00/0000||false|T13-COL;" &
                     inv & "||" & Format(Today.AddMonths(1).AddMonths(2), "dd/MM/yyyy") & "|4|300.000|0|300.000|0|00/00/0000||false|T13-COL", rows)
        Assert.Equal("1.500.000", total)
    End Sub

    <Fact>
    Public Sub StatementOfAccount_ReprintOfAPrintedKwitansi_IsRefusedWithoutTheKey()
        Dim nomor = Penjualan("302")
        Posting(nomor)
        Exec("update billing_detail set cetak_kwitansi = 'true' where nomor_sales_order = @p0 and installment = 1", nomor)
        Using mb As New MsgBoxCatcher(), d As New DialogAnswerer()
            d.Add("generate_activate", Sub(x)
                                           Dim g = DirectCast(x, generate_activate)
                                           g.TextBox2.Text = "12345678"
                                           g.Button3.PerformClick()
                                           g.Button2.PerformClick()
                                       End Sub)
            Statement(nomor, d, Sub(s)
                                    s.ListView1.Items(0).Selected = True
                                    s.ButtonX1.PerformClick()
                                End Sub)
            Assert.Equal({"inquiry_statement_of_account_detail", "generate_activate"}, d.Seen)
            Assert.Equal({"Sorry, Key Code is wrong"}, mb.Seen)
        End Using
        Assert.Equal(0L, Scalar("select count(*) from log_admin where action like concat('print kwitansi [no sales code : ', @p0, '%')", nomor))
    End Sub

    Friend Shared Sub CabangJakarta(x As Form)
        Dim p = DirectCast(x, pilihan_cabang)
        p.ComboBox1.SelectedItem = "Cabang Jakarta"
        p.ok.PerformClick()
    End Sub

    ' a key typed into a control (its KeyDown, or its KeyPress for a character); Nothing: the focus leaves it
    Friend Shared Sub Ketik(c As Control, k As Object)
        Dim bf = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        If k Is Nothing Then
            GetType(Control).GetMethod("OnLostFocus", bf).Invoke(c, {EventArgs.Empty})
        ElseIf TypeOf k Is Char Then
            GetType(Control).GetMethod("OnKeyPress", bf).Invoke(c, {New KeyPressEventArgs(k)})
        Else
            GetType(Control).GetMethod("OnKeyDown", bf).Invoke(c, {New KeyEventArgs(k)})
        End If
    End Sub

    ' a mouse click on a cell of a grid
    Friend Shared Sub Klik(lv As ListView, baris As Integer, kolom As Integer)
        Dim x = lv.Columns.Cast(Of ColumnHeader).Take(kolom).Sum(Function(c) c.Width) + 5
        Dim bf = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        GetType(Control).GetMethod("OnMouseClick", bf).Invoke(lv, {New MouseEventArgs(MouseButtons.Left, 1, x, lv.Items(baris).Bounds.Y + 3, 0)})
    End Sub

    <Fact>
    Public Sub CreditNote_EnteredAndPosted_LowersTheBalanceReturnsTheGoods_ShownInDetailStatementAndReport()
        Dim nomor = Penjualan("401")
        Posting(nomor)
        Dim inv = "JKT3171" & Format(Today, "MMyy") & "0401"
        Dim history As String = "", detail As String = ""
        Exec("delete from entry_credit_notes where credit_note_number = 'T13-CN-401'")
        Using mb As New MsgBoxCatcher(), d As New DialogAnswerer()
            ' Entry > Credit Notes > Add: the header from the invoice, one line returned (T13-P1, 1 x 300.000)
            Dim daftar = OpenFromMenu(Of entry_credit_notes)(AdminMenu().ButtonItem92)
            d.Add("pilihan_cabang", AddressOf CabangJakarta)
            d.Add("entry_credit_notes_item", Sub(x)
                                                 Dim f = DirectCast(x, entry_credit_notes_item)
                                                 f.TextBox1.Text = "T13-CN-401"
                                                 f.ComboBox9.Text = "Retur"
                                                 f.TextBox2.Text = "T13-R401"
                                                 f.TextBox4.Text = inv
                                                 Ketik(f.TextBox4, ChrW(13))
                                                 Ketik(f.TextBox4, Nothing)
                                                 Klik(f.ListView1, 0, 0)
                                                 f.TextBox42.Text = "T13-P1"
                                                 Ketik(f.TextBox42, ChrW(13))
                                                 Klik(f.ListView1, 0, 3)
                                                 f.TextBox42.Text = "1"
                                                 Ketik(f.TextBox42, ChrW(13))
                                                 Klik(f.ListView1, 0, 5)
                                                 f.TextBox42.Text = "300000"
                                                 Ketik(f.TextBox42, ChrW(13))
                                                 Assert.Equal("T13-C1|Ani/Budi|T13-WH|T13-SPV|300.000", String.Join("|", f.Label3.Text, f.Label17.Text, f.ComboBox2.Text, f.Label14.Text, f.TextBox3.Text))
                                                 f.Button3.PerformClick()
                                                 f.Button5.PerformClick()
                                             End Sub)
            daftar.tambah.PerformClick()
            Assert.Contains("T13-CN-401", daftar.ListView1.Items.Cast(Of ListViewItem).Select(Function(x) x.SubItems(1).Text))
            Assert.Equal("Retur|T13-C1|T13-WH|T13-D|" & inv & "|T13-SPV|T13-COL|300000|0|" & nomor & "|T13-401",
                         Scalar("select concat_ws('|', type_transaction, customer_code, warehouse_code, deliveryman_code, invoice_number, spv_code, collector_code, total, status, nomor_sales_order, no_order) from entry_credit_notes where credit_note_number = 'T13-CN-401'"))
            Assert.Equal("T13-P1|1|300000|300000|T13-K", Scalar("select concat_ws('|', product_code, quantity, unit_price, i.total, category) from entry_credit_notes c, entry_credit_notes_item i where i.nomor = c.nomor and c.credit_note_number = 'T13-CN-401'"))

            ' Process > Credit Notes Posting: its Detail, then Yes
            Dim p = OpenFromMenu(Of process_credit_notes_posting)(AdminMenu().ButtonItem93)
            For Each it As ListViewItem In p.ListView1.Items
                it.Checked = it.Text = "T13-CN-401"
                it.Selected = it.Checked
            Next
            d.Add("entry_credit_notes_detail", Sub(x)
                                                   detail = Baris(DirectCast(x, entry_credit_notes_detail).ListView2)
                                                   x.Close()
                                               End Sub)
            p.ToolStripButton1.PerformClick()
            Assert.Contains("T13-CN-401|1|T13-P1|Kompor|", detail)
            p.yes1.PerformClick()

            ' the statement's history of instalment 2 lists the credit note
            d.Add("inquiry_statement_history", Sub(x)
                                                   history = Baris(DirectCast(x, inquiry_statement_history).ListView2)
                                                   x.Close()
                                               End Sub)
            Statement(nomor, d, Sub(s)
                                    s.ListView1.Items(1).Selected = True
                                    s.ButtonX3.PerformClick()
                                End Sub)
            ' Report > Credit Notes, status Accept, and its Detail
            Dim r = OpenFromMenu(Of report_credit_notes)(AdminMenu().ButtonItem180)
            r.ComboBox1.Text = "Credit Note Number"
            r.TextBox1.Text = "T13-CN-401"
            r.ToolStripComboBox1.Text = "Accept"
            r.Button1.PerformClick()
            r.ListView1.Items(0).Selected = True
            detail = ""
            r.ToolStripButton1.PerformClick()
            Assert.Equal(1, r.ListView1.Items.Count)
            Assert.Equal("Accept", r.ListView1.Items(0).SubItems(15).Text)
        End Using
        ' the note is spread over the four unpaid instalments; the returned set goes back to stock
        Assert.Equal("1", Scalar("select status from entry_credit_notes where credit_note_number = 'T13-CN-401'"))
        Assert.Equal("1|75000|525000|75000|Lima Ratus Dua Puluh Lima Ribu Rupiah;2|75000|225000|75000|Dua Ratus Dua Puluh Lima Ribu Rupiah;3|75000|225000|75000|Dua Ratus Dua Puluh Lima Ribu Rupiah;4|75000|225000|75000|Dua Ratus Dua Puluh Lima Ribu Rupiah",
                     Scalar("select group_concat(concat_ws('|', installment, kredit, balance, cn_pay, terbilang) order by installment separator ';') from billing_detail where nomor_sales_order = @p0", nomor))
        Assert.Equal(4L, Scalar("select count(*) from entry_credit_notes_detail where invoice_number = @p0 and cn_pay = 75000", inv))
        Assert.Equal("10 1", Scalar("select concat(qty_total, ' ', qty_cn) from inventory_product where warehouse_code = 'T13-WH' and product_code = 'T13-P1'"))
        Assert.StartsWith("T13-CN-401|" & Format(Today, "dd/MM/yyyy") & "|T13-R401|T13-WH|T13-D|T13-SPV", history)
        Assert.Contains("T13-CN-401|1|T13-P1|Kompor|", detail)
    End Sub

    ' a credit note of an invoice with no unpaid instalment left: Yes and Yes To All approve it and return the goods,
    ' and no instalment takes a share
    <Fact>
    Public Sub CreditNote_PostedOnAPaidUpInvoice_ReturnsTheGoodsAndCreditsNoInstalment()
        For Each tombol In {"yes1", "yestoall1"}
            Dim nomor = Penjualan("403")
            Posting(nomor)
            Exec("update billing_detail set kredit = debet, balance = 0 where nomor_sales_order = @p0", nomor)
            Exec("insert into entry_credit_notes (nomor, credit_note_number, type_transaction, credit_note_date, received_no, customer_code, warehouse_code, invoice_number, total, status, nomor_sales_order, no_order) values ('JKT-T13-CNP', 'T13-CN-P', 'Retur', curdate(), 'T13-RP', 'T13-C1', 'T13-WH', @p0, 300000, '0', @p1, 'T13-403')", "JKT3171" & Format(Today, "MMyy") & "0403", nomor)
            Exec("insert into entry_credit_notes_item (nomor, no_urut, product_code, product_name, quantity, unit, unit_price, total, category) values ('JKT-T13-CNP', 1, 'T13-P1', 'Kompor', 1, 'Pcs', 300000, 300000, '1|1|1|Months')")
            ' Yes: a note of the next day beside it, and the list sorted by number, descending, and loaded again (as after each Yes)
            If tombol = "yes1" Then Exec("insert into entry_credit_notes (nomor, credit_note_number, type_transaction, credit_note_date, received_no, customer_code, warehouse_code, invoice_number, total, status, nomor_sales_order, no_order) values ('JKT-T13-CNQ', 'T13-CN-Q', 'Retur', curdate() + interval 1 day, 'T13-RQ', 'T13-C1', 'T13-WH', @p0, 300000, '0', @p1, 'T13-403')", "JKT3171" & Format(Today, "MMyy") & "0403", nomor)
            Using mb As New MsgBoxCatcher()
                Dim p = OpenFromMenu(Of process_credit_notes_posting)(AdminMenu().ButtonItem93)
                If tombol = "yes1" Then
                    Raise(p.ListView1, "OnColumnClick", New ColumnClickEventArgs(0))
                    Raise(p.ListView1, "OnColumnClick", New ColumnClickEventArgs(0))
                    p.refreshall()
                End If
                For Each it As ListViewItem In p.ListView1.Items
                    it.Checked = it.Text = "T13-CN-P"
                Next
                CType(If(tombol = "yes1", p.yes1, p.yestoall1), Button).PerformClick()
            End Using
            Assert.Equal(tombol & " 1", tombol & " " & CStr(Scalar("select status from entry_credit_notes where nomor = 'JKT-T13-CNP'")))
            Assert.Equal(tombol & " 10 1", tombol & " " & CStr(Scalar("select concat(qty_total, ' ', qty_cn) from inventory_product where warehouse_code = 'T13-WH' and product_code = 'T13-P1'")))
            Assert.Equal(tombol & " 0 0", tombol & " " & CStr(Scalar("select concat(sum(balance), ' ', sum(cn_pay)) from billing_detail where nomor_sales_order = @p0", nomor)))
            If tombol = "yes1" Then Assert.Equal("0", Scalar("select status from entry_credit_notes where nomor = 'JKT-T13-CNQ'"))
        Next
    End Sub

    ' Edit of a credit note saved while no line of its grid is selected
    <Fact>
    Public Sub CreditNote_EditSavedWithNoLineSelected_IsSavedAndTheFormCleared()
        Dim nomor = "JKT-T13-CNE1"
        Exec("delete from entry_credit_notes where nomor = @p0", nomor)
        Exec("delete from entry_credit_notes_item where nomor = @p0", nomor)
        Exec("insert into entry_credit_notes (nomor, credit_note_number, type_transaction, credit_note_date, received_no, customer_code, invoice_number, total, status, nomor_sales_order, no_order) values (@p0, 'T13-CN-E1', 'Retur', curdate(), 'T13-R1', 'T13-C1', 'T13-INV-E1', 300000, '0', 'JKT-T13-E1', 'T13-E1')", nomor)
        Exec("insert into entry_credit_notes_item (nomor, no_urut, product_code, product_name, quantity, unit, unit_price, total, category) values (@p0, 1, 'T13-P1', 'Kompor', 1, 'Pcs', 300000, 300000, '1|1|1|Months')", nomor)
        Dim left As String = Nothing
        Using mb As New MsgBoxCatcher(), d As New DialogAnswerer()
            Dim daftar = OpenFromMenu(Of entry_credit_notes)(AdminMenu().ButtonItem92)
            daftar.ListView1.Items.Cast(Of ListViewItem).First(Function(x) x.Text = nomor).Selected = True
            d.Add("entry_credit_notes_item", Sub(x)
                                                 Dim f = DirectCast(x, entry_credit_notes_item)
                                                 Assert.Equal("T13-CN-E1", f.TextBox1.Text)
                                                 f.ListView1.SelectedItems.Clear()
                                                 f.TextBox2.Text = "T13-R2"
                                                 f.Button3.PerformClick()
                                                 left = f.TextBox1.Text
                                                 f.Button5.PerformClick()
                                             End Sub)
            daftar.ubah.PerformClick()
        End Using
        Assert.Equal("", left)
        Assert.Equal("T13-R2", Scalar("select received_no from entry_credit_notes where nomor = @p0", nomor))
        Assert.Equal("T13-P1|1|300000", Scalar("select concat_ws('|', product_code, quantity, total) from entry_credit_notes_item where nomor = @p0", nomor))
    End Sub

    <Fact>
    Public Sub BillingPosting_RejectAndCancel_OnlyMarkTheOrders()
        Dim a = Penjualan("102"), b = Penjualan("103")
        Using mb As New MsgBoxCatcher()
            LayarPosting(a).reject.PerformClick()
            Dim f = LayarPosting(b)
            f.cancel1.PerformClick()
            Assert.DoesNotContain(b, f.ListView1.Items.Cast(Of ListViewItem).Select(Function(x) x.SubItems(f.ListView1.Columns.Count - 1).Text))
        End Using
        Assert.Equal("2", Scalar("select status_billing from billing_pra where nomor_sales_order = @p0", a))
        Assert.Equal("3", Scalar("select status_billing from billing_pra where nomor_sales_order = @p0", b))
        Assert.Equal(0L, Scalar("select count(*) from billing_detail where nomor_sales_order in (@p0, @p1)", a, b))
        Assert.Equal(10.0, Scalar("select qty_total from inventory_product where warehouse_code = 'T13-WH' and product_code = 'T13-P1'"))
    End Sub

    ' more orders than a page (100): the pages, and the list sorted by a column clicked twice
    <Fact>
    Public Sub BillingPosting_PagesAndSortsTheList()
        Try
            For i = 1 To 130
                Exec("insert into billing_pra (nomor_sales_order, no_order, status_billing, deli_date, due_date, diskon) values (@p0, @p1, '0', '2000-01-01', '2000-01-01', 0)", "T13PG-" & i, "T13PG" & Format(i, "000"))
            Next
            Dim f = OpenFromMenu(Of process_billing_pra_posting)(AdminMenu().ButtonItem51)
            Dim halaman = Function() f.ToolStripLabel4.Text & " " & f.ListView1.Items(0).Text
            Assert.Equal("1 - 100 dari ", halaman().Substring(0, 13))
            f.next1.PerformClick()
            Assert.Equal("T13PG101", f.ListView1.Items(0).Text)
            f.previous1.PerformClick()
            Assert.Equal("T13PG001", f.ListView1.Items(0).Text)
            f.last1.PerformClick()
            Assert.Contains("T13PG130", f.ListView1.Items.Cast(Of ListViewItem).Select(Function(x) x.Text))
            f.first1.PerformClick()
            For Each kali In {1, 2}
                BillingTests.Kolom(f.ListView1, 0)
            Next
            Assert.Equal("< Sales Order", f.ListView1.Columns(0).Text)
            Assert.Equal("T13PG100", f.ListView1.Items(0).Text)
        Finally
            Exec("delete from billing_pra where nomor_sales_order like 'T13PG-%'")
        End Try
    End Sub

    ' a click on a column header
    Friend Shared Sub Kolom(lv As ListView, kolom As Integer)
        Dim bf = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        GetType(ListView).GetMethod("OnColumnClick", bf).Invoke(lv, {New ColumnClickEventArgs(kolom)})
    End Sub

    ' A term in weeks spaces the instalments by days; the discount (%) comes off each item, rounded.
    <Fact>
    Public Sub BillingPosting_WeeklyTermWithDiscount_GivesInstalmentsEveryTwoWeeks()
        Dim nomor = Penjualan("104", "1|3|2|Weeks", 10)
        Posting(nomor)
        Dim d = Function(w As Integer) Format(Today.AddMonths(1).AddDays(14 * w), "yyyy-MM-dd")
        Assert.Equal("1|" & Format(Today, "yyyy-MM-dd") & "|630000|Enam Ratus Tiga Puluh Ribu;2|" & d(0) & "|360000|Tiga Ratus Enam Puluh Ribu;3|" & d(1) & "|360000|Tiga Ratus Enam Puluh Ribu",
                     Scalar("select group_concat(concat_ws('|', installment, date_format(due_date, '%Y-%m-%d'), debet, terbilang) order by installment separator ';') from billing_detail where nomor_sales_order = @p0", nomor))
    End Sub

    ' Terbilang1 (the posting) and f_terbilang (the approval's SQL) write the same column: same words.
    <Fact>
    Public Sub Terbilang_AndTheSqlFunctionGiveTheSameWords()
        For Each n In {0, 7, 11, 19, 100, 1000, 1999, 12345, 100000, 1000005, 1001000, 25750000, 1234567890, 1000000000000.0, -300000}
            Assert.Equal(New Terbilang1().Terbilang(n), Scalar("select f_terbilang(@p0)", n))
        Next
    End Sub

    <Fact>
    Public Sub ReindexKwitansi_RaisesTheBranchCounterToTheHighestNumberUsed()
        Dim nomor = Penjualan("501")
        Posting(nomor)
        Exec("update billing_detail set no_urut_kwitansi = 7 where nomor_sales_order = @p0 and installment = 2", nomor)
        Exec("update master_cabang set kuitansi = 0 where kode_cabang = 'JKT'")
        Dim f = OpenFromMenu(Of reindex_kwitansi)(AdminMenu().ButtonItem255)
        Using mb As New MsgBoxCatcher()
            f.ComboBox1.SelectedItem = "Cabang Jakarta"
            f.ok.PerformClick()
            Assert.Equal({"Re-index Success"}, mb.Seen)
        End Using
        Dim n = Scalar("select kuitansi from master_cabang where kode_cabang = 'JKT'")
        Assert.True(n >= 7)
        Assert.Equal(n, Scalar("select max(no_urut_kwitansi) from billing_detail where nomor_sales_order like 'JKT-%'"))
    End Sub

    <Fact>
    Public Sub NomorInvoiceKwitansi_ShowsTheCountersAndResetsTheKwitansiOne()
        Exec("update master_cabang set invoice = 5, kuitansi = 9 where kode_cabang = 'PST'")
        Dim before As String = "", after As String = ""
        Using mb As New MsgBoxCatcher(), d As New DialogAnswerer()
            d.Add("nomor_invoice_kwitansi_admin", Sub(x)
                                                      Dim f = DirectCast(x, nomor_invoice_kwitansi_admin)
                                                      Dim pst = f.ListView1.Items.Cast(Of ListViewItem).First(Function(r) r.Text = "PST")
                                                      before = Baris(f.ListView1)
                                                      pst.Checked = True
                                                      f.reset_kui.PerformClick()
                                                      after = Baris(f.ListView1)
                                                      f.Close()
                                                  End Sub)
            ClickItem(AdminMenu().ButtonItem178)
            Assert.Equal({"Are you sure to reset kwitansi number?"}, mb.Seen)
        End Using
        Assert.Contains("PST|Kantor Pusat|5|9", before)
        Assert.Contains("PST|Kantor Pusat|5|0", after)
        Assert.Equal("5 0", Scalar("select concat(invoice, ' ', kuitansi) from master_cabang where kode_cabang = 'PST'"))
    End Sub

    <Fact>
    Public Sub ToolCekDp_ListsTheDownPaymentsNotPaidYet()
        Dim nomor = Penjualan("601")
        Posting(nomor)
        Dim f = OpenFromMenu(Of tool_cek_dp)(AdminMenu().ButtonItem233)
        f.Button1.PerformClick()
        Dim rows = f.ListView1.Items.Cast(Of ListViewItem).Where(Function(x) x.Text = "T13-601").ToList()
        Assert.Single(rows)
        Assert.Equal("T13-601|JKT3171" & Format(Today, "MMyy") & "0601|DP3171" & Format(Today, "MMyy") & "/01/0601|" & Format(Today, "dd/MM/yyyy") & "|1|600.000|0",
                     String.Join("|", rows(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(7).Select(Function(c) c.Text)))
    End Sub

    ' the outstanding balance of the branch's sales delivered last year, once a year
    <Fact>
    Public Sub YearlyClosing_TotalsLastYearsBalanceOnce()
        Dim lalu = New Date(Today.Year - 1, 6, 1)
        Exec("delete from master_cabang where kode_cabang = 'T13'")
        Exec("insert into master_cabang (kode_cabang, nama_cabang) values ('T13', 'Cabang T13')")
        Exec("delete from piutang where cabang = 'T13'")
        Exec("delete from billing where nomor_sales_order like 'T13-%'")
        Exec("delete from billing_detail where nomor_sales_order like 'T13-%'")
        Exec("insert into billing (nomor_sales_order, no_order, deli_date, invoice_number) values ('T13-1', 'Y1', @p0, 'INV-Y1'), ('T13-2', 'Y2', @p0, 'INV-Y2'), ('T13-3', 'Y3', @p1, 'INV-Y3')", lalu, Today)
        Exec("insert into billing_detail (nomor_sales_order, invoice_number, installment, debet, balance) values ('T13-1', 'INV-Y1', 1, 400000, 0), ('T13-1', 'INV-Y1', 2, 400000, 400000), ('T13-2', 'INV-Y2', 1, 250000, 250000), ('T13-3', 'INV-Y3', 1, 999000, 999000)")
        Dim f = OpenFromMenu(Of process_yearly_closing)(AdminMenu().ButtonItem96)
        Using mb As New MsgBoxCatcher(), d As New DialogAnswerer()
            d.Add("pilihan_cabang", Sub(x)
                                        Dim p = DirectCast(x, pilihan_cabang)
                                        p.ComboBox1.SelectedItem = "Cabang T13"
                                        p.ok.PerformClick()
                                    End Sub)
            f.yes1.PerformClick()
            Assert.Equal("650000", CStr(Scalar("select group_concat(total_piutang) from piutang where cabang = 'T13' and akhir_tahun = @p0", Today.Year - 1)))
            Assert.Contains("T13|" & Format(Today, "dd/MM/yyyy") & "|" & Today.Year - 1 & "|650.000", Baris(f.ListView1))
            f.yes1.PerformClick()
            Assert.Equal({Today.Year - 1 & " have been closed "}, mb.Seen)
        End Using
        Assert.Equal(1L, Scalar("select count(*) from piutang where cabang = 'T13'"))
    End Sub

    <Fact>
    Public Sub BillingReports_ShowThePostedBillingAndItsBillingPra()
        Dim nomor = Penjualan("801")
        Posting(nomor)
        Dim r = OpenFromMenu(Of report_billing)(AdminMenu().ButtonItem75)
        r.TextBox1.Text = "T13-801"
        r.Button1.PerformClick()
        Assert.Equal("T13-801|T13-D", String.Join("|", r.ListView1.Items.Cast(Of ListViewItem).Select(Function(x) x.Text & "|" & x.SubItems(1).Text)))
        Dim q = OpenFromMenu(Of report_billing_process)(AdminMenu().ButtonItem74)
        q.TextBox1.Text = "T13-801"
        q.ToolStripComboBox1.Text = "Accept"
        q.Button1.PerformClick()
        Assert.Equal("T13-801", String.Join("|", q.ListView1.Items.Cast(Of ListViewItem).Select(Function(x) x.Text)))
    End Sub

End Class

' Answers the modal dialogs a screen opens (pilihan_cabang, interval_kwitansi, form_cetak ...): runs the
' action given for its type once each time such a form is open, and lists the types it saw.
Friend NotInheritable Class DialogAnswerer : Implements IDisposable
    Public ReadOnly Seen As New List(Of String)
    ' what the actions threw (their dialog is closed then); Dispose throws the first
    Public ReadOnly Errors As New List(Of Exception)
    Private ReadOnly _jawab As New Dictionary(Of String, Action(Of Form))
    Private ReadOnly _sudah As New HashSet(Of Form)
    Private ReadOnly _timer As New Timer() With {.Interval = 50}
    Public Sub New()
        AddHandler _timer.Tick, AddressOf Tick : _timer.Start()
    End Sub
    Public Sub Add(jenis As String, jawab As Action(Of Form))
        _jawab(jenis) = jawab
    End Sub
    Private Sub Tick(sender As Object, e As EventArgs)
        Dim buka = Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible).ToList()
        _sudah.RemoveWhere(Function(x) Not buka.Contains(x))
        ' only the form opened last: the one the user has in front (a dialog its Load opens comes first)
        Dim f = buka.LastOrDefault()
        If f IsNot Nothing AndAlso _jawab.ContainsKey(f.GetType().Name) AndAlso _sudah.Add(f) Then
            Seen.Add(f.GetType().Name)
            ' run after this tick, so that a dialog the action opens is answered by the next ones
            Dim jawab = _jawab(f.GetType().Name)
            f.BeginInvoke(Sub()
                              Try
                                  jawab(f)
                              Catch ex As Exception
                                  Errors.Add(ex)
                                  f.Close()
                              End Try
                              If Not f.Visible Then _sudah.Remove(f)
                          End Sub)
        End If
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop() : _timer.Dispose()
        If Errors.Count > 0 Then Throw New Exception("in a dialog", Errors(0))
    End Sub
End Class
