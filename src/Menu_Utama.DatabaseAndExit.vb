' Connects to MySQL using a stored connection setting, and handles the ways of leaving the main
' menu form. konek_database checks and reads the setting through cek_file_koneksi and
' baca_file_koneksi, splits it into fields and passes them to connect_database1. The exit button,
' and a restore that sets the button's Tag, dispose this form and return to LoginForm with its
' credential boxes cleared. Closing the form asks for confirmation, then logs and ends the
' process.
Imports DevComponents.DotNetBar
Imports MySql.Data.MySqlClient


Partial Public Class Menu_Utama
    Inherits System.Windows.Forms.Form

    Public Function konek_database() As Boolean
        Dim server, username, password, port As String

        If cek_file_koneksi("vndlnx.dll") = True Then
            ' A setting read back as "rusak" returns False before any field is split.
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' The setting holds pipe-separated fields; index 0 is skipped and fields 1 to 4
                ' are server, user, password and port, e.g. "?|localhost|user|pass|3306".
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                ' The result of connect_database1 is passed straight back to the caller.
                If connect_database1(server, username, password, port) = True Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            Return False
        End If
    End Function



    Private Sub ButtonItem38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem38.Click

        logging("Exit Program")

        Me.Dispose()


        ' Once this form is disposed, the login form is shown again with blank credentials and the
        ' cursor in the username box.
        LoginForm.Visible = True
        LoginForm.UsernameTextBox.Text = ""
        LoginForm.PasswordTextBox.Text = ""
        LoginForm.UsernameTextBox.Focus()
        LoginForm.Tag = "x"

    End Sub

    Private Sub RestoreData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreData.Click
        restore_data.ShowDialog()

        ' Only a Tag of "1" after the dialog closes sends the user back to login; any other value
        ' keeps the menu open.
        If RestoreData.Tag = "1" Then
            Me.Dispose()
            LoginForm.Visible = True

            LoginForm.UsernameTextBox.Text = ""
            LoginForm.PasswordTextBox.Text = ""
        End If

    End Sub

    Private Sub Menu_Utama_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' End stops the whole process right after logging, so nothing else runs after this
        ' handler.
        logging("Exit Program")

        End

    End Sub

    Private Sub Menu_Utama_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim jawab As Integer

        jawab = MessageBox.Show("Are you sure to close this application?", "Close", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If jawab = vbYes Then


        Else

            ' Any answer other than Yes cancels the close and keeps the menu open.
            e.Cancel = True


        End If
    End Sub

End Class
