''' <summary>
''' Read-only viewer ("Detail Product") of one record: the header as field/value pairs and its
''' lines, for the record named in the Tag the caller sets before ShowDialog on the default
''' instance.
''' </summary>
Public Class lihat_detail

    ''' <summary>
    ''' Shows the record; t is the caller's Tag split on "|".
    ''' </summary>
    Protected Overridable Sub isi(ByVal t() As String)
    End Sub

    ''' <summary>
    ''' The header and the lines queries of one record, their values as @k0, @k1 ...; no lines
    ''' query hides the lines.
    ''' </summary>
    Protected Sub tampil(ByVal kepala As String, ByVal baris As String, ByVal ParamArray kunci() As Object)
        isi_listview(ListView1, kepala, kunci, True)
        ListView2.Visible = baris <> ""
        If baris <> "" Then isi_listview(ListView2, baris, kunci)
    End Sub

    ''' <summary>
    ''' "_backup" when field i of the Tag is "Backup" (the reports' data source), else "".
    ''' </summary>
    Protected Function sumber(ByVal t() As String, ByVal i As Integer) As String
        If t.Length > i AndAlso t(i) = "Backup" Then Return "_backup"
        Return ""
    End Function

    Private Sub lihat_detail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label155.Text = Text
        isi(Split(CStr(Me.Tag), "|"))
    End Sub

End Class

''' <summary>
''' Tag "edit|nomor" (process_sales_order_posting) or "edit|nomor|Existing or Backup" (report_sales_order).
''' </summary>
Public Class entry_sales_order_detail
    Inherits lihat_detail
    Sub New()
        Text = "Sales Order Detail"
    End Sub
    Protected Overrides Sub isi(ByVal t() As String)
        Dim b As String = sumber(t, 2)
        tampil("select * from entry_sales_order" & b & " where nomor = @k0", "select * from entry_sales_order_item" & b & " where nomor = @k0 order by no_urut", t(1))
    End Sub
End Class

''' <summary>
''' Tag "edit|nomor_sales_order|status|Existing or Backup" (report_actual_of_sales).
''' </summary>
Public Class entry_actual_of_sales_detail
    Inherits lihat_detail
    Sub New()
        Text = "Actual Of Sales Detail"
    End Sub
    Protected Overrides Sub isi(ByVal t() As String)
        Dim b As String = sumber(t, 3)
        tampil("select * from entry_actual_of_sales" & b & " where nomor_sales_order = @k0", "select * from entry_actual_of_sales_item" & b & " where nomor = @k0 order by no_urut", t(1))
    End Sub
End Class

''' <summary>
''' Tag "edit|nomor" (process_credit_notes_posting) or "edit|nomor|status" (report_credit_notes).
''' </summary>
Public Class entry_credit_notes_detail
    Inherits lihat_detail
    Sub New()
        Text = "Credit Notes Detail"
    End Sub
    Protected Overrides Sub isi(ByVal t() As String)
        tampil("select * from entry_credit_notes where nomor = @k0", "select * from entry_credit_notes_item where nomor = @k0 order by no_urut", t(1))
    End Sub
End Class

''' <summary>
''' Tag "edit|nomor_lhi|nomor|Existing" (the collection postings) or "edit|nomor_lhi|nomor" (the
''' collection analyses).
''' </summary>
Public Class entry_collection_detail
    Inherits lihat_detail
    Sub New()
        Text = "Collection Detail"
    End Sub
    Protected Overrides Sub isi(ByVal t() As String)
        Dim b As String = sumber(t, 3)
        tampil("select * from entry_collection" & b & " where nomor_lhi = @k0 and nomor = @k1", "select * from entry_collection_item" & b & " where nomor_lhi = @k0 and nomor = @k1", t(1), t(2))
    End Sub
End Class

''' <summary>
''' Tag "edit|no_document|no_document" (process_inventory_transactions_posting).
''' </summary>
Public Class entry_inventory_transactions_detail
    Inherits lihat_detail
    Sub New()
        Text = "Inventory Transactions Detail"
    End Sub
    Protected Overrides Sub isi(ByVal t() As String)
        tampil("select * from entry_inventory_transactions where no_document = @k0", "select * from entry_inventory_transactions_item where no_document = @k0", t(1))
    End Sub
End Class

''' <summary>
''' Tag "edit|nomor" (process_demokit_order_posting); no line table is read anywhere in this source.
''' </summary>
Public Class entry_demokit_order_detail
    Inherits lihat_detail
    Sub New()
        Text = "Demokit Order Detail"
    End Sub
    Protected Overrides Sub isi(ByVal t() As String)
        tampil("select * from entry_demokit_order where nomor = @k0", "", t(1))
    End Sub
End Class

''' <summary>
''' Tag "edit|nomor" (process_basecamp_order_posting); no line table is read anywhere in this source.
''' </summary>
Public Class entry_basecamp_order_detail
    Inherits lihat_detail
    Sub New()
        Text = "Furniture Order Detail"
    End Sub
    Protected Overrides Sub isi(ByVal t() As String)
        tampil("select * from entry_basecamp_order where nomor = @k0", "", t(1))
    End Sub
End Class

''' <summary>
''' Tag = the 2-in-1 code (sales_twoinone_new): the promoter and the products of his sales orders.
''' </summary>
Public Class sales_twoinone_new_detail
    Inherits lihat_detail
    Sub New()
        Text = "2 / 1 Detail Product"
    End Sub
    Protected Overrides Sub isi(ByVal t() As String)
        tampil("select * from sales_twoinone where kode_twoinone = @k0", "select a.nomor, a.no_order, a.order_date, b.product_code, b.product_name, b.quantity, b.total from entry_sales_order a, entry_sales_order_item b where b.nomor = a.nomor and a.twoinone_code = @k0 order by a.order_date", t(0))
    End Sub
End Class
