Public Class pilihan_cetak_sort_aja
    ''' <summary>
    ''' The chosen ComboBox1 text, empty if the dialog closes without OK; value_sort_option is "1" for
    ''' ascending and "2" for descending (form_cetak sorts descending on anything but "1").
    ''' </summary>
    Public value_sort_field As String = ""
    Public value_sort_option As String = ""

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        value_sort_field = ComboBox1.Text
        If RadioButton1.Checked = True Then
            value_sort_option = "1"
        Else
            value_sort_option = "2"
        End If
        Me.Close()
    End Sub
End Class
