' Copies a chosen branch's older records from each X_backup table into the matching table X of a
' MySQL database, then deletes the copied rows from the backup side. On load the form fills the
' branch list from master_cabang and enables the run button from a flag in a main-menu item's Tag.
' Choosing a branch stores its kode_cabang in ComboBox1.Tag, which later binds as @kode_cabang.
' The run button checks connection settings through konek_database, then runs a fixed sequence of
' insert-select and delete statements over the shared conn, filtered by branch prefix, a status
' other than '0' and an age in months read from ComboBox2.
Imports MySql.Data.MySqlClient

Public Class restore_transaction_data
    ''' <summary>
    ''' Filled by konek_database from the split connection file; each holds the last values read
    ''' there.
    ''' </summary>
    Dim username_lokal, password_lokal, server_lokal, port_lokal As String
    ''' <summary>
    ''' Returns the application domain's base directory, the folder the program's files are resolved
    ''' from.
    ''' </summary>
    Function App_Path() As String
        Dim strFilePath As String
        strFilePath = AppDomain.CurrentDomain.BaseDirectory
        Return strFilePath
    End Function
    ''' <summary>
    ''' Returns True only when the connection file "vndlnx.dll" exists, its content is not the
    ''' literal "rusak", and connect_database1 accepts the settings. Any other outcome returns
    ''' False, and Button3_Click then shows the failure message and runs no statement.
    ''' </summary>
    Function konek_database() As Boolean
        Dim username, password, server, port As String

        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then

                Return False
            Else
                ' The content is pipe-separated: field 1 is the server, 2 the user name, 3 the
                ' password and 4 the port, while field 0 is not used here. Each field re-reads the
                ' file, and a content with fewer than five fields throws IndexOutOfRangeException
                ' here.
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)

                ' The values are copied into the form fields before the connection attempt, so
                ' they are set even when connect_database1 then fails.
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
    ''' Reads the first pipe-separated field of a main-menu item's Tag: "0" disables Button3, any
    ''' other value enables it. It always returns True, so callers cannot tell the two cases apart
    ''' from the result.
    ''' </summary>
    Function autorisasi_user() As Boolean

        If Split(Menu_Utama.ButtonItem250.Tag, "|")(0) = "0" Then
            Button3.Enabled = False
        Else
            Button3.Enabled = True
        End If
        Return True
    End Function
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Both the branch and the age must be chosen, otherwise the click does nothing; the branch
        ' code itself comes from ComboBox1.Tag, set in ComboBox1_SelectedIndexChanged.
        If ComboBox1.Text <> "" And ComboBox2.Text <> "" Then
            Dim query As String = ""
            Dim cmd As MySqlCommand
            Dim reader As MySqlDataReader
            ' konek_database only validates the settings file and its connection; every statement
            ' below runs on the shared conn.
            If konek_database() = True Then
                Dim overlay As New Class_splash
                overlay.ShowWaitScreen("Please Wait ")
                If conn.State <> ConnectionState.Open Then
                    conn.Open()
                End If

                ' Item rows are copied first because this select joins to the header rows in
                ' entry_sales_order_backup, which the delete further down removes. Branch rule:
                ' nomor like '<code>-%', so with code A1 the number A1-0005 matches but A10-0005
                ' does not, because of the hyphen. Age rule: with ComboBox2 text starting "6 ",
                ' only orders whose deli_date is at least six months before now qualify.
                query = "insert into entry_sales_order_item select b.* from entry_sales_order_backup a, entry_sales_order_item_backup b where b.nomor = a.nomor and a.status_sales_order <> '0' and a.nomor like concat(@kode_cabang, '-%') and a.deli_date <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                ' @bulan is the first space-separated word of ComboBox2.Text turned into an
                ' Integer, e.g. "12 month" gives 12; a text whose first word is not a number makes
                ' CInt throw.
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                ' Each statement is run through ExecuteReader and its reader closed straight away,
                ' because the shared connection can have only one open reader before the next
                ' command runs on it.
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                query = "insert into entry_sales_order select * from entry_sales_order_backup a  where  a.status_sales_order <> '0' and a.nomor like concat(@kode_cabang, '-%') and a.deli_date <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                ' A single multi-table delete removes the matching header and item backup rows
                ' together, using the same filter as the two inserts above, so it must run after
                ' both copies.
                query = "delete entry_sales_order_backup, entry_sales_order_item_backup from entry_sales_order_backup inner join entry_sales_order_item_backup on entry_sales_order_item_backup.nomor = entry_sales_order_backup.nomor where  entry_sales_order_backup.status_sales_order <> '0' and entry_sales_order_backup.nomor like concat(@kode_cabang, '-%') and entry_sales_order_backup.deli_date <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                ' Verification, post-verification and deliveryman tables have no item table; each
                ' is a plain copy then delete, matched on nomor_sales_order and the row's own
                ' deli_date.
                query = "insert into entry_verificator_assignment select * from entry_verificator_assignment_backup where status_verificator <> '0' and nomor_sales_order like concat(@kode_cabang, '-%') and deli_date <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()
                query = "delete from entry_verificator_assignment_backup where status_verificator <> '0' and nomor_sales_order like concat(@kode_cabang, '-%') and deli_date <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                query = "insert into entry_post_verification_order select *from entry_post_verification_order_backup where status_post_verificator <> '0' and nomor_sales_order like concat(@kode_cabang, '-%') and deli_date <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()
                query = "delete from entry_post_verification_order_backup where status_post_verificator <> '0' and nomor_sales_order like concat(@kode_cabang, '-%') and deli_date <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                query = "insert into entry_deliveryman_assignment select *from entry_deliveryman_assignment_backup where status_deliveryman_assignment <> '0' and nomor_sales_order like concat(@kode_cabang, '-%') and deli_date <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()
                query = "delete from entry_deliveryman_assignment_backup where status_deliveryman_assignment <> '0' and nomor_sales_order like concat(@kode_cabang, '-%') and deli_date <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                ' entry_actual_of_sales_tampung is emptied and refilled as a snapshot of the
                ' actual-of-sales headers to move; the delete below selects rows by membership in
                ' this snapshot instead of repeating the billing join.
                query = "truncate entry_actual_of_sales_tampung"
                cmd = New MySqlCommand(query, conn)
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                ' A header qualifies only through a billing_backup row with status_billing '1' and
                ' either 10 installments with a due_date at least ten months old, or one
                ' installment with a due_date at least @bulan months old. With @bulan = 3, a
                ' one-installment bill due four months ago qualifies, a ten-installment bill due
                ' four months ago does not, and any other installment count never qualifies.
                query = "insert into entry_actual_of_sales_tampung select a.* from entry_actual_of_sales_backup a, billing_backup c where (a.nomor_sales_order = c.nomor_sales_order and a.status_actual_of_sales <> '0' and c.status_billing ='1' and a.nomor_sales_order like concat(@kode_cabang, '-%') and c.nomor_sales_order like concat(@kode_cabang, '-%') and ((c.due_date <= now()-interval 10 month and total_installment = 10 ) or (c.due_date <= now()-interval @bulan month and total_installment = 1)))"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                ' Items are matched to headers by b.nomor = a.nomor_sales_order, with the same
                ' billing condition as the snapshot above.
                query = "insert into entry_actual_of_sales_item select b.* from entry_actual_of_sales_backup a, entry_actual_of_sales_item_backup b, billing_backup c where (a.nomor_sales_order = c.nomor_sales_order and a.status_actual_of_sales <> '0' and c.status_billing ='1' and a.nomor_sales_order like concat(@kode_cabang, '-%') and c.nomor_sales_order like concat(@kode_cabang, '-%') and ((c.due_date <= now()-interval 10 month and total_installment = 10 ) or (c.due_date <= now()-interval @bulan month and total_installment = 1))) and b.nomor = a.nomor_sales_order"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                ' These three statements join billing_backup, so they have to run before the
                ' billing delete further down; once those billing rows are gone the joins would
                ' match nothing.
                query = "insert into entry_actual_of_sales select a.* from entry_actual_of_sales_backup a, billing_backup c where (a.nomor_sales_order = c.nomor_sales_order and a.status_actual_of_sales <> '0' and c.status_billing ='1' and a.nomor_sales_order like concat(@kode_cabang, '-%') and c.nomor_sales_order like concat(@kode_cabang, '-%') and ((c.due_date <= now()-interval 10 month and total_installment = 10 ) or (c.due_date <= now()-interval @bulan month and total_installment = 1)))"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                ' This delete has no parameters: the branch, status and billing filters were
                ' already applied when the snapshot table was filled.
                query = "delete entry_actual_of_sales_backup, entry_actual_of_sales_item_backup from entry_actual_of_sales_backup inner join entry_actual_of_sales_item_backup on entry_actual_of_sales_item_backup.nomor = entry_actual_of_sales_backup.nomor_sales_order where  entry_actual_of_sales_backup.nomor_sales_order in (select nomor_sales_order from entry_actual_of_sales_tampung)"
                cmd = New MySqlCommand(query, conn)
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                ' The billing_pra rows are picked by their own status and deli_date, not by the
                ' installment rule used for billing.
                query = "insert into billing_pra select *from billing_pra_backup where status_billing <> '0' and nomor_sales_order like concat(@kode_cabang, '-%') and deli_date <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                query = "delete from billing_pra_backup where status_billing <> '0' and nomor_sales_order like concat(@kode_cabang, '-%') and deli_date <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                ' Details and bills use the same installment rule as the actual-of-sales
                ' statements, read directly from billing_backup here.
                query = "insert into billing_detail select b.* from billing_backup a, billing_detail_backup b where b.nomor_sales_order = a.nomor_sales_order and a.status_billing = '1' and a.nomor_sales_order like concat(@kode_cabang, '-%') and ((a.due_date <= now()-interval 10 month and a.total_installment = 10 ) or (a.due_date <= now()-interval @bulan month and a.total_installment = 1))"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                query = "insert into billing select * from billing_backup a  where a.status_billing = '1' and a.nomor_sales_order like concat(@kode_cabang, '-%') and ((a.due_date <= now()-interval 10 month and a.total_installment = 10 ) or (a.due_date <= now()-interval @bulan month and a.total_installment = 1))"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                ' This delete removes billing_backup rows together with their detail rows in one
                ' statement, filtered by branch and the installment and due-date rule.
                query = "delete billing_backup, billing_detail_backup from billing_backup inner join billing_detail_backup on billing_detail_backup.nomor_sales_order = billing_backup.nomor_sales_order where  billing_backup.status_billing <> '0' and billing_backup.nomor_sales_order like concat(@kode_cabang, '-%') and ((billing_backup.due_date <= now()-interval 10 month and billing_backup.total_installment = 10 ) or (billing_backup.due_date <= now()-interval @bulan month and billing_backup.total_installment = 1))"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                ' Collection-result (LHI) tables use status_LHI and lhi_date as their status and
                ' age columns; items are again copied before headers, and both are removed after.
                query = "insert into entry_lembar_hasil_inkaso_item select b.* from entry_lembar_hasil_inkaso_backup a, entry_lembar_hasil_inkaso_item_backup b where b.nomor = a.nomor and a.status_LHI <> '0' and a.nomor like concat(@kode_cabang, '-%') and a.lhi_date <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                query = "insert into entry_lembar_hasil_inkaso select *from entry_lembar_hasil_inkaso_backup a where a.status_LHI <> '0' and a.nomor like concat(@kode_cabang, '-%') and a.lhi_date <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                query = "delete entry_lembar_hasil_inkaso_backup, entry_lembar_hasil_inkaso_item_backup from entry_lembar_hasil_inkaso_backup inner join entry_lembar_hasil_inkaso_item_backup on entry_lembar_hasil_inkaso_item_backup.nomor = entry_lembar_hasil_inkaso_backup.nomor where  entry_lembar_hasil_inkaso_backup.status_LHI <> '0' and entry_lembar_hasil_inkaso_backup.nomor like concat(@kode_cabang, '-%') and entry_lembar_hasil_inkaso_backup.lhi_date <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                ' Collection tables also filter on status_LHI, but age is measured from bank_date.
                query = "insert into entry_collection_item select b.* from entry_collection_backup a, entry_collection_item_backup b where b.nomor = a.nomor and a.status_LHI <> '0' and a.nomor like concat(@kode_cabang, '-%') and a.bank_date <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                query = "insert into entry_collection select *from entry_collection_backup a where a.status_LHI <> '0' and a.nomor like concat(@kode_cabang, '-%') and a.bank_date <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                query = "delete entry_collection_backup, entry_collection_item_backup from entry_collection_backup inner join entry_collection_item_backup on entry_collection_item_backup.nomor = entry_collection_backup.nomor where  entry_collection_backup.status_LHI <> '0' and entry_collection_backup.nomor like concat(@kode_cabang, '-%') and entry_collection_backup.bank_date <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                ' Credit notes follow the same item, header, delete order, with age taken from
                ' credit_note_date.
                query = "insert into entry_credit_notes_item select b.* from entry_credit_notes_backup a, entry_credit_notes_item_backup b where b.nomor = a.nomor and a.status <> '0' and a.nomor like concat(@kode_cabang, '-%') and a.credit_note_date <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                query = "insert into entry_credit_notes select *from entry_credit_notes_backup a where a.status <> '0' and a.nomor like concat(@kode_cabang, '-%') and a.credit_note_date <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                query = "delete entry_credit_notes_backup, entry_credit_notes_item_backup from entry_credit_notes_backup inner join entry_credit_notes_item_backup on entry_credit_notes_item_backup.nomor = entry_credit_notes_backup.nomor where  entry_credit_notes_backup.status <> '0' and entry_credit_notes_backup.nomor like concat(@kode_cabang, '-%') and entry_credit_notes_backup.credit_note_date <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                ' nomor_bank is matched by equality on its cabang column rather than the 'code-'
                ' prefix used for document numbers, so the stored value must equal the branch code
                ' exactly.
                query = "insert into nomor_bank select *from nomor_bank_backup where status <> '0' and tanggal_create <= now()-interval @bulan month and cabang = @kode_cabang"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                query = "delete from nomor_bank_backup where status <> '0' and tanggal_create <= now()-interval @bulan month and cabang = @kode_cabang"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", ComboBox1.Tag)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                ' The log copy and delete filter only on age, so they move log rows of every
                ' branch, not just the one chosen.
                query = "insert into log_admin select *from log_admin_backup where tanggal <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                query = "delete from log_admin_backup where tanggal <= now()-interval @bulan month"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@bulan", CInt(Split(ComboBox2.Text, " ")(0)))
                reader = cmd.ExecuteReader
                reader.Close()
                cmd.Dispose()

                ' No transaction surrounds the sequence, so if any statement throws, the copies
                ' and deletes already run stay in place and the later ones are not run.
                conn.Close()

                overlay.CloseWaitScreen()
                overlay = Nothing
                MsgBox("Transfer Data Transaction Success", MsgBoxStyle.Information, "Konfirmasi Data")
                logging("Transfer Data Transaction Success [Success]")

                ' The form is disposed after a successful run, so each run needs the form to be
                ' opened again.
                Me.Dispose()
            Else
                MsgBox("Backup Failed, Please check server connection", MsgBoxStyle.Information, "Konfirmasi Data")
                logging("Backup Database [Failed]")

            End If

        End If
    End Sub
    ''' <summary>
    ''' Closes the form without running any statement.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Runs the authorization check before loading data, then lists every nama_cabang from
    ''' master_cabang in ComboBox1. Only the names are added; the branch code is looked up again
    ''' when a name is selected.
    ''' </summary>
    Private Sub backup_data_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        autorisasi_user()
        Dim cmd As MySqlCommand
        Dim reader As MySqlDataReader
        Dim query As String

        Dim i As Integer = 0
        ' The connection is opened only when not already open and is closed at the end, leaving
        ' conn closed for the later handlers.
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        query = "select *from master_cabang"
        cmd = New MySqlCommand(query, conn)
        ComboBox1.Items.Clear()


        reader = cmd.ExecuteReader
        While reader.Read
            ComboBox1.Items.Add(reader.GetString("nama_cabang"))

        End While
        reader.Close()
        cmd.Dispose()
        conn.Close()
        logging("Open form of backup")


    End Sub

    ''' <summary>
    ''' The match is by prefix, so a name of "NOTE" also finds a process called NOTEPAD; it returns
    ''' True on the first match among the running processes.
    ''' </summary>
    Function IsProcessRunning(ByVal name As String) As Boolean

        'here we're going to get a list of all running processes on
        'the computer
        For Each clsProcess As Process In Process.GetProcesses()

            'now we're going to see if any of the running processes
            'match the given name. Be sure to not
            'add the .exe to the name you provide, i.e: NOTEPAD,
            'not NOTEPAD.EXE or false is always returned.
            If clsProcess.ProcessName.StartsWith(name) Then

                'if the process is found to be running then we
                'return a true
                Return True

            End If

        Next
        'otherwise we return a false
        Return False

    End Function

    ''' <summary>
    ''' Looks up the selected name in master_cabang and stores its kode_cabang in ComboBox1.Tag.
    ''' Open is called without the state check used in the Load handler, so this relies on conn
    ''' being closed when the selection changes.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        conn.Open()
        Dim cmd As MySqlCommand
        Dim reader As MySqlDataReader
        Dim query As String

        query = "select *from master_cabang where nama_cabang = @nama_cabang"
        cmd = New MySqlCommand(query, conn)
        cmd.Parameters.AddWithValue("@nama_cabang", ComboBox1.Text)
        reader = cmd.ExecuteReader

        ' If several rows share the name, the last one read wins; if none match, Tag keeps its
        ' previous value.
        While reader.Read
            ComboBox1.Tag = reader.GetString("kode_cabang")
        End While
        reader.Close()
        cmd.Dispose()
        conn.Close()
    End Sub
End Class
