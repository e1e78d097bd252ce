' Billing, kwitansi (receipts), credit notes and statements (issue 13). Sales of branch JKT, numbered JKT-T13-*.
Public Class BillingTests

    ' A delivered sale as process_actual_of_sales_posting (its .3.vb) leaves it for billing: the sales order,
    ' its items with their term in category ("category|installment|interval|unit"), the stock of the
    ' warehouse, and the billing_pra row of status 0 with its invoice and DP receipt numbers.
    ' Items: T13-P1 x1 for 1.200.000 on the term given, T13-SET (a set of 3 x T13-P3) x2 for 300.000 cash.
    Friend Shared Function Penjualan(n As String, Optional term As String = "1|4|1|Months", Optional diskon As Double = 0) As String
        Dim nomor = "JKT-T13-" & n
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
        Dim invoice = "JKT3171" & Format(Today, "MMyy") & "0" & n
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
        Dim d = Function(m As Integer) Format(Today.AddMonths(m), "yyyy-MM-dd")
        Assert.Equal("1|" & d(0) & "|600000|600000|1|Enam Ratus Ribu|Satu;" &
                     "2|" & d(1) & "|300000|300000|0|Tiga Ratus Ribu|Dua;" &
                     "3|" & d(2) & "|300000|300000|0|Tiga Ratus Ribu|Tiga;" &
                     "4|" & d(3) & "|300000|300000|0|Tiga Ratus Ribu|Empat", rows)
        ' stock: the product, the set and the set's parts (2 sets x 3)
        Assert.Equal("T13-P1 9 1,T13-P3 24 6,T13-SET 8 2", Scalar("select group_concat(concat(product_code, ' ', qty_total, ' ', qty_penjualan) order by product_code) from inventory_product where warehouse_code = 'T13-WH'"))
    End Sub

    ' the Approve Kwitansi screen's Yes for branch JKT over the due dates from today to three months on,
    ' printing in format 1; gives what the print viewer showed
    Friend Shared Function Approve(Optional sampai As Integer = 3) As String
        Dim cetak As String = ""
        Dim f = OpenFromMenu(Of process_approve_kwitansi)(AdminMenu().ButtonItem254)
        Using mb As New MsgBoxCatcher(), d As New DialogAnswerer()
            d.Add("pilihan_cabang", Sub(x)
                                        Dim p = DirectCast(x, pilihan_cabang)
                                        p.ComboBox1.SelectedItem = "Cabang Jakarta"
                                        p.ok.PerformClick()
                                    End Sub)
            d.Add("interval_kwitansi", Sub(x)
                                           Dim i = DirectCast(x, interval_kwitansi)
                                           i.DateTimePicker1.Value = Today
                                           i.DateTimePicker2.Value = Today.AddMonths(sampai)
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
                     inv & "||" & Format(Today.AddMonths(2), "dd/MM/yyyy") & "|3|300.000|0|300.000|0|00/00/0000||false|T13-COL;" &
                     inv & "||" & Format(Today.AddMonths(3), "dd/MM/yyyy") & "|4|300.000|0|300.000|0|00/00/0000||false|T13-COL", rows)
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

End Class

' Answers the modal dialogs a screen opens (pilihan_cabang, interval_kwitansi, form_cetak ...): runs the
' action given for its type once each time such a form is open, and lists the types it saw.
Friend NotInheritable Class DialogAnswerer : Implements IDisposable
    Public ReadOnly Seen As New List(Of String)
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
        Dim buka = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToList()
        _sudah.RemoveWhere(Function(f) Not buka.Contains(f))
        For Each f In buka
            If _jawab.ContainsKey(f.GetType().Name) AndAlso _sudah.Add(f) Then
                Seen.Add(f.GetType().Name)
                ' run after this tick, so that a dialog the action opens is answered by the next ones
                Dim jawab = _jawab(f.GetType().Name), form = f
                f.BeginInvoke(Sub()
                                  jawab(form)
                                  If Not form.Visible Then _sudah.Remove(form)
                              End Sub)
            End If
        Next
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop() : _timer.Dispose()
    End Sub
End Class
