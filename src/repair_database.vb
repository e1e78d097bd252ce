Imports MySql.Data.MySqlClient

''' <summary>
''' Runs mysqlcheck in repair mode (-r) on the direct_selling database, using the credentials from
''' the connection file.
''' </summary>
Public Class repair_database
    ''' <summary>
    ''' Filled by konek_database. Button3_Click reads them only after that returns True.
    ''' </summary>
    Dim username_lokal, password_lokal, server_lokal, port_lokal As String
    Dim kode_branc As String

    ''' <summary>
    ''' BaseDirectory ends with a separator, so a file name can be appended directly.
    ''' </summary>
    Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then

            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                Dim host, user, paswd, port As String
                host = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                user = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                paswd = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)

                username_lokal = user
                password_lokal = paswd
                server_lokal = host
                port_lokal = port

                If connect_database1(host, user, paswd, port) = True Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            Return False

        End If
    End Function


    ''' <summary>
    ''' If field 0 of the pipe-separated tag is "0", Repair is disabled. The function always returns
    ''' True.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(CStr(Menu_Utama.ButtonItem36.Tag), "|")(0) = "0" Then

            Button3.Enabled = False
        Else
            Button3.Enabled = True
        End If
        Return True
    End Function

    ''' <summary>
    ''' Wraps the value in double quotes and escapes inner quotes so it stays one argument. For
    ''' example, a"b becomes "a\"b".
    ''' </summary>
    Private Function quote_arg(ByVal value As String) As String
        Return """" & Replace(value, """", "\""") & """"
    End Function

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If konek_database() = True Then
            Dim wait_screen As New Class_splash
            wait_screen.ShowWaitScreen("Please Wait ")
            Dim prosesKu As New ProcessStartInfo
            prosesKu.FileName = App_Path() & "mysqlcheck.exe"
            prosesKu.Arguments = "--user=" & quote_arg(username_lokal) & " --password=" & quote_arg(password_lokal) & " --host=" & quote_arg(server_lokal) & " --port=" & quote_arg(port_lokal) & " --databases direct_selling -r "
            prosesKu.WindowStyle = ProcessWindowStyle.Normal
            Dim repair As Process = System.Diagnostics.Process.Start(prosesKu)

            ' Waits for the mysqlcheck started here only; a non-zero exit code of it is reported
            ' as a failed repair.
            repair.WaitForExit()
            wait_screen.CloseWaitScreen()
            wait_screen = Nothing
            If repair.ExitCode <> 0 Then
                MsgBox("Repair Database Failed", MsgBoxStyle.Information, "Konfirmasi Data")
                logging("Repair Database [Failed]")
                Exit Sub
            End If

            MsgBox("Repair Database Success", MsgBoxStyle.Information, "Konfirmasi Data")
            logging("Repair Database [Success]")
            Me.Close() ' ends ShowDialog: Mono leaves the menu disabled after a bare Dispose
            Me.Dispose()

        Else
            MsgBox("Repair Database Failed, Please check server connection", MsgBoxStyle.Information, "Konfirmasi Data")
            logging("Export Database [Failed]")
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close() ' ends ShowDialog: Mono leaves the menu disabled after a bare Dispose
        Me.Dispose()
    End Sub

    Private Sub backup_data_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        autorisasi_user()

        logging("Open form of repair database")
    End Sub

    ''' <summary>
    ''' Case-sensitive prefix match on the process name, which carries no .exe extension.
    ''' </summary>
    Public Function IsProcessRunning(ByVal name As String) As Boolean

        'go through all running processes on the computer
        For Each clsProcess As Process In Process.GetProcesses()

            'the name is given without the .exe extension
            Try
                If clsProcess.ProcessName.StartsWith(name) Then

                    'a matching process is running
                    Return True
                End If
            Catch ex As InvalidOperationException
                ' Under Mono a process that ends after GetProcesses has no name to read (Windows keeps it in the list).
            End Try
        Next

        'otherwise we return a false
        Return False

    End Function

End Class
