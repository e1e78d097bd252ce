Imports Scripting
''' <summary>
''' Load has to finish before Import is used. It sets Label3.Text, which Button3_Click binds as the
''' branch in every branch-filtered query, and it may switch Button3 off. So the branch shown on the
''' form is the only branch an import can replace.
''' </summary>
Public Class import_data
    ''' <summary>
    ''' Reused for each row added to the duplicate customer list.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' These fields are filled by konek_database and by Load, and read when the import runs.
    ''' </summary>
    Dim username_lokal, password_lokal, server_lokal, port_lokal, kode_branc As String

    ''' <summary>
    ''' Returns the directory the runtime loaded the application from. It normally ends with a path
    ''' separator, so a caller can append a file name without adding one.
    ''' </summary>
    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function
    ''' <summary>
    ''' Reads the connection file and stores server, user, password and port in the form fields. The
    ''' mysql launch uses server_lokal and port_lokal from there. If the file is missing, it returns
    ''' False without any message.
    ''' </summary>
    Public Function konek_database() As Boolean
        ' The connection file name is written out in each of the five calls in this method, so
        ' renaming the file means changing every one of them. When this check fails the caller
        ' gets only False, and the message the user then sees comes from Button3_Click.
        If cek_file_koneksi("vndlnx.dll") = True Then
            ' "rusak" is the value baca_file_koneksi hands back for a file that cannot be used.
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                ' Returning False after this box leads Button3_Click to show its own failure
                ' message as well, so the user sees two boxes one after the other.
                MsgBox("Koneksi Gagal", MsgBoxStyle.Information, "Konfirmasi Data")
                Return False
            Else
                ' The file is read again for each field, so it must stay the same across these
                ' four reads. Fields 1 to 4 are server, user, password and port; field 0 is not
                ' read. A value with fewer than five pipe-separated fields throws here.
                Dim server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                Dim username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                Dim password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                Dim port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                ' The four values are copied into the fields before connect_database1 is tried, so
                ' they are set even when the connection then fails. Button3_Click only goes on to
                ' read them after a True result.
                username_lokal = username
                password_lokal = password
                server_lokal = server
                port_lokal = port
                ' connect_database1 receives the same four strings just stored. Only its Boolean
                ' result is used, and the fields are not cleared when it fails.
                If connect_database1(server, username, password, port) = True Then
                    Return True
                Else
                    MsgBox("Koneksi Gagal", MsgBoxStyle.Information, "Konfirmasi Data")
                    Return False
                End If

            End If
        Else
            ' Nothing is shown on this path and the fields keep whatever an earlier call stored in
            ' them.
            Return False
        End If
    End Function
    ''' <summary>
    ''' Import is enabled only when the first pipe field of ButtonItem191.Tag is not "0". The return
    ''' value is always True.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        ' Tag arrives as an Object and is split late-bound. A Tag with no pipe is compared whole,
        ' so "0" and "0|1" both switch Import off, while "1|0" or "2" switch it on.
        If Split(Menu_Utama.ButtonItem191.Tag, "|")(0) = "0" Then
            Button3.Enabled = False
        Else
            Button3.Enabled = True
        End If
        ' Load calls this without using the result. The only effect that matters is
        ' Button3.Enabled.
        Return True
    End Function
    ''' <summary>
    ''' FileName is preset to "*.sql;" so that a cancelled dialog leaves a name FileExists rejects.
    ''' In that case TextBox1 keeps its previous path.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' FileSystemObject comes from the Scripting COM library imported at the top of the file.
        ' Here it serves only the FileExists check below.
        Dim fso As Scripting.FileSystemObject
        Dim v_NamaFile, v_FileBackup As String
        fso = New Scripting.FileSystemObject
        OpenFileDialog1.FileName = "*.sql;"
        OpenFileDialog1.Filter = "sql(*.sql)|*.sql"
        ' The dialog result is not read. An accepted choice and a cancel are told apart only by
        ' whether FileName then names a file that exists.
        OpenFileDialog1.ShowDialog()
        v_NamaFile = OpenFileDialog1.FileName
        v_FileBackup = v_NamaFile
        ' FileExists is False for a folder as well as for the placeholder pattern. In both cases
        ' TextBox1 keeps what it had and the user gets no message.
        If Not fso.FileExists(v_FileBackup) Then
            Exit Sub
        Else
            ' Only the path is stored here. The file is read only when Import is pressed, and
            ' Button3_Click checks that it still exists first.
            TextBox1.Text = v_FileBackup
        End If
    End Sub
    ''' <summary>
    ''' Returns persen percent of list_data.ListView1's width, truncated by Int. A width of 500
    ''' gives 100 for 20 and 200 for 40.
    ''' </summary>
    Function pengaturan1(ByVal persen As Integer) As Integer
        ' Int drops the fraction, so the three columns can come to slightly less than the full
        ' width. A width of 333 gives 66 for 20 (66.6) and 133 for 40 (133.2), 332 in total.
        pengaturan1 = Int(list_data.ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' Pipes the chosen SQL backup into mysql, which is expected to fill the *_tampung staging
    ''' tables. The branch's live rows are then replaced table by table from staging. Each table is
    ''' cleared and copied only when staging holds rows for this branch. A table with no staged rows
    ''' keeps its live data unchanged. The statements run one after another with no transaction
    ''' around them, so an exception partway leaves the earlier tables replaced and the later ones
    ''' as they were.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' query holds each statement sent on conn. query1 holds each statement sent on conn2
        ' inside the master_cabang and inventory loops, where conn is busy with an open reader.
        Dim query, query1 As String
        query = ""
        query1 = ""
        ' m_datareader holds results read on conn. m_datareader1 takes the readers of commands on
        ' conn2, which run while m_datareader is still open.
        Dim m_datareader As MySql.Data.MySqlClient.MySqlDataReader
        Dim m_datareader1 As MySql.Data.MySqlClient.MySqlDataReader
        Dim lsCmd As MySql.Data.MySqlClient.MySqlCommand
        Dim lsCmd1 As MySql.Data.MySqlClient.MySqlCommand
        ' Stores the branch's live deposit_bank before master_cabang is replaced. It stays 0 when
        ' the live table has no row for the branch.
        Dim saldo_bank_depo1 As Integer = 0
        ' Becomes True as soon as the duplicate-code scan returns one row. It then picks the path
        ' that stops the import instead of replacing customers.
        Dim status_customer As Boolean = False
        ' Grows by one "code|mr|mrs*" entry per clashing customer and is split apart again when
        ' the list dialog is filled.
        Dim text_customer_same As String = ""
        ' Only assigned on the duplicate-customer path. On every other path it stays Nothing.
        Dim list_data1 As list_data
        ' An empty path exits without a message, while a path to a missing file shows one.
        If TextBox1.Text <> "" Then
            ' FileInfo.Exists is False when the path names a folder, so a folder path leads to the
            ' "check the file" message just as a missing file does.
            Dim di As New IO.FileInfo(TextBox1.Text)
            If di.Exists Then
                ' When the file is unusable or the connection fails, konek_database has already
                ' shown its own message, so the user sees that one and then the one in the Else
                ' below.
                If konek_database() = True Then
                    ' The wait screen is closed explicitly on the mysql-failure path, the
                    ' duplicate-customer path and the success path. An exception thrown by a query
                    ' below leaves this method before any of those calls runs.
                    Dim obj_class_import = New Class_splash
                    obj_class_import.ShowWaitScreen("Please Wait ")
                    ' User, host and port come from the connection file, and the password goes
                    ' through MYSQL_PWD, not the command line. Each value passes through
                    ' QuoteArgument, so a space or quote in it stays a single argument to mysql.exe.
                    Dim gagal As Boolean = False
                    Dim psi As New ProcessStartInfo("C:\vansql\mysql\bin\mysql.exe", "--user=" & QuoteArgument(username_lokal) & " --host=" & QuoteArgument(server_lokal) & " --port=" & QuoteArgument(port_lokal) & " direct_selling")
                    psi.EnvironmentVariables("MYSQL_PWD") = password_lokal
                    ' Must be False for standard input to be redirected and for the MYSQL_PWD
                    ' entry to be passed to mysql. Process.Start refuses redirected streams when
                    ' shell execute is on.
                    psi.UseShellExecute = False
                    ' Only standard input is redirected, so mysql's own output and error text are
                    ' not captured here. The failure message below can therefore report only that
                    ' writing failed or that the exit code was not 0.
                    psi.RedirectStandardInput = True
                    psi.WindowStyle = ProcessWindowStyle.Normal
                    ' If mysql.exe is not at that path, Process.Start throws and the exception
                    ' leaves the handler with the wait screen still up. Using disposes the Process
                    ' object once the block ends, after its exit code has been read.
                    Using proc As Process = Process.Start(psi)
                        Try
                            ' Reads the file checked above. Bytes are copied raw, so the file's
                            ' encoding reaches mysql unchanged.
                            Using input As IO.FileStream = IO.File.OpenRead(di.FullName)
                                input.CopyTo(proc.StandardInput.BaseStream)
                            End Using
                            ' Closing standard input gives mysql end of file. Without it mysql
                            ' keeps waiting for input and WaitForExit never returns.
                            proc.StandardInput.Close()
                        Catch ex As IO.IOException
                            ' Only IOException is caught here. That covers a failure reading the
                            ' backup file, and a write to mysql's input after mysql has already
                            ' exited, for example when it stopped on a bad statement partway
                            ' through the file.
                            gagal = True
                            ' mysql then never gets end of file, so it is ended here and
                            ' WaitForExit below returns.
                            If Not proc.HasExited Then proc.Kill()
                        End Try
                        ' Blocks the UI thread until mysql exits. The wait screen shown above is
                        ' the only feedback while this runs.
                        proc.WaitForExit()
                        ' mysql ends with a non-zero code when a statement in the file fails, and
                        ' a killed process reports a non-zero code too. So both an SQL error and
                        ' the kill path above reach the failure message.
                        If proc.ExitCode <> 0 Then
                            gagal = True
                        End If
                    End Using
                    ' The branch replacement below has not started when this exits, so the live
                    ' tables handled there keep their rows. Only what mysql ran from the file
                    ' itself has taken effect.
                    If gagal Then
                        obj_class_import.CloseWaitScreen()
                        MsgBox("import Failed, Please check the file again", MsgBoxStyle.Information, "Konfirmasi Data")
                        logging("import database [Failed]")
                        Exit Sub
                    End If
                    ' Written before any live table is changed. A second success entry, with a
                    ' capital I, is logged only after the whole replacement finishes. The first
                    ' entry alone therefore means the run stopped early, for example on the
                    ' duplicate-customer path.
                    logging("import database [Success]")
                    ' conn is declared outside this form. It is opened only when not already open,
                    ' and it is closed on the duplicate-customer path and at the end of a
                    ' successful run. An exception in between leaves it open.
                    If conn.State <> ConnectionState.Open Then
                        conn.Open()
                    End If
                    'collection_target_key
                    query = "select count(*) from collection_target_key_tampung where cabang = @cabang"
                    ' These rows are matched on a cabang column equal to Label3.Text, so branch
                    ' "BDG" selects only rows whose cabang is exactly "BDG". The same equality key
                    ' is used for outstanding_collection_lock, its detail table, customer,
                    ' customer_sub, nomor_bank and piutang.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    ' ExecuteScalar returns an Object and is compared late-bound against 0. A
                    ' count of 0 means the backup carries nothing for this branch, and the live
                    ' rows are kept.
                    If lsCmd.ExecuteScalar <> 0 Then
                        ' The delete must come before the insert, or the rows just copied would be
                        ' wiped along with the old ones. If the insert then throws, the branch is
                        ' left with no rows in this table.
                        query = "delete from collection_target_key where cabang = @cabang"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        ' The delete runs inside ExecuteReader. Closing the reader right away
                        ' frees conn for the next command. That is required because a connection
                        ' holds only one open reader at a time.
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        ' The insert uses select * positionally. The staging table must have the
                        ' same columns, in the same order, as the live table, or the insert fails
                        ' or lands values in the wrong columns.
                        query = "insert into collection_target_key select *from collection_target_key_tampung where cabang = @cabang"
                        ' The insert closes the pair. The next table starts with its own count and
                        ' does not depend on whether this one was replaced.
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'outstanding_collection_lock
                    query = "select count(*) from outstanding_collection_lock_tampung where cabang = @cabang"
                    ' Same count, delete and insert pattern on the next table. A count of 0 leaves
                    ' outstanding_collection_lock as it is, even when it holds rows for this
                    ' branch.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from outstanding_collection_lock where cabang = @cabang"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into outstanding_collection_lock select *from outstanding_collection_lock_tampung where cabang = @cabang"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'outstanding_collection_detail_lock
                    query = "select count(*) from outstanding_collection_detail_lock_tampung where cabang = @cabang"
                    ' The detail table has its own count. A backup holding lock headers but no
                    ' lock details replaces the headers and keeps the old detail rows.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from outstanding_collection_detail_lock where cabang = @cabang"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into outstanding_collection_detail_lock select *from outstanding_collection_detail_lock_tampung where cabang = @cabang"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'billing
                    query = "select count(*) from billing_tampung where nomor_sales_order like CONCAT(@cabang, '-%')"
                    ' Billing has no cabang test here. Rows are picked by a sales order number
                    ' that starts with the branch code and a hyphen. With branch "BDG" the pattern
                    ' is 'BDG-%', which matches "BDG-0001" but not "BDGX-0001" or "XBDG-1". The
                    ' code goes into a LIKE pattern, so a '%' or '_' inside it acts as a wildcard.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from billing where nomor_sales_order like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into billing select *from billing_tampung where nomor_sales_order like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'billing_detail
                    query = "select count(*) from billing_detail_tampung where nomor_sales_order like CONCAT(@cabang, '-%')"
                    ' billing_detail uses the same nomor_sales_order prefix and is counted on its
                    ' own, so it can be replaced even when billing itself was kept.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from billing_detail where nomor_sales_order like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into billing_detail select *from billing_detail_tampung where nomor_sales_order like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'billing_pra
                    query = "select count(*) from billing_pra_tampung where nomor_sales_order like CONCAT(@cabang, '-%')"
                    ' billing_pra follows the same prefix rule and LIKE pattern as the two billing
                    ' tables above.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from billing_pra where nomor_sales_order like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into billing_pra select *from billing_pra_tampung where nomor_sales_order like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    ' Runs the billing_pra step a second time. Staging has not changed since the
                    ' first pass, so the live rows end the same as after it, with one more delete
                    ' and insert done.
                    query = "select count(*) from billing_pra_tampung where nomor_sales_order like CONCAT(@cabang, '-%')"
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from billing_pra where nomor_sales_order like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into billing_pra select *from billing_pra_tampung where nomor_sales_order like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'customer
                    query = "select count(*) from customer_tampung where cabang = @cabang"
                    ' Customers are the only branch table with an extra guard. Before anything is
                    ' deleted, the staged customer codes are compared with live customers held
                    ' outside this branch.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        ' Already False from its declaration. Only the scan below can set it True.
                        status_customer = False
                        ' This runs before the branch's own customers are deleted, so those are
                        ' left out: a customer row joining here belongs to another branch, or has
                        ' no cabang, and shares a code with a staged customer of this branch.
                        query = "select b.customer_code, b.customer_name_mr, b.customer_name_mrs  from customer a, customer_tampung b where a.customer_code = b.customer_code and a.cabang <> @cabang and b.cabang = @cabang"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        ' The reader keeps conn busy until it is closed below, so no other command
                        ' may run on conn inside this loop.
                        m_datareader = lsCmd.ExecuteReader
                        Do While m_datareader.Read
                            ' Each match becomes "code|mr|mrs*". A '|' or '*' inside a name shifts
                            ' the split fields below. A NULL name makes GetString throw.
                            text_customer_same = text_customer_same & m_datareader.GetString("customer_code") & "|" & m_datareader.GetString("customer_name_mr") & "|" & m_datareader.GetString("customer_name_mrs") & "*"
                            ' Set on every row read, but one row is enough to turn the import onto
                            ' the duplicate path.
                            status_customer = True
                        Loop
                        m_datareader.Close()
                        lsCmd.Dispose()
                        ' The branch's customers are replaced only when no code is shared. On the
                        ' duplicate path the branch keeps its live customers, every table handled
                        ' above has already been replaced, and nothing from customer_sub onward runs.
                        If status_customer = False Then
                            ' Runs only when the scan found no shared code. A single clash
                            ' therefore stops the whole customer replacement, not just the
                            ' clashing customer.
                            query = "delete from customer where cabang = @cabang"
                            lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                            lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                            m_datareader = lsCmd.ExecuteReader
                            m_datareader.Close()
                            lsCmd.Dispose()

                            query = "insert into customer select *from customer_tampung where cabang = @cabang"
                            lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                            lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                            m_datareader = lsCmd.ExecuteReader
                            m_datareader.Close()
                            lsCmd.Dispose()
                        Else
                            ' Closed before the message box so that it does not sit over the
                            ' message and the list that follows.
                            obj_class_import.CloseWaitScreen()
                            ' The message comes first. The list naming each clashing code opens
                            ' only after it is dismissed.
                            MsgBox("Import can not be continued because there are the same customer code", MsgBoxStyle.Information, "Information")
                            ' i_potong10 walks the split entries and i_loop_rincian_potong10
                            ' counts the rows added. Both advance by one per entry, so they stay
                            ' equal.
                            Dim i_potong10, i_loop_rincian_potong10 As Integer
                            Dim Proses10 As String
                            Dim hasil_pecah_potong10() As String

                            Proses10 = text_customer_same
                            ' The trailing '*' leaves an empty last element. With "A1|X|Y*B2|P|Q*"
                            ' the split gives 3 elements and the loop below reads indexes 0 and 1
                            ' only.
                            hasil_pecah_potong10 = Proses10.Split("*"c)
                            ' conn is closed before the dialog opens because the method exits
                            ' after it. The next import reopens conn at the check above.
                            conn.Close()
                            ' A new list_data instance, separate from the default instance that
                            ' pengaturan1 measures for the column widths.
                            list_data1 = New list_data()

                            ' The window title and heading label set for this use of the shared
                            ' list form.
                            list_data1.Text = "Data of Same Customer Code "
                            list_data1.Label155.Text = "List Of Data"

                            ' Columns are cleared here and items a few lines down. The dialog
                            ' therefore shows only the three columns and the rows built below,
                            ' whatever the designer placed in the list.
                            list_data1.ListView1.Columns.Clear()
                            list_data1.ListView1.View = View.Details
                            list_data1.ListView1.GridLines = True
                            list_data1.ListView1.Scrollable = True
                            list_data1.ListView1.FullRowSelect = True

                            ' Widths come from pengaturan1, which measures the default list_data
                            ' instance's ListView1, not list_data1's.
                            list_data1.ListView1.Columns.Add("Customer code", pengaturan1(20), HorizontalAlignment.Left)
                            list_data1.ListView1.Columns.Add("Customer name Mr", pengaturan1(40), HorizontalAlignment.Left)
                            list_data1.ListView1.Columns.Add("Customer name Mrs", pengaturan1(40), HorizontalAlignment.Left)

                            ' Clickable headers make the list raise ColumnClick. What a click does
                            ' depends on list_data's own handlers.
                            list_data1.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
                            list_data1.ListView1.Items.Clear()
                            ' Holds the same percentages used for the three column widths above.
                            list_data1.ListView1.Tag = "20|40|40"
                            ' Starting at 0 keeps this counter equal to the index of the next item
                            ' added.
                            i_loop_rincian_potong10 = 0

                            ' Length - 2 skips the empty element left by the trailing '*'. When
                            ' there is exactly one match, the loop runs once for index 0.
                            For i_potong10 = 0 To hasil_pecah_potong10.Length - 2
                                ' Each entry is split once per column. "A1|X|Y" gives item text
                                ' "A1" with sub-items "X" and "Y". Only the first three parts are
                                ' used.
                                item = list_data1.ListView1.Items.Add(Split(hasil_pecah_potong10(i_potong10), "|")(0))
                                item.SubItems.Add(Split(hasil_pecah_potong10(i_potong10), "|")(1))
                                item.SubItems.Add(Split(hasil_pecah_potong10(i_potong10), "|")(2))

                                ' The row number is stored as an Integer in the item's Tag.
                                item.Tag = i_loop_rincian_potong10
                                ' Items are added in order, so i_loop_rincian_potong10 equals the
                                ' new item's index. That lets Items.Item address the row just
                                ' added.
                                list_data1.ListView1.Items.Item(i_loop_rincian_potong10).Tag = i_loop_rincian_potong10
                                ' Even rows get the light blue and odd rows white: row 0 blue, row
                                ' 1 white, row 2 blue.
                                If i_loop_rincian_potong10 Mod 2 = 0 Then
                                    list_data1.ListView1.Items.Item(i_loop_rincian_potong10).BackColor = Color.FromArgb(223, 237, 254)
                                Else
                                    list_data1.ListView1.Items.Item(i_loop_rincian_potong10).BackColor = Color.White
                                End If
                                ' Advanced after the colouring, so the next row takes the other
                                ' colour.
                                i_loop_rincian_potong10 = i_loop_rincian_potong10 + 1
                            Next


                            ' ShowDialog blocks until the list is closed. The import form stays
                            ' open afterwards, because Exit Sub skips the Dispose at the end of
                            ' the success path.
                            list_data1.ShowDialog()
                            ' conn2 was not opened on this path, so closing conn above leaves no
                            ' connection open from this run.
                            Exit Sub
                        End If

                    End If
                    'customer
                    'customer_sub
                    query = "select count(*) from customer_sub_tampung where cabang = @cabang"
                    ' Reached when customers were replaced or when staging held no customers for
                    ' this branch. On the duplicate path the method has already returned.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from customer_sub where cabang = @cabang"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        ' This insert lists its columns explicitly, so customer_sub_tampung column
                        ' order does not matter here. Live columns not listed take their defaults.
                        query = "insert into customer_sub (consumen_code, consumen_name_mr, consumen_name_mrs, address1, address2, post_code, location_code, phone, npwp, coordinator_code, invoice_number, product_code, product_name, quantity,cabang) select consumen_code, consumen_name_mr, consumen_name_mrs, address1, address2, post_code, location_code, phone, npwp, coordinator_code, invoice_number, product_code, product_name, quantity,cabang from customer_sub_tampung where cabang = @cabang"
                        ' Fifteen columns are named on each side, so customer_sub_tampung must
                        ' have every one of them under these names.
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'customer_sub
                    'entry_actual_of_sales
                    query = "select count(*) from entry_actual_of_sales_tampung where nomor_sales_order like CONCAT(@cabang, '-%')"
                    ' Actual sales rows go by the nomor_sales_order prefix, with the same 'BDG-%'
                    ' style of pattern used for billing.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from entry_actual_of_sales where nomor_sales_order like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into entry_actual_of_sales select *from entry_actual_of_sales_tampung where nomor_sales_order like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'entry_actual_of_sales_item
                    query = "select count(*) from entry_actual_of_sales_item_tampung where nomor like CONCAT(@cabang, '-%')"
                    ' The item tables here and below use a column named nomor for the same
                    ' branch-and-hyphen prefix, so branch "BDG" matches a nomor such as "BDG-17".
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from entry_actual_of_sales_item where nomor like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into entry_actual_of_sales_item select *from entry_actual_of_sales_item_tampung where nomor like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'entry_collection
                    query = "select count(*) from entry_collection_tampung where nomor like CONCAT(@cabang, '-%')"
                    ' entry_collection uses the nomor prefix. Header and item tables are replaced
                    ' on separate counts, so one can change without the other.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from entry_collection where nomor like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into entry_collection select *from entry_collection_tampung where nomor like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'entry_collection_item
                    query = "select count(*) from entry_collection_item_tampung where nomor like CONCAT(@cabang, '-%')"
                    ' Collection items are matched on nomor with the same prefix pattern.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from entry_collection_item where nomor like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into entry_collection_item select *from entry_collection_item_tampung where nomor like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'entry_credit_notes
                    query = "select count(*) from entry_credit_notes_tampung where nomor like CONCAT(@cabang, '-%')"
                    ' Credit notes are matched on nomor.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from entry_credit_notes where nomor like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into entry_credit_notes select *from entry_credit_notes_tampung where nomor like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'entry_credit_notes_item
                    query = "select count(*) from entry_credit_notes_item_tampung where nomor like CONCAT(@cabang, '-%')"
                    ' Credit note items are matched on nomor.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from entry_credit_notes_item where nomor like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into entry_credit_notes_item select *from entry_credit_notes_item_tampung where nomor like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'entry_credit_notes_detail
                    query = "select count(*) from entry_credit_notes_detail_tampung where nomor like CONCAT(@cabang, '-%')"
                    ' Credit note details are the third of the three credit-note tables, each
                    ' replaced on its own count.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from entry_credit_notes_detail where nomor like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into entry_credit_notes_detail select *from entry_credit_notes_detail_tampung where nomor like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'entry_deliveryman_assignment
                    query = "select count(*) from entry_deliveryman_assignment_tampung where nomor_sales_order like CONCAT(@cabang, '-%')"
                    ' Deliveryman assignments go by nomor_sales_order, not nomor.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from entry_deliveryman_assignment where nomor_sales_order like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into entry_deliveryman_assignment select *from entry_deliveryman_assignment_tampung where nomor_sales_order like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'entry_lembar_hasil_inkaso
                    query = "select count(*) from entry_lembar_hasil_inkaso_tampung where nomor like CONCAT(@cabang, '-%')"
                    ' Inkaso sheets are matched on nomor.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from entry_lembar_hasil_inkaso where nomor like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into entry_lembar_hasil_inkaso select *from entry_lembar_hasil_inkaso_tampung where nomor like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'entry_lembar_hasil_inkaso_item
                    query = "select count(*) from entry_lembar_hasil_inkaso_item_tampung where nomor like CONCAT(@cabang, '-%')"
                    ' Inkaso sheet items are matched on nomor.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from entry_lembar_hasil_inkaso_item where nomor like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into entry_lembar_hasil_inkaso_item select *from entry_lembar_hasil_inkaso_item_tampung where nomor like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'entry_post_verification_order
                    query = "select count(*) from entry_post_verification_order_tampung where nomor_sales_order like CONCAT(@cabang, '-%')"
                    ' Post-verification orders go by nomor_sales_order.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from entry_post_verification_order where nomor_sales_order like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into entry_post_verification_order select *from entry_post_verification_order_tampung where nomor_sales_order like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'entry_sales_order
                    query = "select count(*) from entry_sales_order_tampung where nomor like CONCAT(@cabang, '-%')"
                    ' Sales orders are matched on nomor.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from entry_sales_order where nomor like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into entry_sales_order select *from entry_sales_order_tampung where nomor like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'entry_sales_order_item
                    query = "select count(*) from entry_sales_order_item_tampung where nomor like CONCAT(@cabang, '-%')"
                    ' Sales order items are matched on nomor.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from entry_sales_order_item where nomor like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into entry_sales_order_item select *from entry_sales_order_item_tampung where nomor like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'entry_verificator_assignment
                    query = "select count(*) from entry_verificator_assignment_tampung where nomor_sales_order like CONCAT(@cabang, '-%')"
                    ' Verificator assignments go by nomor_sales_order.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from entry_verificator_assignment where nomor_sales_order like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into entry_verificator_assignment select *from entry_verificator_assignment_tampung where nomor_sales_order like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'entry_inventory_transactions
                    query = "select count(*) from entry_inventory_transactions_tampung where no_document like CONCAT(@cabang, '-%')"
                    ' Inventory transactions use a third key column, no_document, with the same
                    ' branch-and-hyphen prefix.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from entry_inventory_transactions where no_document like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into entry_inventory_transactions select *from entry_inventory_transactions_tampung where no_document like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'entry_inventory_transactions_item
                    query = "select count(*) from entry_inventory_transactions_item_tampung where no_document like CONCAT(@cabang, '-%')"
                    ' Inventory transaction items are matched on no_document as well.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from entry_inventory_transactions_item where no_document like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into entry_inventory_transactions_item select *from entry_inventory_transactions_item_tampung where no_document like CONCAT(@cabang, '-%')"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'nomor_bank
                    query = "select count(*) from nomor_bank_tampung where cabang = @cabang"
                    ' Back to the cabang equality key, for nomor_bank and for piutang below.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from nomor_bank where cabang = @cabang"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        ' This insert lists its columns, so nomor_bank_tampung column order does
                        ' not matter. Live columns not listed take their defaults. piutang below
                        ' follows the same rule.
                        query = "insert into nomor_bank (bank_number,tanggal_create,deposit,deposit_kwitansi,margin,status,cabang,no_deposit) select bank_number,tanggal_create,deposit,deposit_kwitansi,margin,status,cabang,no_deposit from nomor_bank_tampung where cabang = @cabang"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'piutang
                    query = "select count(*) from piutang_tampung where cabang = @cabang"
                    ' piutang is matched on cabang equality and filled by an explicit four-column
                    ' insert.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    If lsCmd.ExecuteScalar <> 0 Then
                        query = "delete from piutang where cabang = @cabang"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into piutang (tanggal,akhir_tahun,total_piutang,cabang) select tanggal,akhir_tahun,total_piutang,cabang from piutang_tampung where cabang = @cabang"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If

                    'sales_asm
                    Dim cek_kolom As Integer
                    ' Counts the columns of sales_asm_tampung. Exactly 3 takes the short layout:
                    ' only code and name are copied, and existing asm rows are left as they are.
                    ' Any other count, including 0 when the table is absent, takes the full
                    ' layout. In that case staged codes are deleted from sales_asm first, so their
                    ' rows are fully overwritten by the backup.
                    query = "SELECT count(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE `TABLE_SCHEMA` = 'direct_selling' and TABLE_NAME = 'sales_asm_tampung' "
                    ' TABLE_SCHEMA is fixed to direct_selling, the database name also passed to
                    ' mysql.exe. A staging table in any other schema is not counted.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    ' ExecuteScalar returns the count as a boxed value, which is converted to
                    ' Integer implicitly before the comparison below.
                    cek_kolom = lsCmd.ExecuteScalar
                    If cek_kolom = 3 Then
                        ' Only codes absent from sales_asm are added. With staged A1 and A2 and A1
                        ' already live, just A2 is added and A1 keeps its current name.
                        query = "insert into sales_asm(asm_code,asm_name) SELECT asm_code,asm_name FROM sales_asm_tampung WHERE NOT EXISTS (SELECT * FROM sales_asm WHERE sales_asm_tampung.asm_code = sales_asm.asm_code)"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    Else
                        ' Deleting the staged codes first means the NOT EXISTS in the insert below
                        ' only holds back codes that were not in staging. Every staged code gets
                        ' reinserted with the backup's values.
                        query = "delete from sales_asm where asm_code in (select asm_code from sales_asm_tampung)"
                        ' When the count was 0 because sales_asm_tampung does not exist, the
                        ' subquery in this statement fails and the method stops here.
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        ' Sixteen columns are named on both sides, so the full layout needs every
                        ' one of them under these names in sales_asm_tampung.
                        query = "insert into sales_asm(asm_code,asm_name,nik, tempat_lahir, tgl_lahir, alamat, provinsi, kabupaten, kecamatan, desa, no_tlp, status_perkawinan, keterangan, registration_date, last_sales_date, file_foto) SELECT asm_code,asm_name,nik, tempat_lahir, tgl_lahir, alamat, provinsi, kabupaten, kecamatan, desa, no_tlp, status_perkawinan, keterangan, registration_date, last_sales_date, file_foto FROM sales_asm_tampung WHERE NOT EXISTS (SELECT * FROM sales_asm WHERE sales_asm_tampung.asm_code = sales_asm.asm_code)"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    ' Insert only. A canvas code already present keeps its current name, and
                    ' staged changes to it are ignored.
                    query = "insert into sales_canvas(canvas_code,canvas_name) SELECT canvas_code,canvas_name FROM sales_canvas_tampung WHERE NOT EXISTS (SELECT * FROM sales_canvas WHERE sales_canvas_tampung.canvas_code = sales_canvas.canvas_code)"
                    ' sales_canvas has no column-count check and no branch filter, so every staged
                    ' canvas code is considered, whichever branch it came from.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    m_datareader = lsCmd.ExecuteReader
                    m_datareader.Close()
                    lsCmd.Dispose()

                    ' sales_db follows the sales_asm rule, keyed on kode_db. Exactly 3 staging
                    ' columns means only new codes are inserted; any other count means staged
                    ' codes are rewritten in full.
                    query = "SELECT count(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE `TABLE_SCHEMA` = 'direct_selling' and TABLE_NAME = 'sales_db_tampung' "
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    cek_kolom = lsCmd.ExecuteScalar
                    If cek_kolom = 3 Then
                        ' Short layout: only kode_db values not yet present are added.
                        query = "insert into sales_db(kode_db,nama_db) SELECT kode_db,nama_db FROM sales_db_tampung WHERE NOT EXISTS (SELECT * FROM sales_db WHERE sales_db_tampung.kode_db = sales_db.kode_db)"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    Else
                        ' Full layout: staged kode_db rows are removed so that the insert below
                        ' writes them back with every backup column.
                        query = "delete from sales_db where kode_db in (select kode_db from sales_db_tampung)"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into sales_db(kode_db,nama_db,nik, tempat_lahir, tgl_lahir, alamat, provinsi, kabupaten, kecamatan, desa, no_tlp, status_perkawinan, keterangan, registration_date, last_sales_date, file_foto) SELECT kode_db,nama_db,nik, tempat_lahir, tgl_lahir, alamat, provinsi, kabupaten, kecamatan, desa, no_tlp, status_perkawinan, keterangan, registration_date, last_sales_date, file_foto FROM sales_db_tampung WHERE NOT EXISTS (SELECT * FROM sales_db WHERE sales_db_tampung.kode_db = sales_db.kode_db)"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If

                    ' sales_pd uses the same column-count rule, keyed on kode_pd.
                    query = "SELECT count(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE `TABLE_SCHEMA` = 'direct_selling' and TABLE_NAME = 'sales_pd_tampung' "
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    cek_kolom = lsCmd.ExecuteScalar
                    If cek_kolom = 3 Then
                        m_datareader.Close()
                        lsCmd.Dispose()
                        ' On the short layout only new kode_pd values are added, and existing ones
                        ' keep their names.
                        query = "insert into sales_pd(kode_pd,nama_pd) SELECT kode_pd,nama_pd FROM sales_pd_tampung WHERE NOT EXISTS (SELECT * FROM sales_pd WHERE sales_pd_tampung.kode_pd = sales_pd.kode_pd)"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    Else
                        ' Staged kode_pd rows are removed first and then rewritten from staging by
                        ' the insert below.
                        query = "delete from sales_pd where kode_pd in (select kode_pd from sales_pd_tampung)"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into sales_pd(kode_pd,nama_pd,nik, tempat_lahir, tgl_lahir, alamat, provinsi, kabupaten, kecamatan, desa, no_tlp, status_perkawinan, keterangan, registration_date, last_sales_date, file_foto) SELECT kode_pd,nama_pd,nik, tempat_lahir, tgl_lahir, alamat, provinsi, kabupaten, kecamatan, desa, no_tlp, status_perkawinan, keterangan, registration_date, last_sales_date, file_foto FROM sales_pd_tampung WHERE NOT EXISTS (SELECT * FROM sales_pd WHERE sales_pd_tampung.kode_pd = sales_pd.kode_pd)"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'sales_tm
                    query = "SELECT count(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE `TABLE_SCHEMA` = 'direct_selling' and TABLE_NAME = 'sales_tm_tampung' "
                    ' sales_tm uses the same column-count rule, keyed on kode_tm.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    cek_kolom = lsCmd.ExecuteScalar
                    If cek_kolom = 3 Then
                        query = "insert into sales_tm(kode_tm,nama_tm) SELECT kode_tm,nama_tm FROM sales_tm_tampung WHERE NOT EXISTS (SELECT * FROM sales_tm WHERE sales_tm_tampung.kode_tm = sales_tm.kode_tm)"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    Else
                        ' Full layout: staged kode_tm rows are deleted so that the backup's
                        ' versions replace them.
                        query = "delete from sales_tm where kode_tm in (select kode_tm from sales_tm_tampung)"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into sales_tm(kode_tm,nama_tm,nik, tempat_lahir, tgl_lahir, alamat, provinsi, kabupaten, kecamatan, desa, no_tlp, status_perkawinan, keterangan, registration_date, last_sales_date, file_foto) SELECT kode_tm,nama_tm,nik, tempat_lahir, tgl_lahir, alamat, provinsi, kabupaten, kecamatan, desa, no_tlp, status_perkawinan, keterangan, registration_date, last_sales_date, file_foto FROM sales_tm_tampung WHERE NOT EXISTS (SELECT * FROM sales_tm WHERE sales_tm_tampung.kode_tm = sales_tm.kode_tm)"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'sales_twoinone
                    query = "SELECT count(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE `TABLE_SCHEMA` = 'direct_selling' and TABLE_NAME = 'sales_twoinone_tampung' "
                    ' sales_twoinone uses the same column-count rule, keyed on kode_twoinone.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    cek_kolom = lsCmd.ExecuteScalar
                    If cek_kolom = 3 Then
                        query = "insert into sales_twoinone(kode_twoinone,nama_twoinone) SELECT kode_twoinone,nama_twoinone FROM sales_twoinone_tampung WHERE NOT EXISTS (SELECT * FROM sales_twoinone WHERE sales_twoinone_tampung.kode_twoinone = sales_twoinone.kode_twoinone)"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    Else
                        query = "delete from sales_twoinone where kode_twoinone in (select kode_twoinone from sales_twoinone_tampung)"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()

                        query = "insert into sales_twoinone(kode_twoinone,nama_twoinone,nik, tempat_lahir, tgl_lahir, alamat, provinsi, kabupaten, kecamatan, desa, no_tlp, status_perkawinan, keterangan, registration_date, last_sales_date, file_foto) SELECT kode_twoinone,nama_twoinone,nik, tempat_lahir, tgl_lahir, alamat, provinsi, kabupaten, kecamatan, desa, no_tlp, status_perkawinan, keterangan, registration_date, last_sales_date, file_foto FROM sales_twoinone_tampung WHERE NOT EXISTS (SELECT * FROM sales_twoinone WHERE sales_twoinone_tampung.kode_twoinone = sales_twoinone.kode_twoinone)"
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        m_datareader = lsCmd.ExecuteReader
                        m_datareader.Close()
                        lsCmd.Dispose()
                    End If
                    'operation_collector
                    query = "insert into operation_collector(kode_collector,nama_collector) SELECT kode_collector,nama_collector FROM operation_collector_tampung WHERE NOT EXISTS (SELECT * FROM operation_collector WHERE operation_collector_tampung.kode_collector = operation_collector.kode_collector)"
                    ' From here to the truck table every statement is insert-only with no branch
                    ' filter. Codes not yet present are added, and existing rows are never updated
                    ' or deleted.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    m_datareader = lsCmd.ExecuteReader
                    m_datareader.Close()
                    lsCmd.Dispose()
                    'operation_coordinator
                    query = "insert into operation_coordinator(kode_coordinator,nama_coordinator) SELECT kode_coordinator,nama_coordinator FROM operation_coordinator_tampung WHERE NOT EXISTS (SELECT * FROM operation_coordinator WHERE operation_coordinator_tampung.kode_coordinator = operation_coordinator.kode_coordinator)"
                    ' Coordinators are keyed on kode_coordinator.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    m_datareader = lsCmd.ExecuteReader
                    m_datareader.Close()
                    lsCmd.Dispose()
                    'operation_spv
                    query = "insert into operation_spv(spv_code,spv_name) SELECT spv_code,spv_name FROM operation_spv_tampung WHERE NOT EXISTS (SELECT * FROM operation_spv WHERE operation_spv_tampung.spv_code = operation_spv.spv_code)"
                    ' Supervisors are keyed on spv_code.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    m_datareader = lsCmd.ExecuteReader
                    m_datareader.Close()
                    lsCmd.Dispose()
                    'operation_verificator
                    query = "insert into operation_verificator(kode_verificator,nama_verificator) SELECT kode_verificator,nama_verificator FROM operation_verificator_tampung WHERE NOT EXISTS (SELECT * FROM operation_verificator WHERE operation_verificator_tampung.kode_verificator = operation_verificator.kode_verificator)"
                    ' Verificators are keyed on kode_verificator.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    m_datareader = lsCmd.ExecuteReader
                    m_datareader.Close()
                    lsCmd.Dispose()
                    'deliveryman
                    query = "insert into deliveryman(deliveryman_code,deliveryman_name) SELECT deliveryman_code,deliveryman_name FROM deliveryman_tampung WHERE NOT EXISTS (SELECT * FROM deliveryman WHERE deliveryman_tampung.deliveryman_code = deliveryman.deliveryman_code)"
                    ' Deliverymen are keyed on deliveryman_code.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    m_datareader = lsCmd.ExecuteReader
                    m_datareader.Close()
                    lsCmd.Dispose()
                    'helper
                    query = "insert into helper(helper_code,helper_name) SELECT helper_code,helper_name FROM helper_tampung WHERE NOT EXISTS (SELECT * FROM helper WHERE helper_tampung.helper_code = helper.helper_code)"
                    ' Helpers are keyed on helper_code.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    m_datareader = lsCmd.ExecuteReader
                    m_datareader.Close()
                    lsCmd.Dispose()
                    'warehouse
                    query = "insert into warehouse(warehouse_code,warehouse_name) SELECT warehouse_code,warehouse_name FROM warehouse_tampung WHERE NOT EXISTS (SELECT * FROM warehouse WHERE warehouse_tampung.warehouse_code = warehouse.warehouse_code)"
                    ' A warehouse already present keeps its name here. The inventory step at the
                    ' end still replaces stock for every warehouse listed in warehouse_tampung.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    m_datareader = lsCmd.ExecuteReader
                    m_datareader.Close()
                    lsCmd.Dispose()
                    'truck
                    query = "insert into truck(truck_number,type_of_truck,status) SELECT truck_number,type_of_truck,status FROM truck_tampung WHERE NOT EXISTS (SELECT * FROM truck WHERE truck_tampung.truck_number = truck.truck_number)"
                    ' Trucks copy number, type and status, and only for truck numbers not yet
                    ' present.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    m_datareader = lsCmd.ExecuteReader
                    m_datareader.Close()
                    lsCmd.Dispose()
                    'master_cabang
                    If conn2.State <> ConnectionState.Open Then
                        ' conn2 is also declared outside this form. It is opened only here, and
                        ' only for the writes in the two loops below, which run while a reader
                        ' holds conn.
                        conn2.Open()
                    End If
                    ' This read must come before the loop below. That loop deletes the live row,
                    ' which would otherwise lose the balance the update writes back.
                    query = "select * from master_cabang where kode_cabang = @cabang"
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    ' select * is used, but only deposit_bank is taken from each row.
                    m_datareader = lsCmd.ExecuteReader
                    Do While m_datareader.Read
                        ' Held as Integer. A deposit_bank with a fraction is rounded when the
                        ' string is converted, and a value above 2,147,483,647 throws. If several
                        ' rows match, the last one read wins. If none match, the value stays 0.
                        saldo_bank_depo1 = m_datareader.GetString("deposit_bank")
                    Loop
                    m_datareader.Close()
                    lsCmd.Dispose()
                    ' Reads on conn while the delete, insert and update below go through conn2.
                    ' Each staged row for this branch repeats the delete, insert and deposit
                    ' restore.
                    query = "select * from master_cabang_tampung where kode_cabang = @cabang"
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    lsCmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    m_datareader = lsCmd.ExecuteReader
                    ' With branch "BDG" and one staged row, one pass deletes the live BDG row,
                    ' copies the staged one and then writes the saved balance into it.
                    Do While m_datareader.Read
                        query1 = "delete from master_cabang where kode_cabang = @kode_cabang"
                        ' A second connection is required here because m_datareader keeps conn
                        ' busy until the loop ends. A command on conn inside the loop would fail
                        ' while that reader is open.
                        lsCmd1 = New MySql.Data.MySqlClient.MySqlCommand(query1, conn2)
                        ' The code read back from the staged row equals Label3.Text, since the
                        ' outer select filters on it.
                        lsCmd1.Parameters.AddWithValue("@kode_cabang", m_datareader.GetString("kode_cabang"))
                        m_datareader1 = lsCmd1.ExecuteReader
                        m_datareader1.Close()
                        lsCmd1.Dispose()

                        ' The insert selects from master_cabang_tampung by code rather than using
                        ' the reader's current row, so on each pass it copies every staged row
                        ' with this code.
                        query1 = "insert into master_cabang (kode_cabang,nama_cabang,invoice,kuitansi,lhi,taxable,deposit_bank,kode_bank,durasi_duedate) select kode_cabang,nama_cabang,invoice,kuitansi,lhi,taxable,deposit_bank,kode_bank,durasi_duedate from master_cabang_tampung where kode_cabang = @kode_cabang"
                        lsCmd1 = New MySql.Data.MySqlClient.MySqlCommand(query1, conn2)
                        lsCmd1.Parameters.AddWithValue("@kode_cabang", m_datareader.GetString("kode_cabang"))
                        m_datareader1 = lsCmd1.ExecuteReader
                        m_datareader1.Close()
                        lsCmd1.Dispose()


                        ' Runs after the insert on purpose. The insert copies the branch's
                        ' deposit_bank from the backup, and this line puts back the central
                        ' balance read above. Every other master_cabang column takes the backup's
                        ' value. If the branch had no master_cabang row before the import, the
                        ' saved balance is 0 and that is what gets written.
                        query1 = "update master_cabang set deposit_bank = " & Int(saldo_bank_depo1) & " where kode_cabang = @kode_cabang"
                        ' The balance sits in the SQL text above as digits, so a saved 2500000
                        ' gives "set deposit_bank = 2500000". Only the branch code travels as a
                        ' parameter.
                        lsCmd1 = New MySql.Data.MySqlClient.MySqlCommand(query1, conn2)
                        lsCmd1.Parameters.AddWithValue("@kode_cabang", m_datareader.GetString("kode_cabang"))
                        m_datareader1 = lsCmd1.ExecuteReader
                        m_datareader1.Close()
                        lsCmd1.Dispose()
                    Loop
                    ' Closing the outer reader frees conn for the warehouse read that follows.
                    m_datareader.Close()
                    lsCmd.Dispose()
                    'warehouse_tampung
                    query = "select * from warehouse_tampung "
                    ' warehouse_tampung is read without any branch filter.
                    lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    ' This reader holds conn for the whole loop, so every write inside it goes
                    ' through conn2.
                    m_datareader = lsCmd.ExecuteReader
                    ' There is no count check here, unlike the branch tables above. Every
                    ' warehouse in warehouse_tampung, from any branch, has its live
                    ' inventory_product rows deleted. A warehouse listed in staging with no rows
                    ' in inventory_product_tampung ends up with no inventory at all.
                    Do While m_datareader.Read
                        ' With staged warehouses W1 and W2, all W1 and W2 rows in
                        ' inventory_product are cleared. Each is then refilled from
                        ' inventory_product_tampung for that code alone.
                        query1 = "delete from inventory_product where warehouse_code = @warehouse_code"
                        lsCmd1 = New MySql.Data.MySqlClient.MySqlCommand(query1, conn2)
                        lsCmd1.Parameters.AddWithValue("@warehouse_code", m_datareader.GetString("warehouse_code"))
                        m_datareader1 = lsCmd1.ExecuteReader
                        m_datareader1.Close()
                        lsCmd1.Dispose()

                        query1 = "insert into inventory_product select *from inventory_product_tampung where warehouse_code = @warehouse_code"
                        ' inventory_product_tampung is copied for the same warehouse_code only.
                        ' Its column order must match inventory_product.
                        lsCmd = New MySql.Data.MySqlClient.MySqlCommand(query1, conn2)
                        ' The parameter is the warehouse code of the current staged row, the same
                        ' value the delete above used.
                        lsCmd.Parameters.AddWithValue("@warehouse_code", m_datareader.GetString("warehouse_code"))
                        m_datareader1 = lsCmd.ExecuteReader
                        m_datareader1.Close()
                        lsCmd1.Dispose()
                    Loop
                    ' Closed after the loop so that conn is free again before both connections are
                    ' closed below.
                    m_datareader.Close()
                    lsCmd.Dispose()

                    ' Both connections were opened earlier on this path, and both are closed
                    ' before the success message.
                    conn2.Close()
                    conn.Close()
                    obj_class_import.CloseWaitScreen()
                    ' The reference is dropped after CloseWaitScreen. The wait screen is not used
                    ' again in this run.
                    obj_class_import = Nothing
                    ' Reached only when every step above ran without an exception and the customer
                    ' scan found no clash.
                    MsgBox("Import Database Success", MsgBoxStyle.Information, "Konfirmasi Data")
                    ' The second success entry, written after the whole replacement. Compare the
                    ' entry written right after mysql finished.
                    logging("Import database [Success]")
                    ' Disposing closes the form once the import finishes. Every connection has
                    ' already been closed above.
                    Me.Dispose()
                Else
                    ' Reached when konek_database returned False. That includes the missing-file
                    ' case, where konek_database showed nothing itself.
                    MsgBox("import Failed, Please check the connection to server", MsgBoxStyle.Information, "Konfirmasi Data")
                    ' Logged with the same text as a failed mysql run, so the log alone does not
                    ' tell these two failures apart.
                    logging("import database [Failed]")
                    Exit Sub
                End If
            Else
                ' Reached when TextBox1 names no existing file, for example a folder or a file
                ' removed after it was chosen.
                MsgBox("Please check the file again", MsgBoxStyle.Information, "Konfirmasi Data")
                Exit Sub
            End If
        Else
            ' An empty TextBox1 ends the handler with no message and no log entry.
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Cancel disposes the form without touching the database.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Runs once when the form is first loaded, before the user can press Import.
    ''' </summary>
    Private Sub import_data_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Must run before the branch choice below. That choice can only disable Import further,
        ' never enable it again.
        autorisasi_user()
        ' ADM users pick a branch; any other user is tied to the branch held in
        ' ToolStripStatusLabel5.Tag.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            ' The picker is modal, and value_branc is read only after it closes.
            Dim pilihan_branc As pilihan_cabang
            pilihan_branc = New pilihan_cabang
            pilihan_branc.ShowDialog()
            ' An empty choice leaves kode_branc unset and disables Import, so no query runs with
            ' an empty branch.
            If pilihan_branc.value_branc <> "" Then
                kode_branc = pilihan_branc.value_branc
                ' Cleared on the picker after copying, so a later read of that same instance sees
                ' an empty string.
                pilihan_branc.value_branc = ""
            Else
                ' kode_branc stays at its default of Nothing here. Label3 below therefore shows
                ' empty text, and Import stays off.
                Button3.Enabled = False
            End If
        Else
            ' Tag is an Object converted late-bound to String. A non-ADM user gets no picker and
            ' no chance to change the branch.
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If
        ' Label3.Text is the branch code bound to @cabang in every query of the import. It
        ' replaces the "x" set at design time.
        Label3.Text = kode_branc
        ' Logged whether or not a branch was chosen.
        logging("Open form of import data")
    End Sub
    ''' <summary>
    ''' Quotes one argument for the Windows command-line parser. Backslashes stay literal unless a
    ''' quote follows them. Before an embedded quote, n backslashes become 2n+1. Before the closing
    ''' quote, they are doubled. For example, a\"b becomes "a\\\"b", and C:\dir\ becomes "C:\dir\\".
    ''' Nothing becomes "".
    ''' </summary>
    Private Shared Function QuoteArgument(ByVal value As String) As String
        ' The builder starts with the opening quote, so every argument is wrapped even when it has
        ' no spaces: root comes back as root inside a pair of quotes.
        Dim sb As New System.Text.StringBuilder("""")
        ' Backslashes are held back and counted, because how many get written depends on the
        ' character that follows them.
        Dim backslashes As Integer = 0
        ' If(value, "") turns Nothing into an empty loop, so only the two quotes are produced.
        For Each c As Char In If(value, "")
            If c = "\"c Then
                backslashes += 1
            ElseIf c = """"c Then
                ' Doubles the pending backslashes and adds one more to escape the quote itself.
                ' With 1 pending backslash, 3 are written before the quote.
                sb.Append("\"c, backslashes * 2 + 1)
                sb.Append(c)
                ' Reset after each write, so the next run of backslashes is counted from zero.
                backslashes = 0
            Else
                ' Backslashes not followed by a quote are written back unchanged, one for one.
                sb.Append("\"c, backslashes)
                sb.Append(c)
                backslashes = 0
            End If
        Next
        ' Trailing backslashes are doubled so the closing quote below is not escaped by them.
        sb.Append("\"c, backslashes * 2)
        ' The closing quote pairs with the one the builder started with. For C:\dir\ the single
        ' trailing backslash has already become two before it.
        sb.Append(""""c)
        Return sb.ToString()
    End Function
    ''' <summary>
    ''' Prefix match on the process name, case-sensitive. "mysql" also matches "mysqld".
    ''' </summary>
    Public Function IsProcessRunning(ByVal name As String) As Boolean
        Dim p As Process
        ' GetProcesses takes a snapshot of the processes running at the call. A process that
        ' starts after it is not seen.
        Dim processes() As Process = Process.GetProcesses()

        For Each p In processes
            ' ProcessName carries no ".exe" suffix, so "mysql" is compared against bare names such
            ' as "mysqld". An empty name matches the first process checked and returns True. The
            ' comparison uses the current culture, so "MySQL" does not match "mysqld".
            If p.ProcessName.StartsWith(name) Then
                Return True
            End If
        Next

        ' Reached only when no process name starts with the given text.
        Return False
    End Function

End Class
