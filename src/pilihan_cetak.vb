Public Class pilihan_cetak
    ''' <summary>
    ''' "1", "2" or "3" for the checked radio button; stays empty if the dialog closes without OK.
    ''' </summary>
    Public value As String = ""

    Private Sub pilihan_cetak_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.RadioButton1.Checked = True
    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        If Me.RadioButton1.Checked = True Then
            value = "1"
        ElseIf Me.RadioButton2.Checked = True Then
            value = "2"
        ElseIf Me.RadioButton3.Checked = True Then
            value = "3"
        End If
        Me.Close()
    End Sub
End Class
