''' <summary>
''' Supervisor key for a guarded action. It shows a new request code each time it opens; the Keygen
''' screen (generate) turns that code into the key with connect.EncryptString(Mid(code, 4)).
''' value is "1" only when that key is typed; closing the dialog leaves it empty.
''' </summary>
Public Class generate_activate
    Public value As String = ""

    Private Sub generate_activate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = "REQ" & Format(New Random().Next(0, 100000000), "00000000")
        TextBox2.Text = ""
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Trim(TextBox2.Text) = connect.EncryptString(Mid(TextBox1.Text, 4)) Then
            value = "1"
            Me.Close()
        Else
            MsgBox("Sorry, Key Code is wrong", MsgBoxStyle.Information, "Information")
            TextBox2.Text = ""
            TextBox2.Focus()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
