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

End Class
