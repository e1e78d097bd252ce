''' <summary>
''' The list of an entry screen: the records still waiting for posting (status '0') of the user's
''' branch, Add and Edit opening the screen's item dialog, after the look of the sibling lists.
''' </summary>
Public Class daftar_entry

    ''' <summary>
    ''' The list query of the screen; @k0 is the user's branch code, "ADM" lists every branch.
    ''' </summary>
    Protected sql_daftar As String
    ''' <summary>
    ''' Tag of the menu button that opens the screen: field 0 allows Add, field 1 Edit.
    ''' </summary>
    Protected hak As String

    Protected Overridable Sub tambah_data()
    End Sub

    Protected Overridable Sub ubah_data(ByVal baris As ListViewItem)
    End Sub

    Sub isi_daftar()
        isi_listview(ListView1, sql_daftar, {Menu_Utama.ToolStripStatusLabel5.Tag})
    End Sub

    Private Sub daftar_entry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label155.Text = "List Of Data [" & Text & "]"
        tambah.Enabled = Split(hak, "|")(0) <> "0"
        ubah.Enabled = Split(hak, "|")(1) <> "0"
        isi_daftar()
        logging("Open form of " & Text)
    End Sub

    Private Sub tambah_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tambah.Click
        tambah_data()
        isi_daftar()
    End Sub

    Private Sub ubah_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ubah.Click, ListView1.DoubleClick
        If ubah.Enabled = False Or ListView1.SelectedItems.Count = 0 Then Exit Sub
        ubah_data(ListView1.SelectedItems(0))
        isi_daftar()
    End Sub

    Private Sub refresh1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles refresh1.Click
        isi_daftar()
    End Sub

    Private Sub keluar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles keluar.Click
        Me.Close()
    End Sub

    Private Sub daftar_entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

End Class

''' <summary>
''' Sales orders; entry_sales_order_item (default instance) reads its Tag as "tambah|" or
''' "edit|nomor".
''' </summary>
Public Class entry_sales_order
    Inherits daftar_entry

    Sub New()
        Text = "Sales Order"
        hak = Menu_Utama.ButtonItem13.Tag
        sql_daftar = "select nomor as `Nomor`, no_order as `Order Number`, order_date as `Order Date`, deli_date as `Delivery Date`, customer_code as `Customer Code`, total as `Total` from entry_sales_order where status_sales_order = '0' and (@k0 = 'ADM' or nomor like concat(@k0, '-%')) order by nomor"
    End Sub

    Protected Overrides Sub tambah_data()
        entry_sales_order_item.Tag = "tambah|"
        entry_sales_order_item.ShowDialog()
    End Sub

    Protected Overrides Sub ubah_data(ByVal baris As ListViewItem)
        entry_sales_order_item.Tag = "edit|" & baris.Text
        entry_sales_order_item.ShowDialog()
    End Sub
End Class

''' <summary>
''' Credit notes; entry_credit_notes_item (default instance, as customer_list writes into it)
''' reads its Tag as "edit|nomor" when editing.
''' </summary>
Public Class entry_credit_notes
    Inherits daftar_entry

    Sub New()
        Text = "Credit Notes"
        hak = Menu_Utama.ButtonItem92.Tag
        sql_daftar = "select nomor as `Nomor`, credit_note_number as `Credit Note Number`, credit_note_date as `Date`, customer_code as `Customer Code`, invoice_number as `Invoice Number`, total as `Total` from entry_credit_notes where status = '0' and (@k0 = 'ADM' or nomor like concat(@k0, '-%')) order by nomor"
    End Sub

    Protected Overrides Sub tambah_data()
        entry_credit_notes_item.Tag = "tambah|"
        entry_credit_notes_item.ShowDialog()
    End Sub

    Protected Overrides Sub ubah_data(ByVal baris As ListViewItem)
        entry_credit_notes_item.Tag = "edit|" & baris.Text
        entry_credit_notes_item.ShowDialog()
    End Sub
End Class

''' <summary>
''' Collection result sheets (LHI) not yet collected.
''' </summary>
Public Class entry_lembar_hasil_inkaso
    Inherits daftar_entry

    Sub New()
        Text = "Lembar Hasil Inkaso"
        hak = Menu_Utama.ButtonItem54.Tag
        sql_daftar = "select nomor as `Nomor`, nomor_lhi as `LHI Number`, lhi_date as `LHI Date`, spv_code as `SPV Code`, coordinator_code as `Coordinator Code`, verificator_code as `Verificator Code`, collector_code as `Collector Code` from entry_lembar_hasil_inkaso where status_LHI = '0' and (@k0 = 'ADM' or nomor like concat(@k0, '-%')) order by nomor_lhi"
    End Sub

    Protected Overrides Sub tambah_data()
        entry_lembar_hasil_inkaso_item.Tag = "tambah|"
        entry_lembar_hasil_inkaso_item.ShowDialog()
    End Sub

    Protected Overrides Sub ubah_data(ByVal baris As ListViewItem)
        entry_lembar_hasil_inkaso_item.Tag = "edit|" & baris.Text
        entry_lembar_hasil_inkaso_item.ShowDialog()
    End Sub
End Class

''' <summary>
''' Collections not yet posted. Add goes through lhi_list, which opens entry_collection_item for
''' the chosen sheet; Edit opens it for the selected collection.
''' </summary>
Public Class entry_collection
    Inherits daftar_entry

    Sub New()
        Text = "Collection"
        hak = Menu_Utama.ButtonItem55.Tag
        sql_daftar = "select nomor as `Nomor`, nomor_lhi as `LHI Number`, lhi_date as `LHI Date`, collector_code as `Collector Code`, bank_number as `Bank Number`, bank_date as `Bank Date`, note as `Note` from entry_collection where status_LHI = '0' and (@k0 = 'ADM' or nomor like concat(@k0, '-%')) order by nomor_lhi"
    End Sub

    Protected Overrides Sub tambah_data()
        Dim f As New lhi_list
        f.ShowDialog()
    End Sub

    Protected Overrides Sub ubah_data(ByVal baris As ListViewItem)
        entry_collection_item.TextBox1.Text = baris.SubItems(1).Text
        entry_collection_item.Tag = "edit|" & baris.SubItems(1).Text & "|" & baris.Text
        entry_collection_item.ShowDialog()
    End Sub
End Class
