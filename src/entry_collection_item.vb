''' <summary>
''' Entry of what the collector brought back on one LHI. lhi_list opens the default instance with
''' TextBox1 = the LHI number and Tag "tambah|nomor_lhi|nomor"; entry_collection with
''' "edit|nomor_lhi|nomor". The header comes from the sheet; the user gives the bank number, the
''' bank date and, per kwitansi, the amount paid (double-click pays the whole outstanding). Saving
''' writes entry_collection (status_LHI '0') and one entry_collection_item row per kwitansi paid,
''' which process_collection_posting then posts onto billing_detail.
''' </summary>
Public Class entry_collection_item
    Inherits lembar_kwitansi

    Dim nomor As String

    Sub New()
        Text = "Collection"
        For Each t As TextBox In {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5}
            t.ReadOnly = True
        Next
        DateTimePicker1.Enabled = False
    End Sub

    Private Sub entry_collection_item_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        nomor = Split(Me.Tag, "|")(2)
        If Split(Me.Tag, "|")(0) = "edit" Then
            baca_kepala("entry_collection", nomor)
        Else
            baca_kepala("entry_lembar_hasil_inkaso", nomor)
        End If
        ' The open bank numbers of the sheet's branch.
        conn.Open()
        Dim cmd As New MySqlCommand("select bank_number from nomor_bank where status = '0' and cabang = @k0 order by bank_number", conn)
        cmd.Parameters.AddWithValue("@k0", Split(nomor, "-")(0))
        Dim rd As MySqlDataReader = cmd.ExecuteReader
        While rd.Read
            ComboBox1.Items.Add(rd.GetString(0))
        End While
        rd.Close()
        cmd.Dispose()
        conn.Close()
        isi_kwitansi(", ifnull((select sum(c.pay) from entry_collection_item c where c.nomor = @k1 and c.kwitansi_number = b.kuitansi_number and c.invoice_number = b.invoice_number and c.customer_code = b.customer_code), 0) as `Pay`, ifnull((select p.product_code from entry_actual_of_sales_item p where p.nomor = b.nomor_sales_order order by p.no_urut limit 1), '') as `Product`", nomor)
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        If ListView1.SelectedItems.Count <> 0 Then TextBox7.Text = ListView1.SelectedItems(0).SubItems(6).Text
    End Sub

    ''' <summary>
    ''' The amount in TextBox7 becomes the pay of the selected kwitansi.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        Dim bayar As Decimal = Val(Replace(Replace(TextBox7.Text, ".", ""), ",", ""))
        ListView1.SelectedItems(0).SubItems(6).Tag = bayar
        ListView1.SelectedItems(0).SubItems(6).Text = nilai_teks(bayar)
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then ListView1.Focus()
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        TextBox7.Text = ListView1.SelectedItems(0).SubItems(5).Text
        TextBox7_Validated(Nothing, Nothing)
    End Sub

    Private Sub simpan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles simpan.Click
        If ComboBox1.Text = "" Then
            MsgBox("Please, Fill Bank Number", MsgBoxStyle.Information, "Information")
            Exit Sub
        End If
        conn.Close()
        If konek_pelengkap() = False Then
            MsgBox("Loss Connection", vbInformation, "Information")
            Exit Sub
        End If
        conn.Open()
        jalankan_sql("delete from entry_collection_item where nomor = @k0 and nomor_lhi = @k1", nomor, TextBox1.Text)
        jalankan_sql("delete from entry_collection where nomor = @k0 and nomor_lhi = @k1", nomor, TextBox1.Text)
        jalankan_sql("insert into entry_collection (nomor,nomor_lhi,lhi_date,spv_code,coordinator_code,verificator_code,collector_code,bank_number,bank_date,status_LHI,note) values (@k0,@k1,@k2,@k3,@k4,@k5,@k6,@k7,@k8,'0',@k9)", nomor, TextBox1.Text, DateTimePicker1.Value.Date, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text, ComboBox1.Text, DateTimePicker2.Value.Date, TextBox6.Text)
        For Each b As ListViewItem In ListView1.Items
            If b.SubItems(6).Tag <> 0 Then
                jalankan_sql("insert into entry_collection_item (nomor,nomor_lhi,customer_code,invoice_number,kwitansi_number,installment,due_date,outstanding,pay,product_code) values (@k0,@k1,@k2,@k3,@k4,@k5,@k6,@k7,@k8,@k9)", nomor, TextBox1.Text, b.SubItems(2).Tag, b.SubItems(1).Tag, b.SubItems(0).Tag, b.SubItems(3).Tag, b.SubItems(4).Tag, b.SubItems(5).Tag, b.SubItems(6).Tag, b.SubItems(7).Tag)
            End If
        Next
        conn.Close()
        logging("save data entry collection [" & TextBox1.Text & "," & ComboBox1.Text & "]")
        Me.Close()
    End Sub

End Class
