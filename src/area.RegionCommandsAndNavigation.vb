Partial Public Class area
    Inherits System.Windows.Forms.Form

    Dim button As Byte
    Dim id As Integer
    Dim cek_valid As Boolean
    Dim limit_awal As Integer = 0
    Dim limit_akhir As Integer = 1
    Dim jumlah_record As Integer = 0
    Dim interval As Integer = 100
    Dim commandsql_umum As String
    Dim commandsql_umumqount As String
    Private m_SortingColumn As ColumnHeader
    Dim kata_cari As String = ""
    ' The region levels of ComboBox1 to ComboBox4: master_<level>, kode_<level>, nama_<level>.
    Dim wilayah() As String = {"provinsi", "kabupaten", "kecamatan", "desa"}

    Public Function pengaturan1(ByVal persen As Integer) As Integer
        Return Int(list_data.ListView1.Width * persen / 100)
    End Function

    Private Function combo(ByVal n As Integer) As ComboBox
        Return New ComboBox() {ComboBox1, ComboBox2, ComboBox3, ComboBox4}(n)
    End Function

    ''' <summary>
    ''' Code and name of the rows of region level n under the codes held in the Tags of the levels
    ''' above it; with nama, only the row of that name.
    ''' </summary>
    Private Function daftar_wilayah(ByVal n As Integer, Optional ByVal nama As String = Nothing) As List(Of String())
        Dim hasil As New List(Of String())
        Dim cmd As New MySqlCommand("", conn)
        Dim q As String = "select kode_" & wilayah(n) & ", nama_" & wilayah(n) & " from master_" & wilayah(n) & " where 1 = 1"
        For i = 0 To n - 1
            q = q & " and kode_" & wilayah(i) & " = @k" & i
            cmd.Parameters.AddWithValue("@k" & i, "" & combo(i).Tag)
        Next
        If nama IsNot Nothing Then
            q = q & " and nama_" & wilayah(n) & " = @nama"
            cmd.Parameters.AddWithValue("@nama", nama)
        End If
        cmd.CommandText = q & " order by nama_" & wilayah(n) & " asc"
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            Dim r As MySqlDataReader = cmd.ExecuteReader
            While r.Read
                hasil.Add(New String() {r.GetString(0), r.GetString(1)})
            End While
            r.Close()
            conn.Close()
        End If
        Return hasil
    End Function

    ''' <summary>
    ''' Takes the name typed or chosen in the combo of level n: its code goes to the Tag and the
    ''' levels below are emptied, the next one refilled. A name not found there clears the combo.
    ''' </summary>
    Private Sub pilih_wilayah(ByVal n As Integer)
        Dim kode As String = ""
        For Each r In daftar_wilayah(n, combo(n).Text)
            kode = r(0)
        Next
        If kode = "" Then combo(n).Text = ""
        If kode = "" Or kode <> "" & combo(n).Tag Then
            combo(n).Tag = kode
            For i = n + 1 To 3
                combo(i).Items.Clear()
                combo(i).Text = ""
                combo(i).Tag = ""
            Next
            If n < 3 And kode <> "" Then
                For Each r In daftar_wilayah(n + 1)
                    combo(n + 1).Items.Add(r(1))
                Next
            End If
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged, ComboBox2.SelectedIndexChanged, ComboBox3.SelectedIndexChanged
        If sender.SelectedIndex >= 0 Then pilih_wilayah(Array.IndexOf(New Object() {ComboBox1, ComboBox2, ComboBox3}, sender))
    End Sub

    Private Sub ComboBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.LostFocus, ComboBox2.LostFocus, ComboBox3.LostFocus, ComboBox4.LostFocus
        If sender.Text <> "" Then pilih_wilayah(Array.IndexOf(New Object() {ComboBox1, ComboBox2, ComboBox3, ComboBox4}, sender))
    End Sub

    Private Sub ComboBox5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.LostFocus
        ' A price list number not in the list reverts to the first one.
        If ComboBox5.Items.Count <> 0 And Not ComboBox5.Items.Contains(ComboBox5.Text) Then ComboBox5.Text = ComboBox5.Items(0)
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress, ComboBox2.KeyPress, ComboBox3.KeyPress, ComboBox4.KeyPress, ComboBox5.KeyPress
        ' "?" opens the combo's list, Enter goes to the next field, a quote is refused.
        Dim n As Integer = Array.IndexOf(New Object() {ComboBox1, ComboBox2, ComboBox3, ComboBox4, ComboBox5}, sender)
        If e.KeyChar = "?"c Then
            Call New Button() {Button2, Button3, Button4, Button5, Button6}(n).PerformClick()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            Call New Control() {ComboBox2, ComboBox3, ComboBox4, ComboBox5, simpan}(n).Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Lookup of level n (province, regency) under the levels above; the pick sets that combo.
    ''' </summary>
    Private Sub pilih_daftar(ByVal n As Integer, ByVal judul As String)
        Dim frm As New list_data
        frm.Text = "Master " & judul
        frm.Label155.Text = "List Of Data"
        frm.ListView1.Columns.Clear()
        frm.ListView1.View = View.Details
        frm.ListView1.GridLines = True
        frm.ListView1.FullRowSelect = True
        frm.ListView1.Columns.Add(judul & " Code", pengaturan1(25), HorizontalAlignment.Left)
        frm.ListView1.Columns.Add(judul & " Name", pengaturan1(75), HorizontalAlignment.Left)
        frm.ListView1.Tag = "25|75"
        For Each r In daftar_wilayah(n)
            frm.ListView1.Items.Add(r(0)).SubItems.Add(r(1))
        Next
        If frm.ListView1.Items.Count <> 0 Then
            frm.ListView1.Items(0).Selected = True
        End If
        frm.ShowDialog()
        If frm.value <> "" Then
            combo(n).Text = Split(frm.value, "|")(1)
            pilih_wilayah(n)
        End If
        frm.Dispose()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        pilih_daftar(0, "Provinsi")
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        pilih_daftar(1, "Kabupaten")
    End Sub

    Private Sub simpan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles simpan.Click
        Select Case button
            Case 1
                pengecekan()
                If cek_valid = False Then
                    Exit Sub
                End If
                ' The area code is the four region codes joined, as area_list searches it.
                TextBox1.Text = ComboBox1.Tag & ComboBox2.Tag & ComboBox3.Tag & ComboBox4.Tag
                execute_commandsql("insert into area (area_code, kode_provinsi, kode_kabupaten, kode_kecamatan, kode_desa, price_list) values (@p0, @p1, @p2, @p3, @p4, @p5)", "insert", "", TextBox1.Text, ComboBox1.Tag, ComboBox2.Tag, ComboBox3.Tag, ComboBox4.Tag, Val(ComboBox5.Text))
                logging("add data area [" & TextBox1.Text & "," & ComboBox5.Text & "]")
            Case 2
                pengecekan()
                If cek_valid = False Then
                    Exit Sub
                End If
                ' On edit the region is locked, so only the price list changes.
                execute_commandsql("update area set price_list = @p0 where nomor = @p1", "update", "", Val(ComboBox5.Text), id)
                logging("edit data area [" & TextBox1.Text & "," & ComboBox5.Text & "] and Old data [" & ListView1.SelectedItems(0).Text & "," & ListView1.SelectedItems(0).SubItems(9).Text & "]")
        End Select
        area_text_kosong()
        area_Active_True()
        refreshall()
        ListView1.Enabled = True
        button = 10
    End Sub

    Private Sub batal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles batal.Click
        button = 10
        area_text_kosong()
        area_Active_True()
        ListView1.Enabled = True
        refreshall()
    End Sub

    Private Sub hapus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hapus.Click
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        If MsgBox("Are you sure this record will be deleted?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Information") = MsgBoxResult.No Then
            Exit Sub
        End If
        ' An area that a prospect still names stays.
        If execute_commandsql("select count(*) from prospect where area_code = @p0", "count", "", ListView1.SelectedItems(0).Text) <> 0 Then
            MsgBox("Record can not be removed, because record still in used", MsgBoxStyle.Information, "Information")
        ElseIf execute_commandsql("delete from area where nomor = @p0", "delete", "", ListView1.SelectedItems(0).Tag) = "done" Then
            logging("delete data area [" & ListView1.SelectedItems(0).Text & "]")
            refreshall()
            MsgBox("Done", MsgBoxStyle.Information, "Information")
        Else
            MsgBox("Record can not be removed", MsgBoxStyle.Information, "Information")
        End If
    End Sub

    ''' <summary>
    ''' First page of every area, the search cleared.
    ''' </summary>
    Public Function refreshall() As Boolean
        limit_awal = 0
        limit_akhir = interval
        ListView1.Clear()
        DataGrid_datafield()
        commandsql_umum = "select * from area order by area_code asc"
        commandsql_umumqount = "select count(*) from area"
        If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") <> "done" Then
            Return False
        End If
        autorisasi_user()
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        Return True
    End Function

    Private Sub refresh1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refresh1.Click
        refreshall()
    End Sub

    Private Sub keluar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles keluar.Click
        Me.Close()
    End Sub

    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        ' The last page starts at the last whole page; a count that is a whole number of pages
        ' shows the last full page.
        limit_awal = 0
        If jumlah_record - interval > 0 Then
            limit_awal = jumlah_record - (jumlah_record Mod interval)
            If limit_awal = jumlah_record Then limit_awal = jumlah_record - interval
        End If
        limit_akhir = jumlah_record
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Search by the field chosen in ComboBox14: the area code, or the name of its province,
    ''' regency, district or village. The pager then pages through what was found.
    ''' </summary>
    Private Sub Cari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cari.Click
        Dim n As Integer = Array.IndexOf(wilayah, LCase(ComboBox14.Text))
        Dim syarat As String = "area_code like @cari"
        If n >= 0 Then
            syarat = "exists (select * from master_" & wilayah(n) & " m where m.nama_" & wilayah(n) & " like @cari"
            For i = 0 To n
                syarat = syarat & " and m.kode_" & wilayah(i) & " = area.kode_" & wilayah(i)
            Next
            syarat = syarat & ")"
        End If
        kata_cari = "%" & TextBox33.Text & "%"
        limit_awal = 0
        limit_akhir = interval
        ListView1.Clear()
        DataGrid_datafield()
        commandsql_umum = "select * from area where " & syarat & " order by area_code asc"
        commandsql_umumqount = "select count(*) from area where " & syarat
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        autorisasi_user()
    End Sub

    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        If e.KeyChar = Chr(13) Then
            Cari_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Runs the search again and prints what it found through form_cetak.
    ''' </summary>
    Private Sub cetak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cetak.Click
        Dim n As Integer = Array.IndexOf(wilayah, LCase(ComboBox14.Text))
        Dim field As String = "{area.area_code}"
        If n >= 0 Then
            field = "{master_" & wilayah(n) & ".nama_" & wilayah(n) & "}"
        End If
        Cari_Click(Nothing, Nothing)
        form_cetak.Tag = "Print Of Master Area|" & App_Path() & "area_cetak.rpt|" & field & " like '*" & Replace(TextBox33.Text, "'", "''") & "*'|1"
        form_cetak.ShowDialog()
    End Sub

    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        Panel3.Visible = True
        ButtonX1.Visible = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Panel3.Visible = False
        ButtonX1.Visible = True
        TextBox33.Text = ""
    End Sub

    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        ' The sorted header carries "> " (ascending) or "< " (descending); a second click on it
        ' turns the order round.
        Dim kolom As ColumnHeader = ListView1.Columns(e.Column)
        Dim urutan As SortOrder = SortOrder.Ascending
        If m_SortingColumn IsNot Nothing Then
            If kolom.Equals(m_SortingColumn) And m_SortingColumn.Text.StartsWith("> ") Then urutan = SortOrder.Descending
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If
        m_SortingColumn = kolom
        If urutan = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If
        ListView1.ListViewItemSorter = New ListViewComparer(e.Column, urutan)
        ListView1.Sort()
        ' Sorted once: a sorter left on the list would re-sort the rows the next query adds, and their
        ' Tags are set by position.
        ListView1.ListViewItemSorter = Nothing
        For i = 0 To ListView1.Items.Count - 1
            If i Mod 2 = 0 Then
                ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items(i).BackColor = Color.White
            End If
        Next
    End Sub
End Class
