' Moves aged transaction records for one selected branch out of the live MySQL tables into
' matching backup tables, then deletes the originals. On load, the form fills a branch list, and
' choosing a branch stores its code in the combo box Tag. The retention combo box supplies the
' month count that decides which records count as old. The run button first checks the connection
' settings through konek_database, then issues a fixed sequence of insert-into-backup and delete
' statements on the shared conn. Each statement reuses the same @kode branch prefix and month
' interval.
Imports MySql.Data.MySqlClient
Public Class backup_transaction_data
    ''' <summary>
    ''' Connection settings captured by konek_database from the settings file read through
    ''' baca_file_koneksi; no other shown code reads them.
    ''' </summary>
    Dim username_lokal, password_lokal, server_lokal, port_lokal As String
    ''' <summary>
    ''' Returns the application's base directory; this is where the executable lives, not the
    ''' current working directory.
    ''' </summary>
    Public Function App_Path() As String
        Return System.AppDomain.CurrentDomain.BaseDirectory
    End Function
    ''' <summary>
    ''' Succeeds only when the settings file exists, its content is not the sentinel "rusak", and
    ''' connect_database1 accepts the parsed values. The content is a "|"-separated string: field 0
    ''' is skipped and fields 1 to 4 are server, user, password and port, so fewer than five fields
    ''' throws an index error here.
    ''' </summary>
    Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                Dim passlocal, userlocal, serverlocal, portlocal As String
                ' Each Split re-reads the file and takes one field by position, e.g.
                ' "x|srv|usr|pwd|3306" gives server "srv" and port "3306".
                serverlocal = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                userlocal = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                passlocal = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                portlocal = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                username_lokal = userlocal
                password_lokal = passlocal
                server_lokal = serverlocal
                port_lokal = portlocal
                If connect_database1(serverlocal, userlocal, passlocal, portlocal) = True Then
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
    ''' Enables the transfer button from the first "|"-separated field of a main-menu item's Tag,
    ''' where "0" disables it and any other value enables it. Always returns True, so callers cannot
    ''' use the result to detect a refusal.
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem249.Tag, "|")(0) = "0" Then
            Button3.Enabled = False
        Else
            Button3.Enabled = True
        End If
        Return True
    End Function

    ''' <summary>
    ''' Runs the whole archive pass, and only when both a branch and a retention period are chosen;
    ''' with either box empty, the click does nothing and shows no message.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' ComboBox1.Tag must already hold the branch code set by ComboBox1_SelectedIndexChanged;
        ' typing a name without selecting it leaves the Tag stale or empty.
        If ComboBox1.Text <> "" And ComboBox2.Text <> "" Then
            Dim qry As String
            qry = ""
            If konek_database() = True Then
                Dim wait As Class_splash
                wait = New Class_splash()
                ' The wait screen stays up for every statement below and is closed only on the
                ' success path.
                wait.ShowWaitScreen("Please Wait ")

                If conn.State <> ConnectionState.Open Then
                    conn.Open()
                End If
                ' The month count is the first space-separated word of ComboBox2.Text, so "6
                ' Month" becomes "now()-interval 6 month". Branch matching uses LIKE on @kode plus
                ' "-%", so code "B01" matches document numbers such as "B01-0001" but not
                ' "B010-0001". Item rows are copied before their headers, and both are copied
                ' before the joined delete removes them.
                qry = "insert into entry_sales_order_item_backup select b.* from entry_sales_order a, entry_sales_order_item b where b.nomor = a.nomor and a.status_sales_order <> '0' and a.nomor like concat(@kode, '-%') and a.deli_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                ' ExecuteReader is used for statements that return no rows; the reader is closed
                ' at once, because the connection cannot run the next command while a reader is
                ' still open on it.
                Dim data_reader As MySqlDataReader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                qry = "insert into entry_sales_order_backup select * from entry_sales_order a  where  a.status_sales_order <> '0' and a.nomor like concat(@kode, '-%') and a.deli_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                qry = "delete entry_sales_order, entry_sales_order_item from entry_sales_order inner join entry_sales_order_item on entry_sales_order_item.nomor = entry_sales_order.nomor where  entry_sales_order.status_sales_order <> '0' and entry_sales_order.nomor like concat(@kode, '-%') and entry_sales_order.deli_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                ' Verificator, post-verification and deliveryman assignments are filtered through
                ' nomor_sales_order with the same prefix and delivery-date cutoff as the sales
                ' orders above. Each is copied, then deleted by the same WHERE clause.
                qry = "insert into entry_verificator_assignment_backup select * from entry_verificator_assignment where status_verificator <> '0' and nomor_sales_order like concat(@kode, '-%') and deli_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                qry = "delete from entry_verificator_assignment where status_verificator <> '0' and nomor_sales_order like concat(@kode, '-%') and deli_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                qry = "insert into entry_post_verification_order_backup select *from entry_post_verification_order where status_post_verificator <> '0' and nomor_sales_order like concat(@kode, '-%') and deli_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                qry = "delete from entry_post_verification_order where status_post_verificator <> '0' and nomor_sales_order like concat(@kode, '-%') and deli_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                qry = "insert into entry_deliveryman_assignment_backup select *from entry_deliveryman_assignment where status_deliveryman_assignment <> '0' and nomor_sales_order like concat(@kode, '-%') and deli_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                qry = "delete from entry_deliveryman_assignment where status_deliveryman_assignment <> '0' and nomor_sales_order like concat(@kode, '-%') and deli_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                qry = "truncate entry_actual_of_sales_backup_tampung"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                ' Selects actual-sales headers whose billing has status '1' and has aged enough.
                ' For 10-installment bills, the due date must be more than 10 months ago; for
                ' single-installment bills, it must be older than the chosen period. Example: with
                ' "3 Month" chosen, a single-installment bill due 4 months ago qualifies, but a
                ' 10-installment bill due 4 months ago does not.
                qry = "insert into entry_actual_of_sales_backup_tampung select a.* from entry_actual_of_sales a, billing c where (a.nomor_sales_order = c.nomor_sales_order and a.status_actual_of_sales <> '0' and c.status_billing ='1' and a.nomor_sales_order like concat(@kode, '-%') and c.nomor_sales_order like concat(@kode, '-%') and ((c.due_date <= now()-interval 10 month and total_installment = 10 ) or (c.due_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month and total_installment = 1)))"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                ' Copies the item rows whose nomor equals a qualifying order's nomor_sales_order,
                ' using the same billing conditions as the staging insert.
                qry = "insert into entry_actual_of_sales_item_backup select b.* from entry_actual_of_sales a, entry_actual_of_sales_item b, billing c where (a.nomor_sales_order = c.nomor_sales_order and a.status_actual_of_sales <> '0' and c.status_billing ='1' and a.nomor_sales_order like concat(@kode, '-%') and c.nomor_sales_order like concat(@kode, '-%') and ((c.due_date <= now()-interval 10 month and total_installment = 10 ) or (c.due_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month and total_installment = 1))) and b.nomor = a.nomor_sales_order"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                qry = "insert into entry_actual_of_sales_backup select a.* from entry_actual_of_sales a, billing c where (a.nomor_sales_order = c.nomor_sales_order and a.status_actual_of_sales <> '0' and c.status_billing ='1' and a.nomor_sales_order like concat(@kode, '-%') and c.nomor_sales_order like concat(@kode, '-%') and ((c.due_date <= now()-interval 10 month and total_installment = 10 ) or (c.due_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month and total_installment = 1)))"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()


                qry = "delete entry_actual_of_sales, entry_actual_of_sales_item from entry_actual_of_sales inner join entry_actual_of_sales_item on entry_actual_of_sales_item.nomor = entry_actual_of_sales.nomor_sales_order where  entry_actual_of_sales.nomor_sales_order in (select nomor_sales_order from entry_actual_of_sales_backup_tampung)"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                ' Pre-billing rows use a status-not-'0' test with the delivery-date cutoff, not
                ' the installment rule applied to billing.
                qry = "insert into billing_pra_backup select *from billing_pra where status_billing <> '0' and nomor_sales_order like concat(@kode, '-%') and deli_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                qry = "delete from billing_pra where status_billing <> '0' and nomor_sales_order like concat(@kode, '-%') and deli_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                qry = "insert into billing_detail_backup select b.* from billing a, billing_detail b where b.nomor_sales_order = a.nomor_sales_order and a.status_billing = '1' and a.nomor_sales_order like concat(@kode, '-%') and ((a.due_date <= now()-interval 10 month and a.total_installment = 10 ) or (a.due_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month and a.total_installment = 1))"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                qry = "insert into billing_backup select * from billing a  where a.status_billing = '1' and a.nomor_sales_order like concat(@kode, '-%') and ((a.due_date <= now()-interval 10 month and a.total_installment = 10 ) or (a.due_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month and a.total_installment = 1))"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                ' As with the other joined deletes, only billings that have at least one
                ' billing_detail row are removed.
                qry = "delete billing, billing_detail from billing inner join billing_detail on billing_detail.nomor_sales_order = billing.nomor_sales_order where  billing.status_billing <> '0' and billing.nomor_sales_order like concat(@kode, '-%') and ((billing.due_date <= now()-interval 10 month and billing.total_installment = 10 ) or (billing.due_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month and billing.total_installment = 1))"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                ' Collection-result sheets use their own lhi_date as the age cutoff, copying items
                ' then headers before the joined delete.
                qry = "insert into entry_lembar_hasil_inkaso_item_backup select b.* from entry_lembar_hasil_inkaso a, entry_lembar_hasil_inkaso_item b where b.nomor = a.nomor and a.status_LHI <> '0' and a.nomor like concat(@kode, '-%') and a.lhi_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                qry = "insert into entry_lembar_hasil_inkaso_backup select *from entry_lembar_hasil_inkaso a where a.status_LHI <> '0' and a.nomor like concat(@kode, '-%') and a.lhi_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                qry = "delete entry_lembar_hasil_inkaso, entry_lembar_hasil_inkaso_item from entry_lembar_hasil_inkaso inner join entry_lembar_hasil_inkaso_item on entry_lembar_hasil_inkaso_item.nomor = entry_lembar_hasil_inkaso.nomor where  entry_lembar_hasil_inkaso.status_LHI <> '0' and entry_lembar_hasil_inkaso.nomor like concat(@kode, '-%') and entry_lembar_hasil_inkaso.lhi_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                ' Collection entries are aged by bank_date and filtered on a status_LHI column of
                ' entry_collection itself.
                qry = "insert into entry_collection_item_backup select b.* from entry_collection a, entry_collection_item b where b.nomor = a.nomor and a.status_LHI <> '0' and a.nomor like concat(@kode, '-%') and a.bank_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                qry = "insert into entry_collection_backup select *from entry_collection a where a.status_LHI <> '0' and a.nomor like concat(@kode, '-%') and a.bank_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                qry = "delete entry_collection, entry_collection_item from entry_collection inner join entry_collection_item on entry_collection_item.nomor = entry_collection.nomor where  entry_collection.status_LHI <> '0' and entry_collection.nomor like concat(@kode, '-%') and entry_collection.bank_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                ' Credit notes follow the same items, headers, then joined-delete order, aged by
                ' credit_note_date.
                qry = "insert into entry_credit_notes_item_backup select b.* from entry_credit_notes a, entry_credit_notes_item b where b.nomor = a.nomor and a.status <> '0' and a.nomor like concat(@kode, '-%') and a.credit_note_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                qry = "insert into entry_credit_notes_backup select *from entry_credit_notes a where a.status <> '0' and a.nomor like concat(@kode, '-%') and a.credit_note_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                qry = "delete entry_credit_notes, entry_credit_notes_item from entry_credit_notes inner join entry_credit_notes_item on entry_credit_notes_item.nomor = entry_credit_notes.nomor where  entry_credit_notes.status <> '0' and entry_credit_notes.nomor like concat(@kode, '-%') and entry_credit_notes.credit_note_date <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                ' Bank number rows match the branch by exact equality on cabang, not by the "-%"
                ' prefix pattern used for document numbers.
                qry = "insert into nomor_bank_backup select *from nomor_bank where status <> '0' and tanggal_create <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month and cabang = @kode"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                qry = "delete from nomor_bank where status <> '0' and tanggal_create <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month and cabang = @kode"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@kode", ComboBox1.Tag)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                ' The admin log is archived for all branches, because this statement has no @kode
                ' filter; only the month cutoff applies.
                qry = "insert into log_admin_backup select *from log_admin where tanggal <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                qry = "delete from log_admin where tanggal <= now()-interval " & Split(ComboBox2.Text, " ")(0) & " month"
                cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, conn)
                data_reader = cmd.ExecuteReader
                data_reader.Close()
                cmd.Dispose()

                ' Reached only if every statement above succeeded; disposing the form then closes
                ' it.
                conn.Close()
                wait.CloseWaitScreen()
                wait = Nothing
                MsgBox("Transfer Data Transaction Success", MsgBoxStyle.Information, "Konfirmasi Data")
                logging("Transfer Data Transaction Success [Success]")
                Me.Dispose()
            Else
                ' Shown when konek_database fails, whether the settings file is missing, carries
                ' the sentinel value, or the connection is refused.
                MsgBox("Backup Failed, Please check server connection", MsgBoxStyle.Information, "Konfirmasi Data")
                logging("Backup Database [Failed]")
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Cancel closes the form without touching the database.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Applies the button permission first, then loads every branch name from master_cabang into
    ''' ComboBox1. The list is cleared beforehand so a reload does not duplicate entries. The
    ''' connection is opened only if needed and closed again afterwards.
    ''' </summary>
    Private Sub backup_data_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        autorisasi_user()
        Dim cmd As MySqlCommand
        Dim ds As MySqlDataReader
        Dim sql As String
        Dim x As Integer = 0
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        sql = "select *from master_cabang"
        cmd = New MySqlCommand(sql, conn)
        ComboBox1.Items.Clear()
        ds = cmd.ExecuteReader
        While ds.Read
            ComboBox1.Items.Add(ds.GetString("nama_cabang"))
        End While
        ds.Close()
        cmd.Dispose()
        conn.Close()
        logging("Open form of backup")
    End Sub
    ''' <summary>
    ''' True when any running process name starts with the given text. The match is a case-sensitive
    ''' prefix test, so "app" also matches "application".
    ''' </summary>
    Public Function IsProcessRunning(ByVal name As String) As Boolean
        For Each clsProcess As Process In Process.GetProcesses()
            If clsProcess.ProcessName.StartsWith(name) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Looks up the selected branch name and stores its kode_cabang in ComboBox1.Tag for the
    ''' archive queries. If several rows share the name, the last one read wins; if none match, the
    ''' previous Tag is kept.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim cmd As MySqlCommand
        Dim ds As MySqlDataReader
        Dim sql As String
        conn.Open()
        sql = "select *from master_cabang where nama_cabang = @nama_cabang"
        cmd = New MySqlCommand(sql, conn)
        cmd.Parameters.AddWithValue("@nama_cabang", ComboBox1.Text)
        ds = cmd.ExecuteReader
        While ds.Read
            ComboBox1.Tag = ds.GetString("kode_cabang")
        End While
        ds.Close()
        cmd.Dispose()
        conn.Close()
    End Sub
End Class
