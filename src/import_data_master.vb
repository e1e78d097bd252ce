' Imports a chosen .sql file into the local direct_selling MySQL database, then refreshes master
' tables from their *_tampung staging tables. Button1 puts the file path in TextBox1. Button3
' calls konek_database, which parses the connection settings into the form's fields. It then pipes
' the file into mysql.exe using those fields and copies the staging data over only if that load
' succeeded. The load handler gates Button3 by the user's group and shows the branch code.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports Scripting

Public Class import_data_master
    Dim item As ListViewItem
    ''' <summary>
    ''' Set by konek_database from the settings file and read by Button3_Click for the mysql.exe
    ''' arguments and password variable, so they hold values only after a connection attempt has
    ''' parsed the file.
    ''' </summary>
    Dim username_lokal, password_lokal, server_lokal, port_lokal As String
    Dim kode_branc As String

    Function App_Path() As String
        Return System.AppDomain.CurrentDomain.BaseDirectory()
    End Function
    ''' <summary>
    ''' Returns True only when the settings file exists, does not read back as the "rusak" marker,
    ''' and connect_database1 accepts the parsed values; the credentials are stored in the fields
    ''' even if that final connection fails.
    ''' </summary>
    Public Function konek_database() As Boolean
        If connect.cek_file_koneksi("vndlnx.dll") = True Then
            If connect.baca_file_koneksi("vndlnx.dll") = "rusak" Then
                MsgBox("Koneksi Gagal", MsgBoxStyle.Information, "Konfirmasi Data")
                Return False
            Else
                Dim myServer As String
                Dim myUid As String
                Dim myPass As String
                Dim myPort As String

                ' The settings text is pipe-separated with server, user, password and port in
                ' fields 1 to 4; field 0 is not used here, and the file is read again for every
                ' field.
                myServer = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(1)
                myUid = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(2)
                myPass = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(3)
                myPort = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(4)

                username_lokal = myUid
                password_lokal = myPass
                server_lokal = myServer
                port_lokal = myPort


                If connect.connect_database1(myServer, myUid, myPass, myPort) = True Then
                    Return True
                Else
                    MsgBox("Koneksi Gagal", MsgBoxStyle.Information, "Konfirmasi Data")
                    Return False
                End If
            End If
        Else
            ' A missing settings file returns False with no message, so the caller's own failure
            ' message is the only feedback.
            Return False
        End If
    End Function
    Function autorisasi_user() As Boolean
        Dim grup As String

        ' The group is the first pipe-separated field of the main menu button's Tag; group "0"
        ' cannot run the import.
        grup = Split(CStr(Menu_Utama.ButtonItem191.Tag), "|")(0)
        If grup = "0" Then
            Button3.Enabled = False
        Else
            Button3.Enabled = True
        End If
        ' The result is always True and the caller ignores it; only the Button3 state matters.
        Return True
    End Function
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim FSO As FileSystemObject
        Dim f As String
        FSO = New FileSystemObjectClass
        ' The preset pattern stays in FileName if the dialog is cancelled, so the FileExists check
        ' below fails and TextBox1 keeps its previous path.
        OpenFileDialog1.FileName = "*.sql;"
        OpenFileDialog1.Filter = "sql(*.sql)|*.sql"
        OpenFileDialog1.ShowDialog()
        f = OpenFileDialog1.FileName
        If Not FSO.FileExists(f) Then
            Exit Sub
        Else
            TextBox1.Text = f
        End If


    End Sub
    Function pengaturan1(ByVal persen As Integer) As Integer
        Dim hitung As Integer
        ' Percentage of the list view's width, truncated by Int; for example width 800 and persen
        ' 25 give 200.
        hitung = Int(list_data.ListView1.Width * persen / 100)
        Return hitung
    End Function
    ''' <summary>
    ''' Wraps a value in double quotes so a command line parsed by Windows argument rules gets it
    ''' back unchanged: backslashes before a quote are doubled and the quote gets one more, and
    ''' trailing backslashes are doubled because the closing quote follows them.
    ''' </summary>
    Private Shared Function KutipArgumen(ByVal nilai As String) As String
        Dim sb As New System.Text.StringBuilder("""")
        Dim garis As Integer = 0
        For Each c As Char In nilai
            If c = "\"c Then
                garis += 1
                Continue For
            End If
            If c = """"c Then
                ' Example: a\"b becomes a\\\"b inside the quotes, since one pending backslash
                ' before a quote is written as 1*2+1 = 3.
                sb.Append("\"c, garis * 2 + 1)
            Else
                sb.Append("\"c, garis)
            End If
            garis = 0
            sb.Append(c)
        Next
        ' Example: C:\dir\ ends with one pending backslash, written as two, giving "C:\dir\\" so
        ' the last backslash does not escape the closing quote.
        sb.Append("\"c, garis * 2)
        sb.Append(""""c)
        Return sb.ToString()
    End Function
    ''' <summary>
    ''' Used to get the highest index in the pipe-joined warehouse list; for "W1|W2|W3" it returns
    ''' 2.
    ''' </summary>
    Public Function CountCharacter(ByVal value As String, ByVal ch As Char) As Integer
        Dim cnt As Integer = 0
        For Each c As Char In value
            If c = ch Then cnt += 1
        Next

        Return cnt
    End Function
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim myCmd As MySqlCommand
        Dim myCmd1 As MySqlCommand
        Dim sql, sql1 As String
        sql = ""
        sql1 = ""
        Dim myReader3 As MySqlDataReader
        Dim myReader4 As MySqlDataReader
        Dim i As Integer = 0
        Dim wr As String
        Dim montolNext As Boolean
        wr = ""
        montolNext = False
        ' An empty path does nothing at all; a path to a missing file only shows a message.
        If TextBox1.Text <> "" Then
            Dim FInfo3 As New IO.FileInfo(TextBox1.Text)
            If FInfo3.Exists = True Then
                If konek_database() = True Then
                    Dim splashScreen As Class_splash
                    splashScreen = New Class_splash
                    splashScreen.ShowWaitScreen("Please Wait ")
                    Try
                    Dim gagal As Boolean = False
                    Dim psi As New ProcessStartInfo("C:\vansql\mysql\bin\mysql.exe", "--user=" & KutipArgumen(username_lokal) & " --host=" & KutipArgumen(server_lokal) & " --port=" & KutipArgumen(port_lokal) & " direct_selling")
                    ' The password goes to mysql.exe through the MYSQL_PWD environment variable
                    ' instead of the argument list, which needs UseShellExecute set to False.
                    psi.EnvironmentVariables("MYSQL_PWD") = password_lokal
                    psi.UseShellExecute = False
                    psi.RedirectStandardInput = True
                    Using proses As Process = Process.Start(psi)
                        Try
                            Using berkas As System.IO.FileStream = System.IO.File.OpenRead(TextBox1.Text)
                                ' The raw file bytes go straight into the client's standard input,
                                ' so the file is loaded without being decoded or held in memory.
                                berkas.CopyTo(proses.StandardInput.BaseStream)
                            End Using
                            ' Closing standard input gives mysql end of file; without it
                            ' WaitForExit would not return.
                            proses.StandardInput.Close()
                        Catch ex As System.IO.IOException
                            gagal = True
                            ' mysql then never gets end of file, so it is ended here and
                            ' WaitForExit below returns.
                            If Not proses.HasExited Then proses.Kill()
                        End Try
                        proses.WaitForExit()
                        ' A non-zero exit code from mysql, such as an SQL error in the file,
                        ' counts as a failure just like an I/O error while piping.
                        If proses.ExitCode <> 0 Then
                            gagal = True
                        End If
                    End Using
                    ' Exit Sub leaves the staging copy undone; the Finally block still closes the
                    ' wait screen and the connections.
                    If gagal Then
                        MsgBox("Import Database Master Failed", MsgBoxStyle.Information, "Konfirmasi Data")
                        logging("import database [Failed]")
                        Exit Sub
                    End If
                    logging("import database [Success]")
                    If conn.State <> ConnectionState.Open Then
                        conn.Open()
                    End If
                    ' Each staging table is handled the same way: when it has rows, the target is
                    ' truncated and gets every staging row; an empty staging table leaves the
                    ' target unchanged.
                    sql = "select count(*) from product_tampung "
                    myCmd = New MySqlCommand(sql, conn)
                    If myCmd.ExecuteScalar <> 0 Then
                        sql = "truncate product"
                        myCmd = New MySqlCommand(sql, conn)
                        myReader3 = myCmd.ExecuteReader
                        myReader3.Close()
                        myCmd.Dispose()

                        sql = "insert into product select *from product_tampung "
                        myCmd = New MySqlCommand(sql, conn)
                        myReader3 = myCmd.ExecuteReader
                        myReader3.Close()
                        myCmd.Dispose()
                    End If
                    ' Runs after product has been refreshed, so newly imported products are the
                    ' ones found without inventory rows.
                    sql = "select count(*) from product a left join inventory_product b on a.product_code = b.product_code where b.product_code is null "

                    myCmd = New MySqlCommand(sql, conn)
                    If myCmd.ExecuteScalar <> 0 Then
                        wr = ""
                        sql = "select *from warehouse"
                        myCmd = New MySqlCommand(sql, conn)
                        myReader3 = myCmd.ExecuteReader
                        Do While myReader3.Read


                            ' Builds a pipe-joined list of all warehouse codes, for example
                            ' "W1|W2|W3", which the loop below indexes with Split.
                            If wr = "" Then
                                wr = myReader3.GetString("warehouse_code")
                            Else
                                wr = wr & "|" & myReader3.GetString("warehouse_code")
                            End If
                        Loop
                        myReader3.Close()
                        myCmd.Dispose()

                        sql = "select a.product_code from product a left join inventory_product b on a.product_code = b.product_code where b.product_code is null"
                        myCmd = New MySqlCommand(sql, conn)
                        myReader3 = myCmd.ExecuteReader
                        Do While myReader3.Read
                            ' The inserts use conn2 because conn is busy with the open reader that
                            ' lists the products, and a MySQL connection allows only one open
                            ' reader.
                            If conn2.State <> ConnectionState.Open Then
                                conn2.Open()
                            End If
                            ' With three warehouses, CountCharacter returns 2 and v runs 0 to 2,
                            ' giving three zero-quantity rows per product; with no warehouses, the
                            ' upper bound -1 skips the loop.
                            For v = 0 To If(wr = "", -1, CountCharacter(wr, "|"))


                                sql1 = "insert into inventory_product (warehouse_code, product_code , qty_total  , qty_pembelian , qty_retur_beli , qty_in_lain2 , qty_out_lain2  , qty_penjualan   , qty_cn ) values (@warehouse_code, @product_code , 0,  0,  0,  0,  0 ,  0 ,  0)"
                                myCmd1 = New MySqlCommand(sql1, conn2)
                                myCmd1.Parameters.AddWithValue("@warehouse_code", Split(wr, "|")(v))
                                myCmd1.Parameters.AddWithValue("@product_code", myReader3.GetString("product_code"))
                                myReader4 = myCmd1.ExecuteReader
                                myReader4.Close()
                                myCmd1.Dispose()
                            Next

                        Loop
                        myReader3.Close()
                        myCmd.Dispose()
                        conn2.Close()

                    End If



                    sql = "select count(*) from product_set_tampung "
                    myCmd = New MySqlCommand(sql, conn)
                    If myCmd.ExecuteScalar <> 0 Then
                        sql = "truncate product_set "
                        myCmd = New MySqlCommand(sql, conn)
                        myReader3 = myCmd.ExecuteReader
                        myReader3.Close()
                        myCmd.Dispose()


                        sql = "insert into product_set select *from product_set_tampung "
                        myCmd = New MySqlCommand(sql, conn)
                        myReader3 = myCmd.ExecuteReader
                        myReader3.Close()
                        myCmd.Dispose()

                    End If


                    sql = "select count(*) from term_tampung  "
                    myCmd = New MySqlCommand(sql, conn)
                    If myCmd.ExecuteScalar <> 0 Then
                        sql = "truncate term "
                        myCmd = New MySqlCommand(sql, conn)
                        myReader3 = myCmd.ExecuteReader
                        myReader3.Close()
                        myCmd.Dispose()

                        sql = "insert into term " & _
                        " select *from term_tampung  "
                        myCmd = New MySqlCommand(sql, conn)
                        myReader3 = myCmd.ExecuteReader
                        myReader3.Close()
                        myCmd.Dispose()
                    End If

                    sql = "select count(*) from price_list_tampung  "
                    myCmd = New MySqlCommand(sql, conn)
                    If myCmd.ExecuteScalar <> 0 Then
                        sql = "truncate price_list "
                        myCmd = New MySqlCommand(sql, conn)
                        myReader3 = myCmd.ExecuteReader
                        myReader3.Close()
                        myCmd.Dispose()


                        sql = "insert into price_list " & _
                        " select *from price_list_tampung "
                        myCmd = New MySqlCommand(sql, conn)
                        myReader3 = myCmd.ExecuteReader
                        myReader3.Close()
                        myCmd.Dispose()
                    End If




                    sql = "select count(*) from cut_off_date_sales_tampung"
                    myCmd = New MySqlCommand(sql, conn)
                    If myCmd.ExecuteScalar <> 0 Then
                        sql = "truncate cut_off_date_sales  "
                        myCmd = New MySqlCommand(sql, conn)
                        myReader3 = myCmd.ExecuteReader
                        myReader3.Close()
                        myCmd.Dispose()


                        sql = "insert into cut_off_date_sales select *from cut_off_date_sales_tampung "
                        myCmd = New MySqlCommand(sql, conn)
                        myReader3 = myCmd.ExecuteReader
                        myReader3.Close()
                        myCmd.Dispose()
                    End If

                    sql = "select count(*) from cut_off_date_collector_tampung"
                    myCmd = New MySqlCommand(sql, conn)
                    If myCmd.ExecuteScalar <> 0 Then
                        sql = "truncate cut_off_date_collector  "
                        myCmd = New MySqlCommand(sql, conn)
                        myReader3 = myCmd.ExecuteReader
                        myReader3.Close()
                        myCmd.Dispose()


                        sql = "insert into cut_off_date_collector select *from cut_off_date_collector_tampung "
                        myCmd = New MySqlCommand(sql, conn)
                        myReader3 = myCmd.ExecuteReader
                        myReader3.Close()
                        myCmd.Dispose()
                    End If

                    conn.Close()
                    splashScreen.CloseWaitScreen()
                    splashScreen = Nothing
                    MsgBox("Import Database Master Success", MsgBoxStyle.Information, "Konfirmasi Data")
                    logging("Import database master [Success]")
                    ' Disposing closes the form once the import has finished; the Finally block
                    ' below still runs afterwards.
                    Me.Dispose()
                    Finally
                        ' Runs on every exit from the Try, including the failed-import Exit Sub
                        ' and any exception, so the wait screen and both connections do not stay
                        ' open.
                        If splashScreen IsNot Nothing Then
                            splashScreen.CloseWaitScreen()
                            splashScreen = Nothing
                        End If
                        If conn.State <> ConnectionState.Closed Then
                            conn.Close()
                        End If
                        If conn2.State <> ConnectionState.Closed Then
                            conn2.Close()
                        End If
                    End Try
                Else
                    MsgBox("import Failed, Please check the connection to server", MsgBoxStyle.Information, "Konfirmasi Data")
                    logging("import database master [Failed]")

                End If
            Else
                MsgBox("Please check the file again", MsgBoxStyle.Information, "Konfirmasi Data")
            End If


        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Dispose()
    End Sub

    Private Sub import_data_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        autorisasi_user()
        kode_branc = CStr(Menu_Utama.ToolStripStatusLabel5.Tag)
        Label3.Text = kode_branc
        logging("Open form of import data master")
    End Sub
    Public Function IsProcessRunning(ByVal name As String) As Boolean

        For Each clsProcess As Process In Process.GetProcesses
            ' Matches on a name prefix, so "mysql" also matches a process named "mysqld".
            If clsProcess.ProcessName.StartsWith(name) Then
                Return True
            End If
        Next
        Return False
    End Function
End Class
