' Lets the user pick a .sql dump, feeds it into the mysql command-line client against the
' direct_selling database, and then merges and archives data for one branch code. On load, Label3
' gets the branch code: an admin picks it through pilihan_cabang, and anyone else takes it from
' Menu_Utama's status-label tag. autorisasi_user decides whether Button3 is usable. Button1 puts
' the chosen path in TextBox1. Button3 calls konek_database, which stores the server and port used
' in the mysql arguments, and then runs a fixed sequence on conn and conn2: copy staging
' (_tampung) rows into live tables, then copy records older than twelve months into _backup tables
' and delete them from the live tables, each backup insert before its matching delete.
Imports MySql.Data.MySqlClient
Imports Scripting
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports DevComponents.DotNetBar

Public Class import_data_kwitansi
    ''' <summary>
    ''' server_lokal and port_lokal are filled by konek_database and later placed in the mysql.exe
    ''' arguments; kode_branc holds the branch code chosen at load and shown in Label3.
    ''' </summary>
    Dim username_lokal, password_lokal, server_lokal, port_lokal, kode_branc As String
    ''' <summary>
    ''' Returns the base directory of the current AppDomain, which is the folder the application was
    ''' loaded from.
    ''' </summary>
    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function
    ''' <summary>
    ''' Returns True only when the connection file can be read and connect_database1 succeeds. When
    ''' cek_file_koneksi reports no file, neither branch runs a Return, so the function ends with
    ''' the Boolean default False and shows no message. A file whose content reads as "rusak" gives
    ''' a message and False.
    ''' </summary>
    Function konek_database() As Boolean
        If Not cek_file_koneksi("vndlnx.dll") Then
        Else
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                MsgBox("Koneksi Gagal", MsgBoxStyle.Information, "Konfirmasi Data")
                Return False
            Else
                Dim server1, user1, pass1, port1 As String

                ' The file content is split on "|" and fields 1 to 4 are taken as server, user,
                ' password and port; field 0 is not used here. For example "a|srv|usr|pwd|3306"
                ' gives server "srv" and port "3306". Content with fewer than five fields throws
                ' IndexOutOfRangeException. The file is read again for each field.
                server1 = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                user1 = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                pass1 = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port1 = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)

                ' Kept in fields so that Button3 can build the mysql.exe host and port arguments
                ' after this function returns.
                username_lokal = user1
                password_lokal = pass1
                server_lokal = server1
                port_lokal = port1

                If connect_database1(server1, user1, pass1, port1) Then
                    Return True
                Else
                    MsgBox("Koneksi Gagal", MsgBoxStyle.Information, "Konfirmasi Data")
                    Return False
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' The first "|"-separated field of Menu_Utama.ButtonItem193.Tag acts as a permission flag:
    ''' "0|..." disables Button3 and any other value, such as "1|...", enables it. A tag with no "|"
    ''' is compared whole. The result is always True, so callers cannot use it to refuse.
    ''' </summary>
    Function autorisasi_user() As Boolean
        If (Split(Menu_Utama.ButtonItem193.Tag, "|")(0) = "0") Then
            Button3.Enabled = False
        Else
            Button3.Enabled = True
        End If
        Return True
    End Function
    ''' <summary>
    ''' Shows the open dialog limited to .sql files and copies the chosen path into TextBox1 only
    ''' when that file exists. If the dialog is cancelled or the name is not an existing file,
    ''' TextBox1 keeps its previous text.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim fs As New Scripting.FileSystemObjectClass
        Dim file_sql As String

        OpenFileDialog1.FileName = "*.sql;"
        OpenFileDialog1.Filter = "sql(*.sql)|*.sql"
        OpenFileDialog1.ShowDialog()

        file_sql = OpenFileDialog1.FileName
        If Not fs.FileExists(file_sql) Then

        Else
            Me.TextBox1.Text = file_sql

        End If
    End Sub

    ''' <summary>
    ''' Runs only when TextBox1 is non-empty, the file it names exists, and konek_database returns
    ''' True. An empty TextBox1 does nothing at all, a missing file gives a message, and a failed
    ''' connection gives a message and a failure log entry. The import and archive steps below run
    ''' in a fixed order on the UI thread.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim cmd, cmd2 As MySqlCommand
        Dim dr, dr2 As MySqlDataReader
        Dim sqlCommand, sqlCommand2 As String
        sqlCommand = ""
        sqlCommand2 = ""
        If (Not (Me.TextBox1.Text = "")) Then
            Dim File1 As New System.IO.FileInfo(TextBox1.Text)
            If File1.Exists Then
                If konek_database() = True Then
                    Dim class_loading As New Class_splash
                    class_loading.ShowWaitScreen("Please Wait ")

                    ' Starts the mysql client on the direct_selling database, with host and port
                    ' taken from the connection file and wrapped in quotes. Standard input is
                    ' redirected so the script can be streamed in, and no console window is shown.
                    Dim info_mysql As New ProcessStartInfo("mysql.exe", "--user=root --password=PASSWORD_PLACEHOLDER --host=""" & server_lokal & """ --port=""" & port_lokal & """ direct_selling")
                    info_mysql.UseShellExecute = False
                    info_mysql.RedirectStandardInput = True
                    info_mysql.CreateNoWindow = True
                    Dim proses_mysql As Process = Process.Start(info_mysql)
                    ' The path comes from OpenFileDialog1 rather than TextBox1; the two hold the
                    ' same path when TextBox1 was filled by Button1.
                    Dim file_import As String = OpenFileDialog1.FileName
                    ' Copies the file's raw bytes into mysql's standard input on a thread-pool
                    ' thread, then closes the input so mysql reaches end of input and finishes the
                    ' script. The task is not awaited, so the UI thread goes on right away.
                    Task.Run(Sub()
                                 Using sumber As IO.FileStream = IO.File.OpenRead(file_import)
                                     sumber.CopyTo(proses_mysql.StandardInput.BaseStream)
                                 End Using
                                 proses_mysql.StandardInput.Close()
                             End Sub)

                    ' This entry is written as soon as the copy has been started, so it does not
                    ' reflect how the script ends.
                    logging("import database kwitansi [Success]")

                    ' Blocks the UI thread for 50,000 ms (50 seconds). The queries below read
                    ' staging tables that the script fills, and this pause is the only thing
                    ' ordering them after the import, since the mysql process's exit is not
                    ' awaited.
                    System.Threading.Thread.Sleep(50000)

                    ' conn is shared outside this form and may already be open; it is opened here
                    ' only if needed and closed once all statements have run.
                    If Not conn.State = ConnectionState.Open Then
                        conn.Open()
                    End If

                    ' Counts staging billing_detail rows for this branch. concat(@cabang, '-%')
                    ' matches numbers starting with the code and a hyphen: with Label3 = "JKT",
                    ' "JKT-0001" matches but "JKTX-1" does not. Only a non-zero count replaces the
                    ' branch's live rows, so an empty staging table leaves billing_detail
                    ' untouched.
                    sqlCommand = "select count(*) from billing_detail_tampung where nomor_sales_order like concat(@cabang, '-%')"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    ' ExecuteScalar returns an Object holding the count, and late binding lets it
                    ' be compared with 0 directly.
                    If cmd.ExecuteScalar <> 0 Then
                        sqlCommand = "delete from billing_detail where nomor_sales_order like concat(@cabang, '-%')"
                        cmd = New MySqlCommand(sqlCommand, conn)
                        cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        ' Non-query statements are run through ExecuteReader, and the reader is
                        ' closed at once because a MySQL connection can carry only one open reader
                        ' before the next command.
                        dr = cmd.ExecuteReader()
                        dr.Close()
                        cmd.Dispose()

                        ' insert ... select * matches columns by position, so
                        ' billing_detail_tampung must have the same column count and order as
                        ' billing_detail.
                        sqlCommand = "insert into billing_detail select *from billing_detail_tampung where nomor_sales_order like concat(@cabang, '-%')"
                        cmd = New MySqlCommand(sqlCommand, conn)
                        cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                        dr = cmd.ExecuteReader()
                        dr.Close()
                        cmd.Dispose()
                    End If

                    ' A second connection is needed because dr below keeps conn busy while it
                    ' iterates; the delete and insert for each row run on conn2.
                    If Not conn2.State = ConnectionState.Open Then
                        conn2.Open()
                    End If
                    ' For each staging branch row with this code, the live master_cabang row is
                    ' deleted and re-inserted from staging, which replaces it. If no staging row
                    ' exists, master_cabang is left as it was.
                    sqlCommand = "select * from master_cabang_tampung where kode_cabang = @cabang"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    While dr.Read
                        sqlCommand2 = "delete from master_cabang where kode_cabang = @kode_cabang"
                        cmd2 = New MySqlCommand(sqlCommand2, conn2)
                        cmd2.Parameters.AddWithValue("@kode_cabang", dr.GetString("kode_cabang"))
                        dr2 = cmd2.ExecuteReader()
                        dr2.Close()
                        cmd2.Dispose()

                        ' The explicit column list means columns present only in
                        ' master_cabang_tampung are ignored, and the two tables need not share
                        ' column order.
                        sqlCommand2 = "insert into master_cabang (kode_cabang,nama_cabang,invoice,kuitansi,lhi,taxable,kode_bank) select kode_cabang,nama_cabang,invoice,kuitansi,lhi,taxable,kode_bank from master_cabang_tampung where kode_cabang = @kode_cabang"
                        cmd = New MySqlCommand(sqlCommand2, conn2)
                        cmd.Parameters.AddWithValue("@kode_cabang", dr.GetString("kode_cabang"))
                        dr2 = cmd.ExecuteReader()
                        dr2.Close()
                        cmd2.Dispose()
                    End While
                    ' The reader is closed before conn is reused by the archive statements below;
                    ' conn2 is no longer needed after the loop.
                    dr.Close()
                    cmd.Dispose()
                    conn2.Close()

                    ' The archive phase starts here. Item rows are copied to the backup before
                    ' their headers, and both copies run before the delete that removes them.
                    ' Sales orders qualify when status_sales_order is not '0', the number has the
                    ' branch prefix, and deli_date is at or before the moment exactly twelve
                    ' months before now. insert ignore skips rows whose key already exists in the
                    ' backup, so running the step again does not stop on duplicates.
                    sqlCommand = "insert ignore into entry_sales_order_item_backup select b.* from entry_sales_order a, entry_sales_order_item b where b.nomor = a.nomor and a.status_sales_order <> '0' and a.nomor like concat(@cabang, '-%') and a.deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()


                    sqlCommand = "insert ignore into entry_sales_order_backup select * from entry_sales_order a  where  a.status_sales_order <> '0' and a.nomor like concat(@cabang, '-%') and a.deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    ' The multi-table delete removes headers and items joined by nomor. A header
                    ' with no item rows has no join match and stays in entry_sales_order.
                    sqlCommand = "delete entry_sales_order, entry_sales_order_item from entry_sales_order inner join entry_sales_order_item on entry_sales_order_item.nomor = entry_sales_order.nomor where  entry_sales_order.status_sales_order <> '0' and entry_sales_order.nomor like concat(@cabang, '-%') and entry_sales_order.deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    ' The verificator, post-verification and deliveryman assignments below each
                    ' use the same single-table pattern: back up rows with a non-'0' status, the
                    ' branch prefix and an old deli_date, then delete the same rows.
                    sqlCommand = "insert ignore into entry_verificator_assignment_backup select * from entry_verificator_assignment where status_verificator <> '0' and nomor_sales_order like concat(@cabang, '-%') and deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    sqlCommand = "delete from entry_verificator_assignment where status_verificator <> '0' and nomor_sales_order like concat(@cabang, '-%') and deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    sqlCommand = "insert ignore into entry_post_verification_order_backup select *from entry_post_verification_order where status_post_verificator <> '0' and nomor_sales_order like concat(@cabang, '-%') and deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    sqlCommand = "delete from entry_post_verification_order where status_post_verificator <> '0' and nomor_sales_order like concat(@cabang, '-%') and deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    sqlCommand = "insert ignore into entry_deliveryman_assignment_backup select *from entry_deliveryman_assignment where status_deliveryman_assignment <> '0' and nomor_sales_order like concat(@cabang, '-%') and deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()


                    sqlCommand = "delete from entry_deliveryman_assignment where status_deliveryman_assignment <> '0' and nomor_sales_order like concat(@cabang, '-%') and deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    ' The staging table is emptied so that, once refilled, it lists only this
                    ' run's actual-of-sales rows. The delete further down uses that list as its
                    ' only filter.
                    sqlCommand = "truncate entry_actual_of_sales_backup_tampung"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    ' Selects actual-of-sales rows whose status is not '0' and whose billing row
                    ' has status_billing '1' and the branch prefix. The billing due_date must also
                    ' be twelve months old with total_installment 10 or 1. A billing with
                    ' total_installment 6 is never selected, however old its due_date.
                    sqlCommand = "insert ignore into entry_actual_of_sales_backup_tampung select a.* from entry_actual_of_sales a, billing c where (a.nomor_sales_order = c.nomor_sales_order and a.status_actual_of_sales <> '0' and c.status_billing ='1' and a.nomor_sales_order like concat(@cabang, '-%') and c.nomor_sales_order like concat(@cabang, '-%') and ((c.due_date <= now()-interval 12 month and total_installment = 10 ) or (c.due_date <= now()-interval 12 month and total_installment = 1)))"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    ' Items are linked through b.nomor = a.nomor_sales_order and use the same
                    ' selection as the staging copy, so the backed-up items belong to the same
                    ' orders.
                    sqlCommand = "insert ignore into entry_actual_of_sales_item_backup select b.* from entry_actual_of_sales a, entry_actual_of_sales_item b, billing c where (a.nomor_sales_order = c.nomor_sales_order and a.status_actual_of_sales <> '0' and c.status_billing ='1' and a.nomor_sales_order like concat(@cabang, '-%') and c.nomor_sales_order like concat(@cabang, '-%') and ((c.due_date <= now()-interval 12 month and total_installment = 10 ) or (c.due_date <= now()-interval 12 month and total_installment = 1))) and b.nomor = a.nomor_sales_order"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    sqlCommand = "insert ignore into entry_actual_of_sales_backup select a.* from entry_actual_of_sales a, billing c where (a.nomor_sales_order = c.nomor_sales_order and a.status_actual_of_sales <> '0' and c.status_billing ='1' and a.nomor_sales_order like concat(@cabang, '-%') and c.nomor_sales_order like concat(@cabang, '-%') and ((c.due_date <= now()-interval 12 month and total_installment = 10 ) or (c.due_date <= now()-interval 12 month and total_installment = 1)))"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    ' No branch parameter is needed here, because the staging table was just
                    ' truncated and refilled with this branch's qualifying orders only. The inner
                    ' join means orders with no item rows are not deleted.
                    sqlCommand = "delete entry_actual_of_sales, entry_actual_of_sales_item from entry_actual_of_sales inner join entry_actual_of_sales_item on entry_actual_of_sales_item.nomor = entry_actual_of_sales.nomor_sales_order where  entry_actual_of_sales.nomor_sales_order in (select nomor_sales_order from entry_actual_of_sales_backup_tampung)"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    ' Pre-billing rows are archived by status_billing other than '0', the branch
                    ' prefix and an old deli_date.
                    sqlCommand = "insert ignore into billing_pra_backup select *from billing_pra where status_billing <> '0' and nomor_sales_order like concat(@cabang, '-%') and deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    sqlCommand = "delete from billing_pra where status_billing <> '0' and nomor_sales_order like concat(@cabang, '-%') and deli_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    ' The billing archive runs after the actual-of-sales steps because those steps
                    ' select rows through billing; deleting billing first would leave those rows
                    ' unselected. Details are copied before headers, both limited to
                    ' status_billing '1', the branch prefix, and an old due_date with
                    ' total_installment 10 or 1.
                    sqlCommand = "insert ignore into billing_detail_backup select b.* from billing a, billing_detail b where b.nomor_sales_order = a.nomor_sales_order and a.status_billing = '1' and a.nomor_sales_order like concat(@cabang, '-%') and ((a.due_date <= now()-interval 12 month and a.total_installment = 10 ) or (a.due_date <= now()-interval 12 month and a.total_installment = 1))"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    sqlCommand = "insert ignore into billing_backup select * from billing a  where a.status_billing = '1' and a.nomor_sales_order like concat(@cabang, '-%') and ((a.due_date <= now()-interval 12 month and a.total_installment = 10 ) or (a.due_date <= now()-interval 12 month and a.total_installment = 1))"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    ' Deletes billing headers and details joined on nomor_sales_order under this
                    ' statement's own conditions. A billing with no detail rows has no join match
                    ' and is kept.
                    sqlCommand = "delete billing, billing_detail from billing inner join billing_detail on billing_detail.nomor_sales_order = billing.nomor_sales_order where  billing.status_billing <> '0' and billing.nomor_sales_order like concat(@cabang, '-%') and ((billing.due_date <= now()-interval 12 month and billing.total_installment = 10 ) or (billing.due_date <= now()-interval 12 month and billing.total_installment = 1))"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    ' The collection-result (LHI) documents follow the header/item pattern, with
                    ' lhi_date as the age column and status_LHI as the status.
                    sqlCommand = "insert ignore into entry_lembar_hasil_inkaso_item_backup select b.* from entry_lembar_hasil_inkaso a, entry_lembar_hasil_inkaso_item b where b.nomor = a.nomor and a.status_LHI <> '0' and a.nomor like concat(@cabang, '-%') and a.lhi_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    sqlCommand = "insert ignore into entry_lembar_hasil_inkaso_backup select *from entry_lembar_hasil_inkaso a where a.status_LHI <> '0' and a.nomor like concat(@cabang, '-%') and a.lhi_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    sqlCommand = "delete entry_lembar_hasil_inkaso, entry_lembar_hasil_inkaso_item from entry_lembar_hasil_inkaso inner join entry_lembar_hasil_inkaso_item on entry_lembar_hasil_inkaso_item.nomor = entry_lembar_hasil_inkaso.nomor where  entry_lembar_hasil_inkaso.status_LHI <> '0' and entry_lembar_hasil_inkaso.nomor like concat(@cabang, '-%') and entry_lembar_hasil_inkaso.lhi_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    ' Collections also filter on status_LHI but take their age from bank_date.
                    sqlCommand = "insert ignore into entry_collection_item_backup select b.* from entry_collection a, entry_collection_item b where b.nomor = a.nomor and a.status_LHI <> '0' and a.nomor like concat(@cabang, '-%') and a.bank_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    sqlCommand = "insert ignore into entry_collection_backup select *from entry_collection a where a.status_LHI <> '0' and a.nomor like concat(@cabang, '-%') and a.bank_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    sqlCommand = "delete entry_collection, entry_collection_item from entry_collection inner join entry_collection_item on entry_collection_item.nomor = entry_collection.nomor where  entry_collection.status_LHI <> '0' and entry_collection.nomor like concat(@cabang, '-%') and entry_collection.bank_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    ' Credit notes use the column named status and credit_note_date as the age
                    ' column.
                    sqlCommand = "insert ignore into entry_credit_notes_item_backup select b.* from entry_credit_notes a, entry_credit_notes_item b where b.nomor = a.nomor and a.status <> '0' and a.nomor like concat(@cabang, '-%') and a.credit_note_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    sqlCommand = "insert ignore into entry_credit_notes_backup select *from entry_credit_notes a where a.status <> '0' and a.nomor like concat(@cabang, '-%') and a.credit_note_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    sqlCommand = "delete entry_credit_notes, entry_credit_notes_item from entry_credit_notes inner join entry_credit_notes_item on entry_credit_notes_item.nomor = entry_credit_notes.nomor where  entry_credit_notes.status <> '0' and entry_credit_notes.nomor like concat(@cabang, '-%') and entry_credit_notes.credit_note_date <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    ' Bank numbers match the branch by exact equality on cabang rather than by
                    ' prefix, and age is taken from tanggal_create.
                    sqlCommand = "insert ignore into nomor_bank_backup select *from nomor_bank where status <> '0' and tanggal_create <= now()-interval 12 month and cabang = @cabang"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    sqlCommand = "delete from nomor_bank where status <> '0' and tanggal_create <= now()-interval 12 month and cabang = @cabang"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    cmd.Parameters.AddWithValue("@cabang", Label3.Text)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    ' The admin log is archived and trimmed for every branch, since these two
                    ' statements have no branch filter.
                    sqlCommand = "insert ignore into log_admin_backup select *from log_admin where tanggal <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    sqlCommand = "delete from log_admin where tanggal <= now()-interval 12 month"
                    cmd = New MySqlCommand(sqlCommand, conn)
                    dr = cmd.ExecuteReader()
                    dr.Close()
                    cmd.Dispose()

                    ' conn is closed only on this success path. The wait screen is then dismissed
                    ' before the message box so it does not cover it.
                    conn.Close()

                    class_loading.CloseWaitScreen()
                    class_loading = Nothing
                    MsgBox("Import Of Kwitansi Database Success", MsgBoxStyle.Information, "Konfirmasi Data")
                    logging("Import database kwitansi [Success]")
                    ' Disposing the form closes it after a completed run.
                    Me.Dispose()
                Else
                    ' Reached when konek_database returns False, including the case where the
                    ' connection file is missing.
                    MsgBox("import Failed, Please check the connection to server", MsgBoxStyle.Information, "Konfirmasi Data")
                    logging("import database kwitansi [Failed]")
                End If
            Else
                MsgBox("Please check the file again", MsgBoxStyle.Information, "Konfirmasi Data")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes the form without importing anything.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' autorisasi_user runs first, so the admin branch choice below can still disable Button3 over
    ''' the permission flag. For an "ADM" tag, an empty choice in pilihan_cabang leaves kode_branc
    ''' unset and Label3 empty, with Button3 disabled.
    ''' </summary>
    Private Sub import_data_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim pilihan As pilihan_cabang
        autorisasi_user()
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            pilihan = New pilihan_cabang
            pilihan.ShowDialog()
            If Not pilihan.value_branc = "" Then
                kode_branc = pilihan.value_branc
                pilihan.value_branc = ""
            Else
                Button3.Enabled = False
            End If
        Else
            ' A non-admin's tag value is itself used as the branch code.
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If
        ' Label3's text is the @cabang value bound in every branch-filtered statement in
        ' Button3_Click.
        Label3.Text = kode_branc
        logging("Open form of import data")
    End Sub

    ''' <summary>
    ''' Matches by prefix and returns on the first hit, so "mysql" also matches a process named
    ''' "mysqld". It returns False only after every running process has been checked.
    ''' </summary>
    Function IsProcessRunning(ByVal name As String) As Boolean
        For Each clsProcess As Process In Process.GetProcesses()
            If clsProcess.ProcessName.StartsWith(name) Then
                Return True
            End If
        Next
        Return False
    End Function
End Class
