' Copies one branch's deposit data and the bank master data into staging tables on the MySQL
' server, then runs mysqldump to write those staging tables to a .sql file in a folder the user
' picks. On load, the form decides whether the export button is allowed and which branch code goes
' into Label3. The export button's handler uses that code. konek_database reads the connection
' settings and stores them in the class fields. The export handler later passes those fields to
' mysqldump, so it must call konek_database before building the dump arguments.
Imports MySql.Data.MySqlClient

Public Class export_data_deposit
    ''' <summary>
    ''' The four connection fields are set by konek_database and read only when building the
    ''' mysqldump command line. kode_branc is set on load and shown in Label3.
    ''' </summary>
    Dim username_lokal, password_lokal, server_lokal, port_lokal, kode_branc As String
    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function
    Function konek_database() As Boolean
        ' Fails early when the connection file is missing or when reading it returns "rusak".
        ' Otherwise the server, user, password and port come from fields 1 to 4 of its
        ' "|"-separated text. A text with fewer than five fields makes the indexing throw.
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else

                Dim srv, pass, user, prt As String
                srv = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                user = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                pass = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                prt = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                username_lokal = user
                password_lokal = pass
                server_lokal = srv
                port_lokal = prt
                ' Button3_Click opens conn only after this returns True.
                If connect_database1(srv, user, pass, prt) = True Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            Return False
        End If
    End Function
    Function autorisasi_user() As Boolean
        ' Only the first "|" field of the menu item's Tag counts: "0|..." disables export, and any
        ' other value enables it. The function always returns True.
        If Split(Menu_Utama.ButtonItem247.Tag, "|")(0) = "0" Then
            Button3.Enabled = False
        Else
            Button3.Enabled = True
        End If
        Return True
    End Function
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.FolderBrowserDialog1.Description = "Choose folder for place of database file"

        Me.FolderBrowserDialog1.ShowDialog()
        ' The result of ShowDialog is not checked, so on cancel the text box gets whatever
        ' SelectedPath already held.
        Me.TextBox1.Text = Me.FolderBrowserDialog1.SelectedPath
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim qry As String = ""
        Dim cmd As MySqlCommand
        Dim rd As MySqlDataReader

        If TextBox1.Text <> "" Then
            Dim dirInfo As New System.IO.DirectoryInfo(Me.FolderBrowserDialog1.SelectedPath)

            If dirInfo.Exists = True Then
                If konek_database() = True Then
                    Dim wait As New Class_splash
                    wait.ShowWaitScreen("Please Wait ")

                    conn.Open()

                    ' Each staging table is truncated before it is refilled, so it holds only this
                    ' run's copy. Every reader is closed before the next command, because the
                    ' connection serves one open reader at a time.
                    qry = "truncate master_bank_tampung"
                    cmd = New MySqlCommand(qry, conn)
                    rd = cmd.ExecuteReader
                    rd.Close()
                    cmd.Dispose()

                    qry = "insert into master_bank_tampung select *from master_bank"
                    cmd = New MySqlCommand(qry, conn)
                    rd = cmd.ExecuteReader
                    rd.Close()
                    cmd.Dispose()

                    qry = "truncate master_rekening_bank_tampung"
                    cmd = New MySqlCommand(qry, conn)
                    rd = cmd.ExecuteReader
                    rd.Close()
                    cmd.Dispose()

                    qry = "insert into master_rekening_bank_tampung select *from master_rekening_bank"
                    cmd = New MySqlCommand(qry, conn)
                    rd = cmd.ExecuteReader
                    rd.Close()
                    cmd.Dispose()

                    qry = "truncate master_cabang_tampung"
                    cmd = New MySqlCommand(qry, conn)
                    rd = cmd.ExecuteReader
                    rd.Close()
                    cmd.Dispose()

                    ' Only the branch table and deposit rows are filtered by the branch code in
                    ' Label3. The two bank tables are copied whole.
                    qry = "insert into master_cabang_tampung select *from master_cabang where kode_cabang = @kode_cabang"
                    cmd = New MySqlCommand(qry, conn)
                    cmd.Parameters.AddWithValue("@kode_cabang", Label3.Text)
                    rd = cmd.ExecuteReader
                    rd.Close()
                    cmd.Dispose()

                    qry = "truncate setoran_bank_checking_tampung"
                    cmd = New MySqlCommand(qry, conn)
                    rd = cmd.ExecuteReader
                    rd.Close()
                    cmd.Dispose()

                    qry = "insert into setoran_bank_checking_tampung select *from setoran_bank_checking where cabang = @cabang"
                    cmd = New MySqlCommand(qry, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    rd = cmd.ExecuteReader
                    rd.Close()
                    cmd.Dispose()

                    ' The connection is closed before the dump starts, because mysqldump opens its
                    ' own session with the stored credentials.
                    conn.Close()

                    Dim startInfo As System.Diagnostics.ProcessStartInfo
                    startInfo = New System.Diagnostics.ProcessStartInfo
                    startInfo.FileName = App_Path() & "mysqldump.exe"
                    ' The output path is wrapped in Chr(34) quotes so folders with spaces survive.
                    ' With branch B01 and folder D:\Out, the file becomes
                    ' D:\Out/ExportDataBaseDeposit_B01.sql.
                    startInfo.Arguments = "--user=" & username_lokal & " --password=" & password_lokal & " --host=" & server_lokal & " --port=" & port_lokal & " --databases direct_selling --tables master_bank_tampung master_rekening_bank_tampung setoran_bank_checking_tampung -r " & Chr(34) & "" & Me.FolderBrowserDialog1.SelectedPath & "/ExportDataBaseDeposit_" & Label3.Text & ".sql" & Chr(34)
                    startInfo.WindowStyle = ProcessWindowStyle.Normal

                    Dim dump As Process = System.Diagnostics.Process.Start(startInfo)
                    ' Process.Start does not wait for mysqldump, so this polls every five seconds
                    ' until no running process has a name starting with "mysqldump"; any such
                    ' process keeps the wait screen open. A non-zero exit code of the dump is
                    ' reported as a failed export.
                    Do While True
                        If IsProcessRunning("mysqldump") = False Then
                            Exit Do
                        End If
                        Threading.Thread.Sleep(5000)
                    Loop
                    ' WaitForExit ensures the process has ended before ExitCode is read.
                    dump.WaitForExit()
                    wait.CloseWaitScreen()
                    wait = Nothing
                    If dump.ExitCode <> 0 Then
                        MsgBox("Export Database Failed", MsgBoxStyle.Information, "Konfirmasi Data")
                        logging("Export Database deposit [Failed]")
                        Exit Sub
                    End If
                    MsgBox("Export Database Success", MsgBoxStyle.Information, "Konfirmasi Data")
                    logging("Export database deposit [Success]")
                    ' The form closes only after a successful export. On failure it stays open for
                    ' another try.
                    Me.Dispose()
                Else
                    MsgBox("Export Failed, Please check server connection", MsgBoxStyle.Information, "Konfirmasi Data")
                    logging("Export Database deposit [Failed]")
                End If
            Else
                MsgBox("Please check the folder", MsgBoxStyle.Information, "Konfirmasi Data")
            End If
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Dispose()
    End Sub

    Private Sub backup_data_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        autorisasi_user()
        ' A status Tag of "ADM" lets the user pick a branch. Any other Tag is itself used as the
        ' branch code. This runs after autorisasi_user, so an empty pick disables export even when
        ' authorisation enabled it.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Dim pilih_cabang As New pilihan_cabang
            pilih_cabang.ShowDialog()
            If Not pilih_cabang.value_branc = "" Then
                kode_branc = pilih_cabang.value_branc
                ' value_branc is cleared after reading, so a later read of this dialog's value
                ' does not get this branch again.
                pilih_cabang.value_branc = ""
            Else
                Button3.Enabled = False
            End If
        Else
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If
        Label3.Text = kode_branc
        logging("Open form of export data deposit")
    End Sub

    Function IsProcessRunning(ByVal name As String) As Boolean
        For Each clsProcess As Process In Process.GetProcesses()
            Try
                ' The match is a case-sensitive prefix test on the process name, which has no
                ' ".exe", so "mysqldump" matches.
                If clsProcess.ProcessName.StartsWith(name) Then
                    Return True
                End If
            Catch ex As InvalidOperationException
                ' Under Mono a process that ends after GetProcesses has no name to read (Windows keeps it in the list).
            End Try
        Next
        Return False
    End Function

End Class
