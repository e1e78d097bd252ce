''' <summary>
''' Connection settings, shown by LoginForm when the database cannot be reached and from the menu
''' Setting > Database Connection. Connect tries host, user, password and port with connect_database1
''' and, when they work, writes them to vndlnx.dll in the program folder (field 0 kept as it was).
''' hasil_koneksi as LoginForm reads it: "1" connected, "2" quit (Exit), "0" closed otherwise (try again).
''' </summary>
Public Class connect_database
    Public hasil_koneksi As String = "0"

    Private Sub connect_database_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim isi As String = baca_file_koneksi("vndlnx.dll")
        If isi <> "rusak" Then
            TextBox1.Text = Split(isi, "|")(1)
            TextBox2.Text = Split(isi, "|")(2)
            TextBox3.Text = Split(isi, "|")(3)
            TextBox4.Text = Trim(Split(isi, "|")(4))
        Else
            TextBox4.Text = "3306"
        End If
    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        If connect_database1(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text) = False Then
            MsgBox("Sorry, Database Have not Connected", MsgBoxStyle.Information, "Information")
            Exit Sub
        End If
        Dim isi As String = baca_file_koneksi("vndlnx.dll")
        Dim field0 As String = ""
        If isi <> "rusak" Then field0 = Split(isi, "|")(0)
        Try
            IO.File.WriteAllText(App_Path() & "vndlnx.dll", field0 & "|" & TextBox1.Text & "|" & TextBox2.Text & "|" & TextBox3.Text & "|" & TextBox4.Text)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Information")
            Exit Sub
        End Try
        hasil_koneksi = "1"
        Me.Close()
    End Sub

    Private Sub batal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles batal.Click
        hasil_koneksi = "2"
        Me.Close()
    End Sub
End Class
