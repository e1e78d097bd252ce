Imports MySql.Data.MySqlClient
Imports Scripting
Imports System.IO

Public Class import_data_deposit
    ''' <summary>
    ''' Connection settings for the mysql.exe import: konek_database fills these four fields and
    ''' Button3_Click reads them, so konek_database must succeed before the import starts.
    ''' </summary>
    Dim username_lokal As String
    Dim password_lokal As String
    Dim server_lokal As String
    Dim port_lokal As String
    ''' <summary>
    ''' Branch code chosen in import_data_Load and copied into Label3, whose text then filters every
    ''' branch query in Button3_Click.
    ''' </summary>
    Dim kode_branc As String
    ''' <summary>
    ''' Returns the application domain's base directory.
    ''' </summary>
    Public Function App_Path() As String
        App_Path = AppDomain.CurrentDomain.BaseDirectory
    End Function

    ''' <summary>
    ''' Returns True only when the connection file exists, is not reported as "rusak", and
    ''' connect_database1 accepts its settings. Each failure shows "Koneksi Gagal", except a missing
    ''' file, which returns False with no message.
    ''' </summary>
    Public Function konek_database() As Boolean
        Dim password As String
        Dim port As String
        Dim username As String
        Dim server As String

        If cek_file_koneksi("vndlnx.dll") = True Then
            ' baca_file_koneksi is called again for each field below, so the file is read up to
            ' five times per connection attempt.
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                MsgBox("Koneksi Gagal", MsgBoxStyle.Information, "Konfirmasi Data")
                konek_database = False
                Exit Function
            Else
                ' The content is pipe-separated and field 0 is skipped. For example
                ' "x|db.local|app|pw|3306" gives server db.local, username app, password pw and
                ' port 3306. A value with fewer than five fields raises an index error here.
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)

                ' The values are copied into the fields before the connection test, so they are
                ' set even when connect_database1 then fails.
                username_lokal = username
                password_lokal = password
                server_lokal = server
                port_lokal = port
                If connect_database1(server, username, password, port) = True Then
                    konek_database = True
                    Exit Function
                Else
                    MsgBox("Koneksi Gagal", MsgBoxStyle.Information, "Konfirmasi Data")
                    konek_database = False
                    Exit Function
                End If
            End If
        End If
        konek_database = False
    End Function
    ''' <summary>
    ''' Enables the import button unless the first pipe-separated field of the main menu item's Tag
    ''' is "0". It always returns True. import_data_Load calls it before picking the branch, so an
    ''' empty branch choice there can still disable the button afterwards.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        Dim authorized As String
        authorized = Split(Menu_Utama.ButtonItem248.Tag, "|")(0)
        If authorized = "0" Then
            Button3.Enabled = False
        Else
            Button3.Enabled = True
        End If
        autorisasi_user = True
    End Function

    ''' <summary>
    ''' If the dialog is cancelled, FileName keeps the preset "*.sql;". No such file exists, so the
    ''' sub exits and TextBox1 keeps its old path.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim filename As String
        Dim FSO As New Scripting.FileSystemObject
        OpenFileDialog1.FileName = "*.sql;"
        OpenFileDialog1.Filter = "sql(*.sql)|*.sql"
        OpenFileDialog1.ShowDialog()
        filename = OpenFileDialog1.FileName
        If Not FSO.FileExists(filename) Then
            Exit Sub
        End If
        TextBox1.Text = filename
    End Sub

    ''' <summary>
    ''' Pipes the chosen dump into the mysql client for the direct_selling database. It then merges
    ''' the staging tables (those ending in _tampung) into the live ones for the branch in Label3.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim query_tampung_setoran_bank_checking As String = ""
        Dim query_setoran_bank_checking As String = ""
        Dim cmd_tampung_setoran_bank_checking As MySqlCommand
        Dim cmd_setoran_bank_checking As MySqlCommand
        Dim reader_tampung_setoran_bank_checking As MySqlDataReader
        Dim reader_setoran_bank_checking As MySqlDataReader

        If Not TextBox1.Text = "" Then
            Dim myFile As New FileInfo(TextBox1.Text)
            If myFile.Exists Then

                If konek_database() = True Then
                    ' The wait screen is closed in both the success path and the Finally block.
                    ' Setting tunggu to Nothing after success keeps Finally from closing it a
                    ' second time.
                    Dim tunggu As New Class_splash
                    tunggu.ShowWaitScreen("Please Wait ")
                    Dim importProcess As System.Diagnostics.Process = Nothing
                    Try
                    ' Each switch goes through QuoteArgument, so a host, user or port holding
                    ' spaces or quotes stays a single argument.
                    Dim importInfo As New System.Diagnostics.ProcessStartInfo("C:\vansql\mysql\bin\mysql.exe", QuoteArgument("--user=" & username_lokal) & " " & QuoteArgument("--host=" & server_lokal) & " " & QuoteArgument("--port=" & port_lokal) & " direct_selling")
                    importInfo.UseShellExecute = False
                    importInfo.RedirectStandardInput = True
                    ' The mysql client reads its password from the MYSQL_PWD environment variable,
                    ' so the password does not appear on the command line.
                    importInfo.EnvironmentVariables("MYSQL_PWD") = password_lokal
                    importProcess = System.Diagnostics.Process.Start(importInfo)
                    Using dumpStream As FileStream = File.OpenRead(myFile.FullName)
                        ' The dump is sent through redirected standard input. Closing it
                        ' afterwards signals end of input; without that, WaitForExit would block
                        ' forever.
                        dumpStream.CopyTo(importProcess.StandardInput.BaseStream)
                    End Using
                    importProcess.StandardInput.Close()
                    importProcess.WaitForExit()
                    ' A non-zero exit code aborts before any merge. Exit Sub inside Try still runs
                    ' the Finally block, so connections, the process and the wait screen are
                    ' released.
                    If importProcess.ExitCode <> 0 Then
                        logging("import database [Failed]")
                        MsgBox("import Failed, Please check the file again", MsgBoxStyle.Information, "Konfirmasi Data")
                        Exit Sub
                    End If
                    logging("import database [Success]")
                    If conn.State = ConnectionState.Open Then
                    Else
                        conn.Open()
                    End If
                    ' Copies only the banks whose kode_bank is not already in master_bank.
                    ' Existing banks are left unchanged, and re-running the import adds no
                    ' duplicates.
                    query_tampung_setoran_bank_checking = "insert into master_bank(kode_bank,nama_bank) " & _
                                    "SELECT kode_bank,nama_bank FROM master_bank_tampung WHERE NOT EXISTS (SELECT * FROM master_bank WHERE master_bank_tampung.kode_bank = master_bank.kode_bank)"
                    cmd_setoran_bank_checking = New MySqlCommand(query_tampung_setoran_bank_checking, conn)
                    reader_setoran_bank_checking = cmd_setoran_bank_checking.ExecuteReader
                    reader_setoran_bank_checking.Close()
                    cmd_setoran_bank_checking.Dispose()
                    ' Accounts are matched on the pair kode_bank and nomor_rekening, so one
                    ' account number can exist under different banks.
                    query_tampung_setoran_bank_checking = "insert into master_rekening_bank(nomor_rekening,atas_nama,kode_bank) " & _
                                  "SELECT nomor_rekening,atas_nama,kode_bank FROM master_rekening_bank_tampung WHERE NOT EXISTS (SELECT * FROM master_rekening_bank WHERE master_rekening_bank_tampung.kode_bank = master_rekening_bank.kode_bank and master_rekening_bank_tampung.nomor_rekening = master_rekening_bank.nomor_rekening)"
                    cmd_setoran_bank_checking = New MySqlCommand(query_tampung_setoran_bank_checking, conn)
                    reader_setoran_bank_checking = cmd_setoran_bank_checking.ExecuteReader
                    reader_setoran_bank_checking.Close()
                    cmd_setoran_bank_checking.Dispose()
                    ' conn2 carries the long-running readers while conn runs the per-row commands.
                    ' This split is needed because a MySqlConnection allows only one open data
                    ' reader at a time.
                    If conn2.State = ConnectionState.Open Then
                    Else
                        conn2.Open()
                    End If
                    query_tampung_setoran_bank_checking = "select count(*) from setoran_bank_checking_tampung where cabang = @cabang"
                    cmd_tampung_setoran_bank_checking = New MySqlCommand(query_tampung_setoran_bank_checking, conn2)
                    cmd_tampung_setoran_bank_checking.Parameters.AddWithValue("@cabang", Label3.Text)
                    ' Both the upsert loop and the deletion pass below run only when staging holds
                    ' rows for this branch. An empty staging set therefore never deletes the
                    ' branch's existing deposits.
                    If Not cmd_tampung_setoran_bank_checking.ExecuteScalar = 0 Then
                        query_tampung_setoran_bank_checking = "select *from setoran_bank_checking_tampung  where  cabang = @cabang"
                        cmd_tampung_setoran_bank_checking = New MySqlCommand(query_tampung_setoran_bank_checking, conn2)
                        cmd_tampung_setoran_bank_checking.Parameters.AddWithValue("@cabang", Label3.Text)

                        reader_tampung_setoran_bank_checking = cmd_tampung_setoran_bank_checking.ExecuteReader
                        If conn.State = ConnectionState.Open Then
                        Else
                            conn.Open()
                        End If

                        ' Each staging row is keyed by cabang, nomor_urut_setoran and nomor. A
                        ' matching live row is updated in place; otherwise the row is copied from
                        ' staging with INSERT … SELECT on the same key.
                        Do While reader_tampung_setoran_bank_checking.Read
                            query_setoran_bank_checking = "select count(*) from setoran_bank_checking where cabang = @cabang and nomor_urut_setoran = @nomor_urut_setoran and nomor = @nomor"
                            cmd_setoran_bank_checking = New MySqlCommand(query_setoran_bank_checking, conn)
                            cmd_setoran_bank_checking.Parameters.AddWithValue("@cabang", Label3.Text)
                            cmd_setoran_bank_checking.Parameters.AddWithValue("@nomor_urut_setoran", reader_tampung_setoran_bank_checking.GetString("nomor_urut_setoran"))
                            cmd_setoran_bank_checking.Parameters.AddWithValue("@nomor", reader_tampung_setoran_bank_checking.GetString("nomor"))
                            If Not cmd_setoran_bank_checking.ExecuteScalar = 0 Then
                                ' cabang is set from the staging row's own cabang (@cabang_baru),
                                ' while the WHERE clause still matches the old branch value from
                                ' Label3.
                                query_setoran_bank_checking = "update setoran_bank_checking set tanggal_bank = @tanggal_bank ,jumlah_setoran_bank = @jumlah_setoran_bank,kode_bank = @kode_bank,nomor_rekening = @nomor_rekening,keterangan_setoran = @keterangan_setoran,status = @status,cabang = @cabang_baru where cabang = @cabang and nomor_urut_setoran = @nomor_urut_setoran and nomor = @nomor"
                                cmd_setoran_bank_checking = New MySqlCommand(query_setoran_bank_checking, conn)
                                ' Only tanggal_bank is converted with toSQLDate; the other values
                                ' pass through as the strings read from staging.
                                cmd_setoran_bank_checking.Parameters.AddWithValue("@tanggal_bank", toSQLDate(reader_tampung_setoran_bank_checking.GetString("tanggal_bank")))
                                cmd_setoran_bank_checking.Parameters.AddWithValue("@jumlah_setoran_bank", reader_tampung_setoran_bank_checking.GetString("jumlah_setoran_bank"))
                                cmd_setoran_bank_checking.Parameters.AddWithValue("@kode_bank", reader_tampung_setoran_bank_checking.GetString("kode_bank"))
                                cmd_setoran_bank_checking.Parameters.AddWithValue("@nomor_rekening", reader_tampung_setoran_bank_checking.GetString("nomor_rekening"))
                                cmd_setoran_bank_checking.Parameters.AddWithValue("@keterangan_setoran", reader_tampung_setoran_bank_checking.GetString("keterangan_setoran"))
                                cmd_setoran_bank_checking.Parameters.AddWithValue("@status", reader_tampung_setoran_bank_checking.GetString("status"))
                                cmd_setoran_bank_checking.Parameters.AddWithValue("@cabang_baru", reader_tampung_setoran_bank_checking.GetString("cabang"))
                                cmd_setoran_bank_checking.Parameters.AddWithValue("@cabang", Label3.Text)
                                cmd_setoran_bank_checking.Parameters.AddWithValue("@nomor_urut_setoran", reader_tampung_setoran_bank_checking.GetString("nomor_urut_setoran"))
                                cmd_setoran_bank_checking.Parameters.AddWithValue("@nomor", reader_tampung_setoran_bank_checking.GetString("nomor"))
                                reader_setoran_bank_checking = cmd_setoran_bank_checking.ExecuteReader
                                reader_setoran_bank_checking.Close()
                                cmd_setoran_bank_checking.Dispose()
                            Else
                                ' jumlah_pelunasan and margin are copied only on insert. The
                                ' update above leaves those columns of an existing row untouched.
                                query_setoran_bank_checking = "insert into setoran_bank_checking (nomor,nomor_urut_setoran,tanggal_bank,jumlah_setoran_bank,kode_bank,nomor_rekening,keterangan_setoran,jumlah_pelunasan,margin, status,cabang) " & _
                                                         "SELECT nomor,nomor_urut_setoran,tanggal_bank,jumlah_setoran_bank,kode_bank,nomor_rekening,keterangan_setoran,jumlah_pelunasan,margin,status,cabang from setoran_bank_checking_tampung where cabang = @cabang and nomor_urut_setoran = @nomor_urut_setoran and nomor = @nomor"
                                cmd_setoran_bank_checking = New MySqlCommand(query_setoran_bank_checking, conn)
                                cmd_setoran_bank_checking.Parameters.AddWithValue("@cabang", Label3.Text)
                                cmd_setoran_bank_checking.Parameters.AddWithValue("@nomor_urut_setoran", reader_tampung_setoran_bank_checking.GetString("nomor_urut_setoran"))
                                cmd_setoran_bank_checking.Parameters.AddWithValue("@nomor", reader_tampung_setoran_bank_checking.GetString("nomor"))
                                reader_setoran_bank_checking = cmd_setoran_bank_checking.ExecuteReader
                                reader_setoran_bank_checking.Close()
                                cmd_setoran_bank_checking.Dispose()
                            End If
                        Loop
                        reader_tampung_setoran_bank_checking.Close()
                        cmd_tampung_setoran_bank_checking.Dispose()
                        'penghapusan dari setoran bank ketika tidak ada dalam setoran bank tampung.....
                        query_tampung_setoran_bank_checking = "select *from setoran_bank_checking where  cabang = @cabang"
                        cmd_tampung_setoran_bank_checking = New MySqlCommand(query_tampung_setoran_bank_checking, conn2)
                        cmd_tampung_setoran_bank_checking.Parameters.AddWithValue("@cabang", Label3.Text)
                        reader_tampung_setoran_bank_checking = cmd_tampung_setoran_bank_checking.ExecuteReader

                        Do While reader_tampung_setoran_bank_checking.Read
                            query_setoran_bank_checking = "select count(*) from setoran_bank_checking_tampung where cabang = @cabang and nomor_urut_setoran = @nomor_urut_setoran and nomor = @nomor"
                            cmd_setoran_bank_checking = New MySqlCommand(query_setoran_bank_checking, conn)
                            cmd_setoran_bank_checking.Parameters.AddWithValue("@cabang", Label3.Text)
                            cmd_setoran_bank_checking.Parameters.AddWithValue("@nomor_urut_setoran", reader_tampung_setoran_bank_checking.GetString("nomor_urut_setoran"))
                            cmd_setoran_bank_checking.Parameters.AddWithValue("@nomor", reader_tampung_setoran_bank_checking.GetString("nomor"))
                            ' A non-zero count means the row still exists in staging, so the empty
                            ' branch keeps it.
                            If Not cmd_setoran_bank_checking.ExecuteScalar = 0 Then
                            Else
                                query_setoran_bank_checking = "delete from setoran_bank_checking where cabang = @cabang and nomor_urut_setoran = @nomor_urut_setoran and nomor = @nomor"
                                cmd_setoran_bank_checking = New MySqlCommand(query_setoran_bank_checking, conn)
                                cmd_setoran_bank_checking.Parameters.AddWithValue("@cabang", Label3.Text)
                                cmd_setoran_bank_checking.Parameters.AddWithValue("@nomor_urut_setoran", reader_tampung_setoran_bank_checking.GetString("nomor_urut_setoran"))
                                cmd_setoran_bank_checking.Parameters.AddWithValue("@nomor", reader_tampung_setoran_bank_checking.GetString("nomor"))
                                reader_setoran_bank_checking = cmd_setoran_bank_checking.ExecuteReader
                                reader_setoran_bank_checking.Close()
                                cmd_setoran_bank_checking.Dispose()
                            End If
                        Loop
                        reader_tampung_setoran_bank_checking.Close()
                        cmd_tampung_setoran_bank_checking.Dispose()
                    End If


                    ' Copies deposit_bank from the branch's staging record into master_cabang. If
                    ' staging holds several records for the branch, each one overwrites the last,
                    ' and the last row read wins.
                    query_tampung_setoran_bank_checking = "select count(*) from master_cabang_tampung where kode_cabang = @kode_cabang"
                    cmd_tampung_setoran_bank_checking = New MySqlCommand(query_tampung_setoran_bank_checking, conn2)
                    cmd_tampung_setoran_bank_checking.Parameters.AddWithValue("@kode_cabang", Label3.Text)
                    If Not cmd_tampung_setoran_bank_checking.ExecuteScalar = 0 Then
                        query_tampung_setoran_bank_checking = "select *from master_cabang_tampung  where kode_cabang = @kode_cabang"
                        cmd_tampung_setoran_bank_checking = New MySqlCommand(query_tampung_setoran_bank_checking, conn2)
                        cmd_tampung_setoran_bank_checking.Parameters.AddWithValue("@kode_cabang", Label3.Text)

                        reader_tampung_setoran_bank_checking = cmd_tampung_setoran_bank_checking.ExecuteReader

                        Do While reader_tampung_setoran_bank_checking.Read
                            query_setoran_bank_checking = "update master_cabang set deposit_bank = @deposit_bank where kode_cabang = @kode_cabang "
                            cmd_setoran_bank_checking = New MySqlCommand(query_setoran_bank_checking, conn)
                            cmd_setoran_bank_checking.Parameters.AddWithValue("@deposit_bank", reader_tampung_setoran_bank_checking.GetString("deposit_bank"))
                            cmd_setoran_bank_checking.Parameters.AddWithValue("@kode_cabang", Label3.Text)
                            ' ExecuteReader is used for statements that return no rows. The reader
                            ' is closed at once so conn is free for the next command.
                            reader_setoran_bank_checking = cmd_setoran_bank_checking.ExecuteReader
                            reader_setoran_bank_checking.Close()
                            cmd_setoran_bank_checking.Dispose()
                        Loop
                        reader_tampung_setoran_bank_checking.Close()
                        cmd_tampung_setoran_bank_checking.Dispose()
                    End If
                    conn2.Close()
                    conn.Close()
                    tunggu.CloseWaitScreen()
                    tunggu = Nothing
                    MsgBox("Import Database Deposit Success", MsgBoxStyle.Information, "Konfirmasi Data")
                    logging("Import database Deposit [Success]")
                    ' Disposing the form closes it once the import has succeeded.
                    Me.Dispose()
                    Finally
                        ' Variables never assigned are still Nothing, so each one is checked
                        ' before closing; this covers an early exit or an exception at any step.
                        ' The connections are closed again here even after the success path has
                        ' already closed them.
                        If reader_setoran_bank_checking IsNot Nothing AndAlso Not reader_setoran_bank_checking.IsClosed Then reader_setoran_bank_checking.Close()
                        If reader_tampung_setoran_bank_checking IsNot Nothing AndAlso Not reader_tampung_setoran_bank_checking.IsClosed Then reader_tampung_setoran_bank_checking.Close()
                        conn2.Close()
                        conn.Close()
                        If importProcess IsNot Nothing Then importProcess.Dispose()
                        If tunggu IsNot Nothing Then tunggu.CloseWaitScreen()
                    End Try
                Else
                    ' Reached when konek_database returns False. In that case it has already shown
                    ' its own message, except when the connection file is missing.
                    MsgBox("import Failed, Please check the connection to server", MsgBoxStyle.Information, "Konfirmasi Data")
                    logging("import database deposit [Failed]")
                End If
            Else
                MsgBox("Please check the file again", MsgBoxStyle.Information, "Konfirmasi Data")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes the form without importing.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' For an "ADM" status tag the user picks a branch in pilihan_cabang; any other user is tied to
    ''' the branch held in that status label's Tag.
    ''' </summary>
    Private Sub import_data_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        autorisasi_user()
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Dim pilihan As pilihan_cabang
            pilihan = New pilihan_cabang
            pilihan.ShowDialog()
            If Not pilihan.value_branc = "" Then
                kode_branc = pilihan.value_branc
                ' value_branc is cleared after it is read, so the dialog object no longer holds
                ' the chosen code.
                pilihan.value_branc = ""
            Else
                ' With no branch chosen, kode_branc stays empty, Label3 becomes blank and
                ' importing is blocked.
                Button3.Enabled = False


            End If
        Else
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If
        Label3.Text = kode_branc
        logging("Open form of import data")
    End Sub
    ''' <summary>
    ''' Wraps a value in double quotes and escapes it under the Windows command-line parsing rules.
    ''' Backslashes count as plain characters unless they come before a quote. Before an embedded
    ''' quote, n backslashes become 2n+1. Example: a\"b becomes "a\\\"b".
    ''' </summary>
    Private Shared Function QuoteArgument(ByVal value As String) As String
        Dim sb As New System.Text.StringBuilder("""")
        Dim backslashes As Integer = 0
        For Each c As Char In value
            If c = "\"c Then
                backslashes += 1
            ElseIf c = """"c Then
                sb.Append("\"c, backslashes * 2 + 1)
                backslashes = 0
                sb.Append(c)
            Else
                sb.Append("\"c, backslashes)
                backslashes = 0
                sb.Append(c)
            End If
        Next
        ' Trailing backslashes are doubled so that the closing quote is not escaped. Example:
        ' C:\dir\ becomes "C:\dir\\".
        sb.Append("\"c, backslashes * 2)
        sb.Append(""""c)
        Return sb.ToString()
    End Function
    ''' <summary>
    ''' Returns True if any running process name begins with the given text. The prefix test uses
    ''' the default string comparison, so "mysql" also matches "mysqld".
    ''' </summary>
    Public Function IsProcessRunning(ByVal name As String) As Boolean
        For Each clsProcess As Process In System.Diagnostics.Process.GetProcesses()
            If clsProcess.ProcessName.StartsWith(name) Then
                Return True
            End If
        Next
        Return False
    End Function
End Class
