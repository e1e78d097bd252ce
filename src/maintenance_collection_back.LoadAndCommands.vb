Partial Public Class maintenance_collection_back
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The list: the assignments done here (the log_admin rows simpan writes), searched on the
    ''' ComboBox14 field with TextBox33.
    ''' </summary>
    Private Sub isi_daftar()
        Dim kolom As String = If(ComboBox14.Text = "Description", "note", "action")
        isi_listview(ListView1, "select tanggal as `Date`, admin_id as `User`, action as `Action Type`, note as `Description` from log_admin where action like 'collector assignment%' and " & kolom & " like @k0 order by tanggal desc", {"%" & TextBox33.Text & "%"})
        ListView1.Columns(2).Width = 400
        ToolStripLabel4.Text = ListView1.Items.Count & " dari " & ListView1.Items.Count
    End Sub

    ''' <summary>
    ''' The "..." lookups of the customer side, as those of the switch side: list_data over sql,
    ''' whose values are the SPV code (@k0) and the province and kabupaten codes (@k1, @k2).
    ''' Gives "code|name", or "" when nothing was chosen.
    ''' </summary>
    Private Function pilih(ByVal judul As String, ByVal sql As String) As String
        Dim f As New list_data
        f.Text = judul
        f.Label155.Text = "List Of Data"
        isi_listview(f.ListView1, sql, {ComboBox3.Text, ComboBox1.Tag & "", ComboBox2.Tag & ""})
        f.ListView1.Tag = "25|75"
        f.ShowDialog()
        Return f.value
    End Function

    Private Sub maintenance_collection_back_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBox14.Text = "Action Type"
        RadioButton1.Checked = True
        Panel1.Visible = False
        Panel3.Visible = False
        For Each b As ToolStripItem In {first1, previous1, next1, last1}
            b.Enabled = False
        Next
        tambah.Enabled = Split(Menu_Utama.ButtonItem89.Tag, "|")(0) <> "0"
        hapus.Enabled = Split(Menu_Utama.ButtonItem89.Tag, "|")(2) <> "0"
        cetak.Enabled = Split(Menu_Utama.ButtonItem89.Tag, "|")(3) <> "0"
        isi_daftar()
        logging("Open form of collector assignment")
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim v As String = pilih("Master SPV", "select spv_code as `SPV Code`, spv_name as `SPV Name` from operation_spv order by spv_code")
        If v = "" Then Exit Sub
        ComboBox3.Text = Split(v, "|")(0)
        Label9.Text = Split(v, "|")(1)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim v As String = pilih("Master Province", "select kode_provinsi as `Province Code`, nama_provinsi as `Province Name` from master_provinsi order by nama_provinsi")
        If v = "" Then Exit Sub
        ComboBox1.Text = Split(v, "|")(1)
        ComboBox1.Tag = Split(v, "|")(0)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim v As String = pilih("Master Kabupaten", "select kode_kabupaten as `Kabupaten Code`, nama_kabupaten as `Kabupaten Name` from master_kabupaten where kode_provinsi = @k1 order by nama_kabupaten")
        If v = "" Then Exit Sub
        ComboBox2.Text = Split(v, "|")(1)
        ComboBox2.Tag = Split(v, "|")(0)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim v As String = pilih("Master Coordinator", "select kode_coordinator as `Coordinator Code`, nama_coordinator as `Coordinator Name` from operation_coordinator where kode_spv = @k0 and kode_provinsi = @k1 and kode_kabupaten = @k2 order by kode_coordinator")
        If v = "" Then Exit Sub
        ComboBox4.Text = Split(v, "|")(0)
        Label14.Text = Split(v, "|")(1)
    End Sub

    Private Sub tambah_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tambah.Click
        Panel1.Visible = True
        ListView1.Enabled = False
    End Sub

    Private Sub batal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles batal.Click
        Panel1.Visible = False
        ListView1.Enabled = True
    End Sub

    ''' <summary>
    ''' Hands the open instalments (billing_detail with a balance) to the new collector, with his SPV
    ''' and coordinator: those of the customer (By Customer Code) or all of the old collector
    ''' (Switch Collector). The collection of those kwitansi is then entered and posted under him.
    ''' </summary>
    Private Sub simpan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles simpan.Click
        Dim catatan As String
        conn.Close()
        If konek_database() = False Then
            MsgBox("Loss Connection", vbInformation, "Information")
            Exit Sub
        End If
        If RadioButton1.Checked Then
            If ComboBox6.Text = "" Or ComboBox5.Text = "" Then
                MsgBox("Please, Fill Customer Code and Collector", MsgBoxStyle.Information, "Information")
                Exit Sub
            End If
            conn.Open()
            jalankan_sql("update billing_detail set collector_code = @k0, spv_code = @k1, coordinator_code = @k2 where customer_code = @k3 and balance <> 0", ComboBox5.Text, ComboBox3.Text, ComboBox4.Text, ComboBox6.Text)
            catatan = "customer " & ComboBox6.Text & " to " & ComboBox5.Text
        Else
            If ComboBox11.Text = "" Or ComboBox17.Text = "" Then
                MsgBox("Please, Fill Old Collector and New Collector", MsgBoxStyle.Information, "Information")
                Exit Sub
            End If
            conn.Open()
            jalankan_sql("update billing_detail set collector_code = @k0, spv_code = @k1, coordinator_code = @k2 where collector_code = @k3 and balance <> 0", ComboBox17.Text, ComboBox12.Text, ComboBox16.Text, ComboBox11.Text)
            catatan = "collector " & ComboBox11.Text & " to " & ComboBox17.Text
        End If
        conn.Close()
        logging("collector assignment [" & catatan & "]")
        Panel1.Visible = False
        ListView1.Enabled = True
        isi_daftar()
        MsgBox("Done", MsgBoxStyle.Information, "Information")
    End Sub

    Private Sub hapus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hapus.Click
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        If MsgBox("Are you sure this record will be deleted?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Information") = vbNo Then Exit Sub
        conn.Close()
        If konek_database() = False Then Exit Sub
        conn.Open()
        jalankan_sql("delete from log_admin where tanggal = @k0 and action = @k1", ListView1.SelectedItems(0).SubItems(0).Tag, ListView1.SelectedItems(0).SubItems(2).Text)
        conn.Close()
        isi_daftar()
    End Sub

    Private Sub cetak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cetak.Click
        form_cetak.Tag = "Print Of Collector Assignment|" & App_Path() & "maintenance_collection_cetak.rpt|{log_admin.action} like 'collector assignment*'|3"
        form_cetak.ShowDialog()
    End Sub

    Private Sub refresh1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refresh1.Click
        TextBox33.Text = ""
        isi_daftar()
    End Sub

    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        Panel3.Visible = True
        ButtonX1.Visible = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Panel3.Visible = False
        ButtonX1.Visible = True
        TextBox33.Text = ""
        isi_daftar()
    End Sub

    Private Sub Cari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cari.Click
        isi_daftar()
    End Sub

    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then isi_daftar()
    End Sub

    Private Sub keluar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles keluar.Click
        Me.Close()
    End Sub

End Class
