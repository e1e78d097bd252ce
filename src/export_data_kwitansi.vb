' Exports one branch's receipt billing data to a SQL file, then archives that branch's old
' transaction rows. On load, the branch code is fixed into Label3, either from the user's status
' tag or, for ADM users, from a branch picker dialog; every query below binds that text as
' @cabang. The export button connects with credentials read by konek_database, copies the branch's
' billing_detail and master_cabang rows into staging tables, and runs the bundled mysqldump on
' those two tables. Only after the dump exits with code 0 does it copy rows older than twelve
' months into each table's _backup table and delete them from the live table.
Imports MySql.Data.MySqlClient
Public Class export_data_kwitansi

    ''' <summary>
    ''' Filled by konek_database from the connection file and read again when the mysqldump
    ''' arguments are built, so they only hold values after a successful konek_database call.
    ''' </summary>
    Dim username_lokal, password_lokal, server_lokal, port_lokal As String
    ''' <summary>
    ''' Branch code chosen in the Load handler and mirrored into Label3; the queries read
    ''' Label3.Text, not this field.
    ''' </summary>
    Dim kode_branc As String

    ''' <summary>
    ''' The mysqldump path is built by appending the file name straight onto this value, so it
    ''' relies on the trailing separator that BaseDirectory normally carries.
    ''' </summary>
    Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory()
    End Function

    ''' <summary>
    ''' Reads the connection file, whose pipe-separated fields hold the server at index 1, the user
    ''' at 2, the password at 3 and the port at 4; index 0 is not used here. A missing file or the
    ''' marker value "rusak" returns False before anything is split. Otherwise the values are cached
    ''' in the *_lokal fields and the result of connect.connect_database1 is returned. A file with
    ''' fewer than five fields throws IndexOutOfRangeException from Split(...)(n).
    ''' </summary>
    Function konek_database() As Boolean
        If connect.cek_file_koneksi("vndlnx.dll") Then
            If connect.baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                Dim server, password, username, port As String
                ' Each field reads the file again through baca_file_koneksi. For a line such as
                ' x|host|user|pw|3306, this gives server host, username user, password pw and port
                ' 3306.
                server = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(4)

                ' Kept so Button3_Click can pass the same credentials to mysqldump on its command
                ' line.
                username_lokal = username
                password_lokal = password
                server_lokal = server
                port_lokal = port

                If connect.connect_database1(server, username, password, port) = True Then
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
    ''' Enables the export button unless the first pipe-separated field of
    ''' Menu_Utama.ButtonItem192.Tag is "0"; a tag such as 0|... disables it. The function always
    ''' returns True, so its result cannot tell the two cases apart.
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(CStr(Menu_Utama.ButtonItem192.Tag), "|")(0) = "0" Then
            Button3.Enabled = False
        Else
            Button3.Enabled = True
        End If

        Return True
    End Function
    ''' <summary>
    ''' Lets the user pick the output folder. On cancel, SelectedPath keeps its previous value, so
    ''' TextBox1 is set back to that value, which is empty on first use.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        FolderBrowserDialog1.Description = "Choose folder for place of database file"
        FolderBrowserDialog1.ShowDialog()
        TextBox1.Text = FolderBrowserDialog1.SelectedPath
    End Sub
    ''' <summary>
    ''' Wraps a value in double quotes so that the child process's command-line parser hands it back
    ''' unchanged, following the Windows rule that backslashes are literal except before a double
    ''' quote. A run of backslashes is held back until the next character decides how it is written:
    ''' before a quote it is doubled and one more backslash escapes the quote; before anything else
    ''' it is written as is. Nothing is treated as empty and becomes just a pair of quotes.
    ''' </summary>
    Private Function arg_quote(ByVal value As String) As String
        Dim text As String = If(value, "")
        Dim hasil As New System.Text.StringBuilder("""")
        Dim slashes As Integer = 0
        ' Example: the input a\"b gives "a\\\"b", because the single held backslash before the
        ' quote becomes 1*2+1 = 3 backslashes, then the quote, then b.
        For Each ch As Char In text
            If ch = "\"c Then
                slashes += 1
                Continue For
            End If
            If ch = """"c Then
                hasil.Append("\"c, slashes * 2 + 1)
            Else
                hasil.Append("\"c, slashes)
            End If
            hasil.Append(ch)
            slashes = 0
        Next
        ' Backslashes left over at the end sit right before the closing quote, so they are
        ' doubled: C:\dir\ becomes "C:\dir\\" and the closing quote stays unescaped.
        hasil.Append("\"c, slashes * 2)
        hasil.Append(""""c)
        Return hasil.ToString()
    End Function
    ''' <summary>
    ''' Runs the whole export-and-archive sequence. Nothing happens when TextBox1 is empty; a
    ''' missing folder or a failed connection shows a message instead. Each statement runs on the
    ''' shared conn in the order shown, through ExecuteReader with its reader closed at once.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim qstring As String = ""
        Dim cmd As MySqlCommand
        Dim reader As MySqlDataReader
        Dim root As System.IO.DirectoryInfo
        If TextBox1.Text <> "" Then
            ' The existence check uses the dialog's SelectedPath, the same value that
            ' Button1_Click copied into TextBox1.
            root = New System.IO.DirectoryInfo(FolderBrowserDialog1.SelectedPath)
            If root.Exists = True Then
                If konek_database() = True Then
                    Dim objWait As Class_splash
                    objWait = New Class_splash
                    objWait.ShowWaitScreen("Please Wait ")

                    ' conn is opened only after konek_database succeeds. It is closed in two
                    ' places, the dump-failure path and the end of the success path.
                    conn.Open()
                    '---------------------------FOR KWITANSI ----------------------------
                    qstring = "truncate billing_detail_tampung"
                    ' Staging step: each tampung table is emptied before it is filled, so the dump
                    ' holds only this run's rows for this branch.
                    cmd = New MySqlCommand(qstring, conn)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()


                    ' Prefix match on the sales order number. With Label3 = JKT the pattern is
                    ' JKT-%, which matches JKT-00012 but not JKTB-00012, so the hyphen keeps apart
                    ' branch codes that share a prefix.
                    qstring = "insert into billing_detail_tampung select *from billing_detail where nomor_sales_order like concat(@cabang, '-%')"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()

                    qstring = "truncate master_cabang_tampung"
                    cmd = New MySqlCommand(qstring, conn)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()

                    ' The branch master row is matched by equality on kode_cabang, not by the
                    ' prefix pattern.
                    qstring = "insert into master_cabang_tampung select *from master_cabang where kode_cabang = @cabang"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()


                    ' Dumps only the two staging tables of the direct_selling database into
                    ' ExportDataBasekwitansi<branch>.sql in the chosen folder; -r names that
                    ' result file. Every argument value goes through arg_quote, so spaces or
                    ' quotes in the password or path reach mysqldump intact.
                    Dim psi As New System.Diagnostics.ProcessStartInfo
                    psi.FileName = App_Path() & "mysqldump.exe"
                    psi.Arguments = "--user=" & arg_quote(username_lokal) & " --password=" & arg_quote(password_lokal) & " --host=" & arg_quote(server_lokal) & " --port=" & arg_quote(port_lokal) & " --databases direct_selling --tables billing_detail_tampung master_cabang_tampung -r " & arg_quote(FolderBrowserDialog1.SelectedPath & "/ExportDataBasekwitansi" & Label3.Text & ".sql")
                    psi.WindowStyle = ProcessWindowStyle.Hidden
                    Dim dump As Process = System.Diagnostics.Process.Start(psi)
                    ' Polls every five seconds until no process whose name starts with mysqldump
                    ' remains, so it also waits for unrelated mysqldump processes. If the dump has
                    ' already finished, the loop ends on its first check.
                    While True
                        If IsProcessRunning("mysqldump") = False Then
                            Exit While
                        End If
                        Threading.Thread.Sleep(5000)
                    End While
                    ' A dump that failed wrote no usable file, so nothing is archived or deleted.
                    dump.WaitForExit()
                    ' Because the method returns early here, the connection and the wait screen
                    ' are both released on this path.
                    If dump.ExitCode <> 0 Then
                        conn.Close()
                        objWait.CloseWaitScreen()
                        objWait = Nothing
                        MsgBox("Export Database Failed", vbInformation + vbOKOnly, "Konfirmasi Data")
                        logging("Export Database [Failed]")
                        Exit Sub
                    End If

                    ' Archive phase. Each table follows the same order: copy the qualifying rows
                    ' into its _backup table, then delete them, so a row is removed only after its
                    ' copy statement has run. INSERT IGNORE skips rows whose key already exists in
                    ' the backup, so a rerun does not stop on duplicates. The cutoff
                    ' now()-interval 12 month is inclusive: an order delivered 13 months ago
                    ' qualifies, while one delivered 11 months ago stays.
                    qstring = "insert ignore into entry_sales_order_item_backup select b.* from entry_sales_order a, entry_sales_order_item b where b.nomor = a.nomor and a.status_sales_order <> '0' and a.nomor like concat(@cabang, '-%') and a.deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()

                    qstring = "insert ignore into entry_sales_order_backup select * from entry_sales_order a  where  a.status_sales_order <> '0' and a.nomor like concat(@cabang, '-%') and a.deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()
                    ' The multi-table DELETE with an inner join removes a header and its items
                    ' together. A header with no item rows matches no join row, so it is left in
                    ' place even though it was copied to the backup.
                    qstring = "delete entry_sales_order, entry_sales_order_item from entry_sales_order inner join entry_sales_order_item on entry_sales_order_item.nomor = entry_sales_order.nomor where  entry_sales_order.status_sales_order <> '0' and entry_sales_order.nomor like concat(@cabang, '-%') and entry_sales_order.deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()

                    ' Verificator, post-verification and deliveryman assignments are single
                    ' tables. Each is filtered by its own status column plus nomor_sales_order and
                    ' deli_date, so none depends on whether the sales order header above was
                    ' archived.
                    qstring = "insert ignore into entry_verificator_assignment_backup select * from entry_verificator_assignment where status_verificator <> '0' and nomor_sales_order like concat(@cabang, '-%') and deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()
                    qstring = "delete from entry_verificator_assignment where status_verificator <> '0' and nomor_sales_order like concat(@cabang, '-%') and deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()

                    qstring = "insert ignore into entry_post_verification_order_backup select *from entry_post_verification_order where status_post_verificator <> '0' and nomor_sales_order like concat(@cabang, '-%') and deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()
                    qstring = "delete from entry_post_verification_order where status_post_verificator <> '0' and nomor_sales_order like concat(@cabang, '-%') and deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()

                    qstring = "insert ignore into entry_deliveryman_assignment_backup select *from entry_deliveryman_assignment where status_deliveryman_assignment <> '0' and nomor_sales_order like concat(@cabang, '-%') and deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()

                    qstring = "delete from entry_deliveryman_assignment where status_deliveryman_assignment <> '0' and nomor_sales_order like concat(@cabang, '-%') and deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()

                    ' entry_actual_of_sales rows are chosen through billing, so this block must
                    ' run before billing is deleted further down. The chosen rows are first
                    ' collected in a staging table so that the later delete targets exactly them.
                    qstring = "truncate entry_actual_of_sales_backup_tampung"
                    cmd = New MySqlCommand(qstring, conn)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()

                    ' A row qualifies when its billing has status '1', a due_date at or before the
                    ' cutoff and total_installment of 10 or 1. Both OR branches share the same
                    ' date test, so an order billed in, say, 6 installments is never picked
                    ' however old it is.
                    qstring = "insert ignore into entry_actual_of_sales_backup_tampung select a.* from entry_actual_of_sales a, billing c where (a.nomor_sales_order = c.nomor_sales_order and a.status_actual_of_sales <> '0' and c.status_billing ='1' and a.nomor_sales_order like concat(@cabang, '-%') and c.nomor_sales_order like concat(@cabang, '-%') and ((c.due_date <= now()-interval 12 month and total_installment = 10 ) or (c.due_date <= now()-interval 12 month and total_installment = 1)))"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()

                    ' Items are linked by b.nomor = a.nomor_sales_order, so item rows carry the
                    ' sales order number in their nomor column.
                    qstring = "insert ignore into entry_actual_of_sales_item_backup select b.* from entry_actual_of_sales a, entry_actual_of_sales_item b, billing c where (a.nomor_sales_order = c.nomor_sales_order and a.status_actual_of_sales <> '0' and c.status_billing ='1' and a.nomor_sales_order like concat(@cabang, '-%') and c.nomor_sales_order like concat(@cabang, '-%') and ((c.due_date <= now()-interval 12 month and total_installment = 10 ) or (c.due_date <= now()-interval 12 month and total_installment = 1))) and b.nomor = a.nomor_sales_order"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()
                    qstring = "insert ignore into entry_actual_of_sales_backup select a.* from entry_actual_of_sales a, billing c where (a.nomor_sales_order = c.nomor_sales_order and a.status_actual_of_sales <> '0' and c.status_billing ='1' and a.nomor_sales_order like concat(@cabang, '-%') and c.nomor_sales_order like concat(@cabang, '-%') and ((c.due_date <= now()-interval 12 month and total_installment = 10 ) or (c.due_date <= now()-interval 12 month and total_installment = 1)))"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()
                    ' Deletes by the set collected in the staging table, with no branch filter
                    ' here because the staging rows were already limited to this branch. As with
                    ' the other joined deletes, a header without items is not removed.
                    qstring = "delete entry_actual_of_sales, entry_actual_of_sales_item from entry_actual_of_sales inner join entry_actual_of_sales_item on entry_actual_of_sales_item.nomor = entry_actual_of_sales.nomor_sales_order where  entry_actual_of_sales.nomor_sales_order in (select nomor_sales_order from entry_actual_of_sales_backup_tampung)"
                    cmd = New MySqlCommand(qstring, conn)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()

                    ' Pre-billing rows use deli_date for the cutoff and accept any status other
                    ' than '0'.
                    qstring = "insert ignore into billing_pra_backup select *from billing_pra where status_billing <> '0' and nomor_sales_order like concat(@cabang, '-%') and deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()
                    qstring = "delete from billing_pra where status_billing <> '0' and nomor_sales_order like concat(@cabang, '-%') and deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()
                    ' Billing details and billing headers are copied with the same status,
                    ' installment and due-date test used for the actual-of-sales rows.
                    qstring = "insert ignore into billing_detail_backup select b.* from billing a, billing_detail b where b.nomor_sales_order = a.nomor_sales_order and a.status_billing = '1' and a.nomor_sales_order like concat(@cabang, '-%') and ((a.due_date <= now()-interval 12 month and a.total_installment = 10 ) or (a.due_date <= now()-interval 12 month and a.total_installment = 1))"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()

                    qstring = "insert ignore into billing_backup select * from billing a  where a.status_billing = '1' and a.nomor_sales_order like concat(@cabang, '-%') and ((a.due_date <= now()-interval 12 month and a.total_installment = 10 ) or (a.due_date <= now()-interval 12 month and a.total_installment = 1))"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()
                    ' Runs after the actual-of-sales block, which needed these billing rows for
                    ' its selection. Since billing_detail_tampung was filled before this point,
                    ' the dump file still holds the details removed here.
                    qstring = "delete billing, billing_detail from billing inner join billing_detail on billing_detail.nomor_sales_order = billing.nomor_sales_order where  billing.status_billing <> '0' and billing.nomor_sales_order like concat(@cabang, '-%') and ((billing.due_date <= now()-interval 12 month and billing.total_installment = 10 ) or (billing.due_date <= now()-interval 12 month and billing.total_installment = 1))"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()

                    ' The entry_lembar_hasil_inkaso pair is cut off by lhi_date, copying items
                    ' first, then headers, then deleting both through the joined delete.
                    qstring = "insert ignore into entry_lembar_hasil_inkaso_item_backup select b.* from entry_lembar_hasil_inkaso a, entry_lembar_hasil_inkaso_item b where b.nomor = a.nomor and a.status_LHI <> '0' and a.nomor like concat(@cabang, '-%') and a.lhi_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()
                    qstring = "insert ignore into entry_lembar_hasil_inkaso_backup select *from entry_lembar_hasil_inkaso a where a.status_LHI <> '0' and a.nomor like concat(@cabang, '-%') and a.lhi_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()
                    qstring = "delete entry_lembar_hasil_inkaso, entry_lembar_hasil_inkaso_item from entry_lembar_hasil_inkaso inner join entry_lembar_hasil_inkaso_item on entry_lembar_hasil_inkaso_item.nomor = entry_lembar_hasil_inkaso.nomor where  entry_lembar_hasil_inkaso.status_LHI <> '0' and entry_lembar_hasil_inkaso.nomor like concat(@cabang, '-%') and entry_lembar_hasil_inkaso.lhi_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()

                    ' entry_collection is dated by bank_date and filtered on a column named
                    ' status_LHI; it follows the same copy-items, copy-headers, joined-delete
                    ' order.
                    qstring = "insert ignore into entry_collection_item_backup select b.* from entry_collection a, entry_collection_item b where b.nomor = a.nomor and a.status_LHI <> '0' and a.nomor like concat(@cabang, '-%') and a.bank_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()
                    qstring = "insert ignore into entry_collection_backup select *from entry_collection a where a.status_LHI <> '0' and a.nomor like concat(@cabang, '-%') and a.bank_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()
                    qstring = "delete entry_collection, entry_collection_item from entry_collection inner join entry_collection_item on entry_collection_item.nomor = entry_collection.nomor where  entry_collection.status_LHI <> '0' and entry_collection.nomor like concat(@cabang, '-%') and entry_collection.bank_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()

                    qstring = "insert ignore into entry_credit_notes_item_backup select b.* from entry_credit_notes a, entry_credit_notes_item b where b.nomor = a.nomor and a.status <> '0' and a.nomor like concat(@cabang, '-%') and a.credit_note_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()
                    qstring = "insert ignore into entry_credit_notes_backup select *from entry_credit_notes a where a.status <> '0' and a.nomor like concat(@cabang, '-%') and a.credit_note_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()
                    qstring = "delete entry_credit_notes, entry_credit_notes_item from entry_credit_notes inner join entry_credit_notes_item on entry_credit_notes_item.nomor = entry_credit_notes.nomor where  entry_credit_notes.status <> '0' and entry_credit_notes.nomor like concat(@cabang, '-%') and entry_credit_notes.credit_note_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()

                    ' nomor_bank is matched on its cabang column by equality and dated by
                    ' tanggal_create, unlike the prefix match on document numbers used elsewhere.
                    qstring = "insert ignore into nomor_bank_backup select *from nomor_bank where status <> '0' and tanggal_create <= now()-interval 12 month and cabang = @cabang"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()
                    qstring = "delete from nomor_bank where status <> '0' and tanggal_create <= now()-interval 12 month and cabang = @cabang"
                    cmd = New MySqlCommand(qstring, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()

                    ' log_admin has no branch filter, so every branch's log entries older than
                    ' twelve months are archived and deleted on each run.
                    qstring = "insert ignore into log_admin_backup select *from log_admin where tanggal <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()
                    qstring = "delete from log_admin where tanggal <= now()-interval 12 month"
                    cmd = New MySqlCommand(qstring, conn)
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()
                    ' Success path: release the connection and the wait screen, report success,
                    ' then dispose the form, which closes it.
                    conn.Close()

                    objWait.CloseWaitScreen()
                    objWait = Nothing

                    MsgBox("Export of Kwitansi Database Success ", vbInformation + vbOKOnly, "Konfirmasi Data")
                    logging("Export database kwitansi [Success]")
                    Me.Dispose()

                Else
                    MsgBox("Export Failed, Please check server connection", vbInformation + vbOKOnly, "Konfirmasi Data")
                    logging("Export Database [Failed]")
                End If

            Else
                MsgBox("Please check the folder", vbInformation + vbOKOnly, "Konfirmasi Data")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Disposing the form closes it without exporting anything.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Fixes the branch before the user can export. autorisasi_user runs first, so the ADM branch
    ''' below can still disable Button3 when no branch is chosen, overriding the authorization
    ''' result. Non-ADM users get their branch from the status label tag without a choice.
    ''' </summary>
    Private Sub backup_data_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        autorisasi_user()

        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Dim pilihan As New pilihan_cabang
            pilihan.ShowDialog()
            ' The picked value is read and then cleared on the dialog object. With no choice,
            ' kode_branc stays Nothing, Label3 ends up blank and export stays disabled.
            If pilihan.value_branc <> "" Then
                kode_branc = pilihan.value_branc
                pilihan.value_branc = ""
            Else
                Button3.Enabled = False
            End If
        Else
            kode_branc = CStr(Menu_Utama.ToolStripStatusLabel5.Tag)
        End If
        ' Label3 is the source of @cabang for every query and of the dump file name.
        Label3.Text = kode_branc
        logging("Open form of export")
    End Sub

    ''' <summary>
    ''' Reports whether any running process name begins with name, compared case-sensitively by
    ''' StartsWith, so mysqldump matches that name and any name extending it. Returns True on the
    ''' first match and False when none matches.
    ''' </summary>
    Function IsProcessRunning(ByVal name As String) As Boolean
        Dim processes() As Process = Process.GetProcesses()
        Dim p As Process
        For Each p In processes
            Try
                If p.ProcessName.StartsWith(name) Then
                    Return True
                End If
            Catch ex As InvalidOperationException
                ' Under Mono a process that ends after GetProcesses has no name to read (Windows keeps it in the list).
            End Try
        Next
        Return False
    End Function
End Class
