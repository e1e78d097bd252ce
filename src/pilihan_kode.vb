''' <summary>
''' The "..." lookups of the post verification order and actual of sales entry screens: the code
''' and name rows of one query in list_data, the chosen code to a combo and its name to a label.
''' </summary>
Module pilihan_kode

    Sub pilih_kode(ByVal judul As String, ByVal sql As String, ByVal kotak As ComboBox, ByVal keterangan As Label)
        Dim list_data1 As New list_data
        list_data1.Text = judul
        list_data1.Label155.Text = "List Of Data"
        isi_listview(list_data1.ListView1, sql, {})
        list_data1.ListView1.Tag = "25|75"
        If list_data1.ListView1.Items.Count <> 0 Then list_data1.ListView1.Items(0).Selected = True
        list_data1.ShowDialog()
        If list_data1.value <> "" Then
            kotak.Text = Split(list_data1.value, "|")(0)
            keterangan.Text = Split(list_data1.value, "|")(1)
        End If
    End Sub

End Module
