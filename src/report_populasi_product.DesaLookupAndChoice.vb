' Lets the user pick a desa from a modal list filtered by the province, kabupaten and kecamatan
' codes held in the Tags of ComboBox8, ComboBox7 and ComboBox6, then copies the chosen desa name
' and code into ComboBox4. The shared connect.conn is closed, reopened for the query and closed
' again. A second handler uses Button6's caption as a two-state switch between two sets of filter
' controls.
Imports MySql.Data.MySqlClient

Partial Public Class report_populasi_product
    Inherits System.Windows.Forms.Form

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Opening an already open MySqlConnection throws, so the shared connection is closed first
        ' in case another handler left it open.
        Call connect.conn.Close()
        Dim con As MySqlCommand
        Dim query As String
        Dim i As Integer
        Dim reader As MySqlDataReader
        Dim form As New list_data
        form.Text = "Master Desa"
        form.Label155.Text = "List Of Data"
        form.ListView1.Columns.Clear()
        form.ListView1.View = View.Details
        form.ListView1.GridLines = True
        form.ListView1.Scrollable = True
        form.ListView1.FullRowSelect = True
        form.ListView1.Columns.Add("Province Code", pengaturan1(10), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Province Name", pengaturan1(15), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Kabupaten Code", pengaturan1(10), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Kabupaten Name", pengaturan1(15), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Kecamatan Code", pengaturan1(10), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Kecamatan Name", pengaturan1(15), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Desa Code", pengaturan1(10), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Desa Name", pengaturan1(15), HorizontalAlignment.Left)
        form.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        form.ListView1.Items.Clear()
        ' The Tag repeats, in column order, the width arguments passed to pengaturan1 above.
        form.ListView1.Tag = "10|15|10|15|10|15|10|15"
        connect.conn.Open()
        ' Only desa rows matching all three codes are returned. The codes come from the combo
        ' boxes' Tags, not their visible text.
        query = "select *from master_desa where kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten and kode_kecamatan = @kode_kecamatan"
        con = New MySqlCommand(query, connect.conn)
        con.Parameters.AddWithValue("@kode_provinsi", Convert.ToString(ComboBox8.Tag))
        con.Parameters.AddWithValue("@kode_kabupaten", Convert.ToString(ComboBox7.Tag))
        con.Parameters.AddWithValue("@kode_kecamatan", Convert.ToString(ComboBox6.Tag))
        reader = con.ExecuteReader
        i = 0
        While reader.Read
            item = form.ListView1.Items.Add(reader.GetString("kode_provinsi"))
            ' The province, kabupaten and kecamatan name columns take the second pipe-separated
            ' field of each detail lookup's result.
            item.SubItems.Add(Split(province_detail1(reader.GetString("kode_provinsi")), "|")(1))
            item.SubItems.Add(reader.GetString("kode_kabupaten"))
            item.SubItems.Add(Split(kabupaten_detail1(reader.GetString("kode_provinsi"), reader.GetString("kode_kabupaten")), "|")(1))
            item.SubItems.Add(reader.GetString("kode_kecamatan"))
            item.SubItems.Add(Split(kecamatan_detail1(reader.GetString("kode_provinsi"), reader.GetString("kode_kabupaten"), reader.GetString("kode_kecamatan")), "|")(1))
            item.SubItems.Add(reader.GetString("kode_desa"))
            item.SubItems.Add(reader.GetString("nama_desa"))
            ' Items(i) is the row just added, because the list was cleared above and i counts the
            ' added rows from zero. The row's Tag keeps the record's nomor.
            form.ListView1.Items(i).Tag = reader.GetString("nomor")
            ' Rows alternate colours. Row 0 is light blue, row 1 white, row 2 light blue again.
            If i Mod 2 = 0 Then
                form.ListView1.Items(i).BackColor = System.Drawing.Color.FromArgb(223, 237, 254)
            Else
                form.ListView1.Items(i).BackColor = Color.White
            End If
            i = i + 1
        End While
        reader.Close()
        con.Dispose()
        Call connect.conn.Close()
        ' This reads as (Count = 0) = False, so the first row is preselected only when the list is
        ' not empty.
        If form.ListView1.Items.Count = 0 = False Then
            form.ListView1.Items(0).Selected = True
        End If
        form.ShowDialog()
        ' An empty value means nothing was chosen, and ComboBox4 is left as it was. Fields 7 and 6
        ' line up with the Desa Name and Desa Code columns.
        If form.value = "" = False Then
            ComboBox4.Text = Split(form.value, "|")(7)
            ComboBox4.Tag = Split(form.value, "|")(6)
        End If
    End Sub

    Private Sub ToolStripComboBox1_Click(sender As Object, e As EventArgs) Handles ToolStripComboBox1.Click
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The caption holds the current mode. Each click shows one group of controls, hides the
        ' other and flips the caption, so the next click reverses it.
        Select Case Button6.Text
            Case "Choice 1"
                Label1.Visible = True
                Label6.Visible = True
                Label7.Visible = True
                TextBox3.Visible = True
                ComboBox2.Visible = True
                ComboBox3.Visible = True

                ' klo yg ni invisible
                Label12.Visible = False
                DateTimePicker1.Visible = False
                DateTimePicker2.Visible = False
                Label11.Visible = False

                Button6.Text = "Choice 2"
            ' This is the mirror of the first case: the text and combo inputs are hidden and the
            ' date range pickers are shown.
            Case "Choice 2"
                Label1.Visible = False
                Label6.Visible = False
                Label7.Visible = False
                TextBox3.Visible = False
                ComboBox2.Visible = False
                ComboBox3.Visible = False

                ' klo yg ni  visible
                Label12.Visible = True
                DateTimePicker1.Visible = True
                DateTimePicker2.Visible = True
                Label11.Visible = True

                Button6.Text = "Choice 1"
        End Select
    End Sub
End Class
