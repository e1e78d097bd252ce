''' <summary>
''' Entry of a collection result sheet (LHI), opened by entry_lembar_hasil_inkaso through its
''' default instance with Tag "tambah|" or "edit|nomor". The sheet lists the open kwitansi of its
''' collector; saving writes entry_lembar_hasil_inkaso (status_LHI '0', nomor = branch-counter
''' from master_cabang.lhi) and one entry_lembar_hasil_inkaso_item row per kwitansi with its
''' outstanding. customer_list and lhi_list read ListView1 in their "entry_lembar_hasil_inkaso" mode.
''' </summary>
Public Class entry_lembar_hasil_inkaso_item
    Inherits lembar_kwitansi

    ''' <summary>
    ''' nomor of the sheet being edited, "" for a new one.
    ''' </summary>
    Dim nomor As String
    Dim kode_branc As String

    Sub New()
        Text = "Lembar Hasil Inkaso"
        Panel1.Visible = False
        Panel3.Height = 100
    End Sub

    Private Sub entry_lembar_hasil_inkaso_item_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        nomor = ""
        TextBox1.Text = ""
        If Split(Me.Tag, "|")(0) = "edit" Then
            nomor = Split(Me.Tag, "|")(1)
            kode_branc = Split(nomor, "-")(0)
            baca_kepala("entry_lembar_hasil_inkaso", nomor)
            isi_kwitansi("", nomor)
        ElseIf Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Dim pcab As New pilihan_cabang
            pcab.ShowDialog()
            kode_branc = pcab.value_branc
            pcab.value_branc = ""
            If kode_branc = "" Then Me.Close()
        Else
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        isi_kwitansi("", nomor)
    End Sub

    Private Sub simpan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles simpan.Click
        If TextBox1.Text = "" Or Label7.Text = "" Then
            MsgBox("Please, Fill LHI Number and Collector code", MsgBoxStyle.Information, "Information")
            Exit Sub
        End If
        conn.Close()
        If konek_pelengkap() = False Then
            MsgBox("Loss Connection", vbInformation, "Information")
            Exit Sub
        End If
        conn.Open()
        If jalankan_sql("select count(*) from entry_lembar_hasil_inkaso where nomor_lhi = @k0 and nomor <> @k1", TextBox1.Text, nomor) <> 0 Then
            conn.Close()
            MsgBox(TextBox1.Text & " number LHI already exist", MsgBoxStyle.Information, "Information")
            Exit Sub
        End If
        If nomor = "" Then
            Dim urut As Integer = Val(Split(couter_inv_kui2(kode_branc), "|")(2)) + 1
            nomor = kode_branc & "-" & format_nomor_urut2(urut)
            jalankan_sql("update master_cabang set lhi = @k0 where kode_cabang = @k1", urut, kode_branc)
        End If
        jalankan_sql("delete from entry_lembar_hasil_inkaso_item where nomor = @k0", nomor)
        jalankan_sql("delete from entry_lembar_hasil_inkaso where nomor = @k0", nomor)
        jalankan_sql("insert into entry_lembar_hasil_inkaso (nomor,nomor_lhi,lhi_date,spv_code,coordinator_code,verificator_code,collector_code,status_LHI) values (@k0,@k1,@k2,@k3,@k4,@k5,@k6,'0')", nomor, TextBox1.Text, DateTimePicker1.Value.Date, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text)
        For Each baris As ListViewItem In ListView1.Items
            jalankan_sql("insert into entry_lembar_hasil_inkaso_item (nomor,nomor_lhi,outstanding) values (@k0,@k1,@k2)", nomor, TextBox1.Text, baris.SubItems(5).Tag)
        Next
        conn.Close()
        logging("save data entry lembar hasil inkaso [" & TextBox1.Text & "," & TextBox5.Text & "]")
        Me.Close()
    End Sub

End Class
