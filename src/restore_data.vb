''' <summary>
''' Full restore of the file backup_data writes (BackUpDataBase.sql, made by mysqldump with
''' --databases direct_selling): the file goes to the mysql client next to the program, as
''' backup_data runs mysqldump and repair_database mysqlcheck, on the server and with the user of
''' the connection file. After a successful restore Menu_Utama.RestoreData.Tag is "1", so the menu
''' closes and the user signs in again.
''' </summary>
Public Class restore_data

    Private Sub restore_data_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = ""
        Button3.Enabled = Split(Menu_Utama.RestoreData.Tag, "|")(0) <> "0"
        logging("Open form of restore")
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then TextBox1.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        If IO.File.Exists(TextBox1.Text) = False Then
            MsgBox("Please check the file", MsgBoxStyle.Information, "Konfirmasi Data")
            Exit Sub
        End If
        If konek_pelengkap() = False Then
            MsgBox("Restore Failed, Please check server connection", MsgBoxStyle.Information, "Konfirmasi Data")
            logging("Restore Database [Failed]")
            Exit Sub
        End If
        Dim f() As String = Split(baca_file_koneksi("vndlnx.dll"), "|")
        Dim processInfo As New ProcessStartInfo(App_Path() & "mysql.exe", "--user=" & f(2) & " --password=" & f(3) & " --host=" & f(1) & " --port=" & f(4))
        processInfo.UseShellExecute = False
        processInfo.RedirectStandardInput = True
        processInfo.CreateNoWindow = True
        Dim wait As New Class_splash
        wait.ShowWaitScreen("Please Wait ")
        Dim hasil As Integer
        Using proses As Process = Process.Start(processInfo)
            Using berkas As IO.FileStream = IO.File.OpenRead(TextBox1.Text)
                berkas.CopyTo(proses.StandardInput.BaseStream)
            End Using
            ' Closing standard input ends the dump, so mysql finishes and exits.
            proses.StandardInput.Close()
            proses.WaitForExit()
            hasil = proses.ExitCode
        End Using
        wait.CloseWaitScreen()
        wait = Nothing
        If hasil = 0 Then
            MsgBox("Restore Database Success", MsgBoxStyle.Information, "Konfirmasi Data")
            logging("Restore database [Success]")
            Menu_Utama.RestoreData.Tag = "1"
            Me.Close()
        Else
            MsgBox("Restore Failed, Please check the file", MsgBoxStyle.Information, "Konfirmasi Data")
            logging("Restore Database [Failed]")
        End If
    End Sub

End Class
