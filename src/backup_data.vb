Imports System.IO
Imports System.IO.Packaging
Imports System.Net
Imports MySql.Data.MySqlClient

Public Class backup_data

    Dim username_lokal, password_lokal, server_lokal, port_lokal As String
    ''' <summary>
    ''' Evaluated once, when the form is constructed, from the current day in day-month-year form; a
    ''' form left open past midnight keeps the earlier day's name for both the local zip and the
    ''' uploaded file.
    ''' </summary>
    Dim DatabaseName_zip As String = "Backup-" & Date.Now.ToString("dd-MM-yyyy") & ".zip"
    ''' <summary>
    ''' Initial value (three days back) is overwritten by the cleanup loops in Button4_Click before
    ''' it is ever used.
    ''' </summary>
    Dim databaseName_zip_old As String = "Backup-" & Today.AddDays(-3).ToString("dd-MM-yyyy") & ".zip"
    ''' <summary>
    ''' AppDomain.BaseDirectory normally ends with a path separator, which is why callers append
    ''' "mysqldump.exe" directly.
    ''' </summary>
    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function
    ''' <summary>
    ''' Reads the pipe-separated connection file, keeps server, username, password and port in the
    ''' form's fields, then tries to connect. It returns False when the file is missing, reads as
    ''' "rusak" or the connection fails. The fields are filled before the connect attempt, so they
    ''' hold the file's values even when it returns False.
    ''' </summary>
    Function konek_database() As Boolean

        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                Dim password As String


                ' Field 0 of the file is skipped: for content "a|host|user|pw|3306" this gives
                ' server "host", username "user", password "pw" and port "3306". Fewer than five
                ' fields makes the indexing throw.
                Dim server As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                Dim username As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                Dim port As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                username_lokal = username
                password_lokal = password
                server_lokal = server
                port_lokal = port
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
    ''' <summary>
    ''' The Tag of Menu_Utama.ButtonItem15 holds pipe-separated values; a first field of "0"
    ''' disables the local-only backup button (Button3). Button4 is not affected, and the function
    ''' returns True in both cases.
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem15.Tag, "|")(0) = "0" Then
            Button3.Enabled = False


        Else
            Button3.Enabled = True
        End If
        Return True
    End Function
    ''' <summary>
    ''' The ShowDialog result is not checked; on Cancel SelectedPath keeps its previous value, and
    ''' that value is still copied into TextBox1.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        FolderBrowserDialog1.Description = "Choose folder for place of database file"

        FolderBrowserDialog1.ShowDialog()


        TextBox1.Text = FolderBrowserDialog1.SelectedPath

    End Sub

    ''' <summary>
    ''' Local backup only: dumps the database to BackUpDataBase.sql in the chosen folder. An empty
    ''' TextBox1 does nothing and shows no message.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If TextBox1.Text <> "" Then
            ' Copying the typed text into the dialog matters because the dump path here, and later
            ' AddFileToZip and UploadFtpFileExists, all read FolderBrowserDialog1.SelectedPath
            ' rather than TextBox1.
            FolderBrowserDialog1.SelectedPath = TextBox1.Text
            Dim xMsgInfo As String
            Dim di As New IO.DirectoryInfo(FolderBrowserDialog1.SelectedPath)

            If di.Exists Then
                If konek_database() = True Then

                    Dim processInfo As ProcessStartInfo
                    processInfo = New ProcessStartInfo
                    processInfo.FileName = App_Path() + "mysqldump.exe"

                    ' Host and port come from the fields set by konek_database, and the username
                    ' from the connection file is not used. The quoted -r path allows spaces in
                    ' the folder and overwrites any earlier BackUpDataBase.sql there.
                    processInfo.Arguments = "--user=root --password=YOUR_DB_PASSWORD --host=" & server_lokal & " --port=" & port_lokal & " --databases direct_selling" & " -r " & Chr(34) & FolderBrowserDialog1.SelectedPath & "/BackUpDataBase.sql" & Chr(34)


                    processInfo.WindowStyle = ProcessWindowStyle.Hidden

                    Dim dump As Process = Process.Start(processInfo)
                    Dim wait As New Class_splash
                    wait.ShowWaitScreen("Please Wait ")
                    ' Spins on the UI thread until no running process name starts with
                    ' "mysqldump"; WaitForExit afterwards guarantees the started process has
                    ' ended, so ExitCode can be read.
                    Do While (IsProcessRunning("mysqldump") = True)


                    Loop
                    dump.WaitForExit()
                    wait.CloseWaitScreen()
                    wait = Nothing

                    ' A non-zero mysqldump exit code counts as failure; the form stays open so the
                    ' user can retry.
                    If dump.ExitCode <> 0 Then
                        MsgBox("Backup Database Failed", MsgBoxStyle.Information, "Konfirmasi Data")
                        logging("Backup database [Failed]")
                        Exit Sub
                    End If

                    xMsgInfo = "Backup Database Success"
                    MsgBox(xMsgInfo, MsgBoxStyle.Information, "Konfirmasi Data")
                    logging("Backup database [Success]")
                    ' The form is disposed only after a successful dump; the failure paths leave
                    ' it open.
                    Me.Dispose()
                Else
                    xMsgInfo = "Backup Failed, Please check server connection"
                    MsgBox(xMsgInfo, MsgBoxStyle.Information, "Konfirmasi Data")




                    logging("Backup Database [Failed]")
                End If

            Else
                xMsgInfo = "Please check the folder"
                MsgBox(xMsgInfo, MsgBoxStyle.Information, "Konfirmasi Data")
            End If
        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' The connect result is ignored; the call only fills the connection fields before the button
    ''' state is set.
    ''' </summary>
    Private Sub backup_data_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If konek_database() = True Then

        End If
        autorisasi_user()
        logging("Open form of backup")


    End Sub
    ''' <summary>
    ''' Prefix match on ProcessName, which carries no ".exe" extension, so any process whose name
    ''' begins with the given text counts. It returns at the first match.
    ''' </summary>
    Function IsProcessRunning(ByVal name As String) As Boolean

        For Each clsProcess As Process In Process.GetProcesses()

            Try
                If clsProcess.ProcessName.StartsWith(name) Then
                    Return True

                End If
            Catch ex As InvalidOperationException
                ' Under Mono a process that ends after GetProcesses has no name to read (Windows keeps it in the list).
            End Try

        Next

        Return False
    End Function

    ''' <summary>
    ''' Same dump as Button3, then zips the .sql file, prunes older zips on the FTP server and
    ''' uploads today's zip. The FTP address is read from the database before the folder is even
    ''' checked.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim ftp_ad As String = cek_ftp_address()

        If TextBox1.Text <> "" Then
            FolderBrowserDialog1.SelectedPath = TextBox1.Text
            Dim xMsgInfo As String
            Dim di As New IO.DirectoryInfo(FolderBrowserDialog1.SelectedPath)

            If di.Exists Then
                If konek_database() = True Then

                    Dim processInfo As ProcessStartInfo
                    processInfo = New ProcessStartInfo
                    processInfo.FileName = App_Path() + "mysqldump.exe"

                    processInfo.Arguments = "--user=root --password=YOUR_DB_PASSWORD --host=" & server_lokal & " --port=" & port_lokal & " --databases direct_selling" & " -r " & Chr(34) & FolderBrowserDialog1.SelectedPath & "/BackUpDataBase.sql" & Chr(34)


                    processInfo.WindowStyle = ProcessWindowStyle.Hidden

                    Dim dump As Process = Process.Start(processInfo)
                    Dim wait As New Class_splash
                    wait.ShowWaitScreen("Please Wait ")
                    Do While (IsProcessRunning("mysqldump") = True)


                    Loop
                    dump.WaitForExit()
                    ' Unlike Button3, the wait screen has to be closed explicitly on every early
                    ' exit from here on.
                    If dump.ExitCode <> 0 Then
                        wait.CloseWaitScreen()
                        MsgBox("Backup Database Failed", MsgBoxStyle.Information, "Konfirmasi Data")
                        logging("Backup database [Failed]")
                        Exit Sub
                    End If

                    ' cek_ftp_address always appends "|||", so its result is never empty; it
                    ' equals "|||" exactly when the last ftp_address value read is empty.
                    If ftp_ad = "" Or ftp_ad = "|||" Then
                        wait.CloseWaitScreen()
                        wait = Nothing

                        xMsgInfo = "Backup Database Success, but cannot send to cloud because server down !!!"
                        MsgBox(xMsgInfo, MsgBoxStyle.Information, "Konfirmasi Data")


                        logging("Backup database [Success] , but cannot send to cloud because server down")

                    Else
                        ' Day offset into the past for the cleanup loops below.
                        Dim iii As Integer = 0


                        Dim fileArchive As ArchiveFile = Nothing


                        ' The zip is written to the chosen folder before the server is asked
                        ' anything, so it stays on disk even if the user later declines the
                        ' upload.
                        fileArchive = AddFileToZip(FolderBrowserDialog1.SelectedPath & "\BackUpDataBase.sql")


                        ' After splitting ftp_ad, field 0 is the base URI that the file name is
                        ' appended to, and fields 1 and 2 are the FTP user and password.
                        If CheckIfFtpFileExists(Split(ftp_ad, "|")(0) & DatabaseName_zip, Split(ftp_ad, "|")(1), Split(ftp_ad, "|")(2)) = True Then
                            Dim question As Integer = MsgBox("Data backup di cloud tanggal " + Date.Now.ToString("dd-MM-yyyy") + " sudah ada, apakah mau di ganti backup nya?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Information")
                            ' 7 is the value of MsgBoxResult.No; declining keeps the existing
                            ' cloud copy and skips cleanup and upload.
                            If question = 7 Then
                                wait.CloseWaitScreen()
                                wait = Nothing

                                xMsgInfo = "Backup Database Success, and database not send to cloud !!!"
                                MsgBox(xMsgInfo, MsgBoxStyle.Information, "Konfirmasi Data")


                                logging("Backup database [Success] and database not send to cloud")
                                Exit Sub
                            End If

                            ' With iii = i - 10, i from 7 down to 1 gives offsets -3 through -9,
                            ' so backups 3 to 9 days old are removed. Today's backup and those
                            ' from the previous two days are kept.
                            For i As Integer = 7 To 1 Step -1

                                iii = i - 10
                                databaseName_zip_old = "Backup-" & Today.AddDays(iii).ToString("dd-MM-yyyy") & ".zip"


                                If CheckIfFtpFileExists(Split(ftp_ad, "|")(0) & databaseName_zip_old, Split(ftp_ad, "|")(1), Split(ftp_ad, "|")(2)) = True Then


                                    ' Deletion is attempted only after the existence probe
                                    ' succeeds for that exact name.
                                    DeleteFtpFileExists(Split(ftp_ad, "|")(0) & databaseName_zip_old, Split(ftp_ad, "|")(1), Split(ftp_ad, "|")(2))
                                End If

                            Next

                            ' A Yes answer leads here, uploading under the same name as the copy
                            ' already on the server.
                            If UploadFtpFileExists(Split(ftp_ad, "|")(0) & DatabaseName_zip, Split(ftp_ad, "|")(1), Split(ftp_ad, "|")(2)) = False Then
                                wait.CloseWaitScreen()
                                MsgBox("Backup Database Success, but cannot send to cloud because server down !!!", MsgBoxStyle.Information, "Konfirmasi Data")
                                logging("Backup database [Success] , but cannot send to cloud because server down")
                                Exit Sub
                            End If


                            wait.CloseWaitScreen()
                            wait = Nothing

                            xMsgInfo = "Backup Database Success, and database send to cloud !!!"
                            MsgBox(xMsgInfo, MsgBoxStyle.Information, "Konfirmasi Data")


                            logging("Backup database [Success] and database send to cloud")


                        Else


                            ' Same cleanup as the branch above, used when no backup for today
                            ' exists on the server yet.
                            For i As Integer = 7 To 1 Step -1

                                iii = i - 10
                                databaseName_zip_old = "Backup-" & Today.AddDays(iii).ToString("dd-MM-yyyy") & ".zip"


                                If CheckIfFtpFileExists(Split(ftp_ad, "|")(0) & databaseName_zip_old, Split(ftp_ad, "|")(1), Split(ftp_ad, "|")(2)) = True Then


                                    DeleteFtpFileExists(Split(ftp_ad, "|")(0) & databaseName_zip_old, Split(ftp_ad, "|")(1), Split(ftp_ad, "|")(2))
                                End If

                            Next

                            ' Any failure leaves the form open after showing the message.
                            If UploadFtpFileExists(Split(ftp_ad, "|")(0) & DatabaseName_zip, Split(ftp_ad, "|")(1), Split(ftp_ad, "|")(2)) = False Then
                                wait.CloseWaitScreen()
                                MsgBox("Backup Database Success, but cannot send to cloud because server down !!!", MsgBoxStyle.Information, "Konfirmasi Data")
                                logging("Backup database [Success] , but cannot send to cloud because server down")
                                Exit Sub
                            End If


                            wait.CloseWaitScreen()
                            wait = Nothing

                            xMsgInfo = "Backup Database Success, and database send to cloud !!!"
                            MsgBox(xMsgInfo, MsgBoxStyle.Information, "Konfirmasi Data")


                            logging("Backup database [Success] and database send to cloud")


                        End If


                    End If
                    ' Reached after a successful upload or after the no-FTP-address message;
                    ' declined and failed uploads exit earlier, leaving the form open.
                    Me.Dispose()

                Else
                    xMsgInfo = "Backup Failed, Please check server connection"
                    MsgBox(xMsgInfo, MsgBoxStyle.Information, "Konfirmasi Data")




                    logging("Backup Database [Failed]")
                End If

            Else
                xMsgInfo = "Please check the folder"
                MsgBox(xMsgInfo, MsgBoxStyle.Information, "Konfirmasi Data")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the FTP SIZE command as an existence probe: a response means the file is there.
    ''' </summary>
    Function CheckIfFtpFileExists(ByVal fileUri As String, ByVal user1 As String, ByVal password1 As String) As Boolean
        ' Get the object used to communicate with the server.
        Dim request As FtpWebRequest = WebRequest.Create(fileUri)

        ' To authenticate the client, the username and password of an FTP account with access rights 
        ' to objects on the server are supplied to the FTP request. 
        request.Credentials = New NetworkCredential(user1, password1)
        request.Method = WebRequestMethods.Ftp.GetFileSize
        Try
            Dim response As FtpWebResponse = request.GetResponse
        Catch ex As WebException
            ' Only a size from the server shows the file is there: "file unavailable", a refused
            ' login or a server that does not answer (no response at all) leave it not found.
            Return False
        End Try

        ' Reached only when GetResponse returned without a WebException.
        Return True

    End Function

    ''' <summary>
    ''' Packs one file into DatabaseName_zip in the chosen folder and returns an ArchiveFile
    ''' describing it. The old zip is deleted first so OpenOrCreate starts from an empty package;
    ''' otherwise CreatePart would throw for a part name already present.
    ''' </summary>
    Private Function AddFileToZip(ByVal filePath As String, Optional ByVal uri As String = "") As ArchiveFile

        If System.IO.File.Exists(FolderBrowserDialog1.SelectedPath & "\" & DatabaseName_zip) Then
            File.Delete(FolderBrowserDialog1.SelectedPath & "\" & DatabaseName_zip)
        Else

        End If
        Dim Fichier As New ArchiveFile(filePath)

        'Creation de l'archive 
        Dim package As System.IO.Packaging.Package = System.IO.Packaging.ZipPackage.Open(FolderBrowserDialog1.SelectedPath & "\" & DatabaseName_zip, FileMode.OpenOrCreate, FileAccess.ReadWrite)
        If uri <> "" Then
            uri = uri.Replace("\", "/")
        Else
            ' Without a uri argument, which no caller passes, the part name is the file name with
            ' spaces turned to underscores: "/BackUpDataBase.sql".
            uri = "/" + System.IO.Path.GetFileName(filePath)
            uri = uri.Replace(" ", "_")
        End If

        Dim partUriDoc As New System.Uri(uri, UriKind.Relative)
        'Transformation en System.Uri de l'url relative du document zipee

        Dim mimeType As String = System.Net.Mime.MediaTypeNames.Application.Zip
        Dim packagePart As System.IO.Packaging.PackagePart = package.CreatePart(partUriDoc, mimeType, System.IO.Packaging.CompressionOption.Normal)

        Dim byteArray() As Byte = System.IO.File.ReadAllBytes(filePath)
        ' The package's Modified property is taken from the ArchiveFile built from the source
        ' path.
        packagePart.Package.PackageProperties.Modified = Fichier.Modified
        packagePart.GetStream().Write(byteArray, 0, byteArray.Length)


        Fichier.Uri = uri


        ' Closing flushes the part and writes the zip to disk; UploadFtpFileExists reads the file
        ' afterwards, so this must happen first.
        package.Close()
        Return Fichier
    End Function


    ''' <summary>
    ''' Reads every row of master_login, keeping only the last row's ftp_address. The appended "|||"
    ''' makes indexes 1 and 2 exist after a split, e.g. "a|b|c" becomes "a|b|c|||" and no rows at
    ''' all gives "||||||". It opens and closes the shared conn, so conn must be closed on entry.
    ''' </summary>
    Public Function cek_ftp_address() As String
        Dim ftp_addess As String = "|||"
        conn.Open()
        Dim query As String = "select *from master_login "
        Dim cmd As New MySqlCommand(query, conn)
        Dim rdr As MySqlDataReader
        rdr = cmd.ExecuteReader()


        While rdr.Read
            ftp_addess = rdr.GetString("ftp_address")


        End While
        rdr.Close()
        cmd.Dispose()
        conn.Close()

        ftp_addess = ftp_addess & "|||"
        Return ftp_addess

    End Function
    ''' <summary>
    ''' The return value is never assigned, so the function yields False; callers ignore it. A
    ''' failed delete raises a WebException out of GetResponse.
    ''' </summary>
    Function DeleteFtpFileExists(ByVal fileUri As String, ByVal user1 As String, ByVal password1 As String) As Boolean
        ' Get the object used to communicate with the server.
        Dim request As FtpWebRequest = WebRequest.Create(fileUri)

        ' To authenticate the client, the username and password of an FTP account with access rights 
        ' to objects on the server are supplied to the FTP request. 
        request.Credentials = New NetworkCredential(user1, password1)
        request.Method = WebRequestMethods.Ftp.DeleteFile
        Dim response As FtpWebResponse = request.GetResponse

        ' The server's status text goes to the console only, not to the log or the user.
        Console.WriteLine("Delete status: {0}", response.StatusDescription)
        response.Close()
    End Function

    ''' <summary>
    ''' Sends the local DatabaseName_zip to fileUri in 1024-byte writes. Only a failure to open the
    ''' request stream is caught and returns False; errors during writing propagate.
    ''' </summary>
    Function UploadFtpFileExists(ByVal fileUri As String, ByVal user1 As String, ByVal password1 As String) As Boolean
        Dim request As FtpWebRequest = DirectCast(FtpWebRequest.Create(fileUri), _
        FtpWebRequest)
        request.Credentials = New NetworkCredential(user1, password1)
        request.Method = WebRequestMethods.Ftp.UploadFile

        Dim fs As Stream
        Dim fileBytes() As Byte = File.ReadAllBytes(FolderBrowserDialog1.SelectedPath & "\" & DatabaseName_zip)

        ' False when the server does not answer or refuses the login or the file; True once sent.
        Try
            fs = request.GetRequestStream()
        Catch ex As WebException
            Return False
        End Try


        Dim subFileSize As Integer
        Dim startingPosition As Integer

        Dim totalSize As Integer = fileBytes.Length
        ' For 2500 bytes the starts are 0, 1024 and 2048, and the last write is 2500 - 2048 = 452
        ' bytes. An empty file skips the loop and uploads nothing.
        For startingPosition = 0 To totalSize - 1 Step 1024
            subFileSize = fileBytes.Length - startingPosition
            If subFileSize > 1024 Then
                subFileSize = 1024
            End If

            fs.Write(fileBytes, startingPosition, subFileSize)
        Next
        ' Closing the request stream completes the transfer; no response is read before True is
        ' returned.
        fs.Close()
        Return True

    End Function
End Class
