' Exports one branch's data to a .sql file. On load the branch code is fixed, either chosen by an
' ADM user in a dialog or taken from the main menu's status label, and it is shown in Label3. The
' export button first calls konek_database, which reads the connection settings from a file and
' stores them in the form's fields. It then refills each *_tampung staging table from its source
' table over conn, keeping only that branch's rows for most tables. Last, it runs mysqldump on the
' staging tables with the stored settings, waits for it to end, and reports and logs the result.
Imports MySql.Data.MySqlClient
Imports System.text
Imports System.IO

''' <summary>
''' The form's state is the four connection fields and the branch code. The connection fields are
''' written by konek_database and read when the dump arguments are built, so they must be filled
''' before the dump starts.
''' </summary>
Public Class export_data

    ''' <summary>
    ''' Set only in konek_database and read only for the mysqldump arguments, so the dump uses the
    ''' same server and account that refreshed the staging tables.
    ''' </summary>
    Dim username_lokal As String
    Dim password_lokal As String
    Dim server_lokal As String
    Dim port_lokal As String
    ''' <summary>
    ''' Set in the Load handler; it stays Nothing when an ADM user closes the branch dialog without
    ''' choosing a branch.
    ''' </summary>
    Dim kode_branc As String

    ''' <summary>
    ''' Returns the application's base folder, where mysqldump.exe is looked for. The file name is
    ''' appended with no separator added, so this relies on BaseDirectory ending in one.
    ''' </summary>
    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    ''' <summary>
    ''' Returns True only when cek_file_koneksi finds the file, its content is not the literal
    ''' "rusak", and connect_database1 accepts the parsed settings. A missing file, the "rusak"
    ''' content and a refused connection each return False.
    ''' </summary>
    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then 'cek file koneksi pada system

            ' The file is read once for this check and once more for each of the four fields
            ' below, five reads in all, so every read must give the same text.
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then 'pengujian pada file koneksi

                Return False

            Else

                ' Fields are taken by position after splitting on "|", and index 0 is skipped. For
                ' example, content "a|srv|usr|pwd|3306" gives server "srv", user "usr", pass "pwd"
                ' and port "3306". Content with fewer than five fields makes the indexing throw
                ' IndexOutOfRangeException instead of returning False.
                Dim server As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(1) 'koneksi berdasarkan dari file koneksi pada system
                Dim user As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                Dim pass As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                Dim port As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)

                ' The fields are stored before the connection is tried, so they keep these values
                ' even when connect_database1 returns False.
                username_lokal = user
                password_lokal = pass
                server_lokal = server
                port_lokal = port

                If connect_database1(server, user, pass, port) = True Then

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
    ''' Only an exact "0" in the first "|"-separated field of the menu item's Tag disables export.
    ''' "0|1" disables it, while "1|0" or a Tag with no "|" other than "0" enables it. Returns True
    ''' in every case, so the result does not tell the caller whether export is allowed.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem190.Tag, "|")(0) = "0" Then
            Me.Button3.Enabled = False
        Else
            Me.Button3.Enabled = True
        End If
        Return True
    End Function

    ''' <summary>
    ''' If the dialog is cancelled, SelectedPath keeps its earlier value, so the text box gets the
    ''' last folder chosen, or an empty string if none was chosen yet.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        FolderBrowserDialog1.Description = "Choose folder for place of database file"
        FolderBrowserDialog1.ShowDialog()
        TextBox1.Text = FolderBrowserDialog1.SelectedPath
    End Sub


    ''' <summary>
    ''' Nested checks run in this order: the text box is not empty, the folder exists, and the
    ''' connection succeeds. Then come the staging refresh, the dump, and the report. An empty text
    ''' box ends the click with no message.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim str As String = ""
        If TextBox1.Text <> "" Then
            ' The folder checked here, and later written to, is the dialog's SelectedPath, not the
            ' text box's text. The text box only has to be non-empty.
            Dim tamp As New IO.DirectoryInfo(FolderBrowserDialog1.SelectedPath)
            If tamp.Exists() = True Then
                ' This call must run before the dump, because it fills the credential fields that
                ' the mysqldump arguments read.
                If konek_database() = True Then
                    Dim command As MySqlCommand
                    Dim reader As MySqlDataReader
                    Dim waitscreen As New Class_splash 'Class_splash untuk loading
                    waitscreen.ShowWaitScreen("Please Wait ")
                    Try
                    ' One open connection is shared by every statement up to the Finally block.
                    conn.Open()

                    ' Each table follows the same pair: truncate the staging copy, then
                    ' insert-select into it. Truncating first means the dump holds only this run's
                    ' rows; without it, rows from an earlier export, perhaps of another branch,
                    ' would be dumped too. No transaction wraps the sequence. If a statement
                    ' fails, earlier tables have already been refreshed and later ones keep their
                    ' old rows, and a staging table truncated just before the failure is left
                    ' empty.
                    str = "truncate collection_target_key_tampung"
                    command = New MySqlCommand(str, conn)
                    ' A statement that returns no rows still goes through ExecuteReader. The
                    ' reader is closed before the next command because a MySqlConnection allows
                    ' only one open reader at a time, and an open one would make the next
                    ' ExecuteReader throw.
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    ' "select *" copies columns by position, so the staging table needs the same
                    ' column count and order as its source. The branch code is passed as a
                    ' parameter, not joined into the SQL text.
                    str = "insert into collection_target_key_tampung select *from collection_target_key where cabang = @cabang"
                    command = New MySqlCommand(str, conn)
                    ' Label3.Text is set once in the Load handler. When it is empty, equality
                    ' filters match only rows whose cabang is empty, and prefix filters become the
                    ' pattern '-%'.
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate outstanding_collection_lock_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into outstanding_collection_lock_tampung select *from outstanding_collection_lock where cabang = @cabang"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate outstanding_collection_detail_lock_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into outstanding_collection_detail_lock_tampung select *from outstanding_collection_detail_lock where cabang = @cabang"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate billing_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    ' This is the prefix filter used for document-numbered tables. Branch "JKT"
                    ' gives the pattern 'JKT-%', which matches "JKT-00012" but not "JKTB-00012" or
                    ' "JKT00012". A "%" or "_" inside the branch code would act as a LIKE
                    ' wildcard.
                    str = "insert into billing_tampung select *from billing where nomor_sales_order like concat(@cabang, '-%')"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate billing_detail_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into billing_detail_tampung select *from billing_detail where nomor_sales_order like concat(@cabang, '-%')"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate billing_pra_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into billing_pra_tampung select *from billing_pra where nomor_sales_order like concat(@cabang, '-%')"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate customer_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into customer_tampung select *from customer where cabang = @cabang"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate customer_sub_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    ' Only an explicit column list is copied here, so customer_sub_tampung does
                    ' not have to match customer_sub column by column. Staging columns not listed
                    ' get their defaults.
                    str = "insert into customer_sub_tampung (consumen_code, consumen_name_mr, consumen_name_mrs, address1, address2, post_code, location_code, phone, npwp, coordinator_code, invoice_number, product_code, product_name, quantity,cabang) select consumen_code, consumen_name_mr, consumen_name_mrs, address1, address2, post_code, location_code, phone, npwp, coordinator_code, invoice_number, product_code, product_name, quantity,cabang from customer_sub where cabang = @cabang"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate entry_actual_of_sales_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into entry_actual_of_sales_tampung select *from entry_actual_of_sales where nomor_sales_order like concat(@cabang, '-%')"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate entry_actual_of_sales_item_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    ' Item tables are filtered on their own number column with the same prefix.
                    ' Headers and items are therefore picked independently, and both rely on their
                    ' numbers starting with the branch code and a hyphen.
                    str = "insert into entry_actual_of_sales_item_tampung select *from entry_actual_of_sales_item where nomor like concat(@cabang, '-%')"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate entry_collection_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into entry_collection_tampung select *from entry_collection where nomor like concat(@cabang, '-%')"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate entry_collection_item_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into entry_collection_item_tampung select *from entry_collection_item where nomor like concat(@cabang, '-%')"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate entry_credit_notes_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into entry_credit_notes_tampung select *from entry_credit_notes where nomor like concat(@cabang, '-%')"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate entry_credit_notes_item_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into entry_credit_notes_item_tampung select *from entry_credit_notes_item where nomor like concat(@cabang, '-%')"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate entry_credit_notes_detail_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into entry_credit_notes_detail_tampung select *from entry_credit_notes_detail where nomor like concat(@cabang, '-%')"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate entry_deliveryman_assignment_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into entry_deliveryman_assignment_tampung select *from entry_deliveryman_assignment where nomor_sales_order like concat(@cabang, '-%')"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate entry_lembar_hasil_inkaso_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into entry_lembar_hasil_inkaso_tampung select *from entry_lembar_hasil_inkaso where nomor like concat(@cabang, '-%')"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate entry_lembar_hasil_inkaso_item_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into entry_lembar_hasil_inkaso_item_tampung select *from entry_lembar_hasil_inkaso_item where nomor like concat(@cabang, '-%')"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate entry_post_verification_order_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into entry_post_verification_order_tampung select *from entry_post_verification_order where nomor_sales_order like concat(@cabang, '-%')"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate entry_sales_order_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into entry_sales_order_tampung select *from entry_sales_order where nomor like concat(@cabang, '-%')"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate entry_sales_order_item_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into entry_sales_order_item_tampung select *from entry_sales_order_item where nomor like concat(@cabang, '-%')"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate entry_verificator_assignment_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into entry_verificator_assignment_tampung select *from entry_verificator_assignment where nomor_sales_order like concat(@cabang, '-%')"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate entry_inventory_transactions_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    ' Inventory transactions use no_document as the column that carries the branch
                    ' prefix.
                    str = "insert into entry_inventory_transactions_tampung select *from entry_inventory_transactions where no_document like concat(@cabang, '-%')"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate entry_inventory_transactions_item_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into entry_inventory_transactions_item_tampung select *from entry_inventory_transactions_item where no_document like concat(@cabang, '-%')"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate nomor_bank_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into nomor_bank_tampung select *from nomor_bank where cabang = @cabang"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate master_cabang_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    ' The master table is matched on kode_cabang instead of cabang, so only rows
                    ' of the selected branch code are copied.
                    str = "insert into master_cabang_tampung select *from master_cabang where kode_cabang = @cabang"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate piutang_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into piutang_tampung select *from piutang where cabang = @cabang"
                    command = New MySqlCommand(str, conn)
                    command.Parameters.AddWithValue("@cabang", Label3.Text)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate sales_asm_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    ' From here on, every copy is unfiltered and takes no parameter. The sales_*,
                    ' operation_*, deliveryman, helper, warehouse, truck and inventory_product
                    ' tables are exported whole, whatever branch is selected.
                    str = "insert into sales_asm_tampung select *from sales_asm "
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate sales_canvas_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into sales_canvas_tampung select *from sales_canvas "
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate sales_db_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into sales_db_tampung select *from sales_db "
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate sales_pd_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into sales_pd_tampung select *from sales_pd "
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate sales_tm_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into sales_tm_tampung select *from sales_tm "
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate sales_twoinone_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into sales_twoinone_tampung select *from sales_twoinone "
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate operation_collector_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into operation_collector_tampung select *from operation_collector "
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate operation_coordinator_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into operation_coordinator_tampung select *from operation_coordinator "
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate operation_spv_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into operation_spv_tampung select *from operation_spv "
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate operation_verificator_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into operation_verificator_tampung select *from operation_verificator "
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate deliveryman_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into deliveryman_tampung select *from deliveryman "
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate helper_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into helper_tampung select *from helper "
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate warehouse_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into warehouse_tampung select *from warehouse "
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate truck_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into truck_tampung select *from truck "
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "truncate inventory_product_tampung"
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    str = "insert into inventory_product_tampung select *from inventory_product "
                    command = New MySqlCommand(str, conn)
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()

                    Catch
                        ' The wait screen is closed and the exception is rethrown. A failed
                        ' statement therefore ends the click before mysqldump runs, with no
                        ' message or log entry from this method. The Finally block still closes
                        ' conn.
                        waitscreen.CloseWaitScreen()
                        Throw
                    Finally
                        ' Closing here does not affect the dump, because mysqldump opens its own
                        ' connection with the stored settings.
                        conn.Close()
                    End Try

                    Dim StartInfo As New ProcessStartInfo
                    StartInfo.FileName = App_Path() & "mysqldump.exe"
                    ' Only staging tables are listed, so the file holds the filtered copies and
                    ' never the source tables. A table added to the refresh sequence above must
                    ' also be added to this list, or it is refreshed but not exported. -r names
                    ' the output file, quoted so paths with spaces work. For example, SelectedPath
                    ' "D:\Data Backup" and branch "JKT" give "D:\Data
                    ' Backup/ExportDataBaseJKT.sql".
                    StartInfo.Arguments = "--user=" & username_lokal & " --password=" & password_lokal & " --host=" & server_lokal & " --port=" & port_lokal & " --databases direct_selling --tables billing_tampung billing_detail_tampung billing_pra_tampung customer_tampung customer_sub_tampung entry_actual_of_sales_tampung entry_actual_of_sales_item_tampung entry_collection_tampung entry_collection_item_tampung entry_credit_notes_tampung entry_credit_notes_item_tampung entry_credit_notes_detail_tampung entry_deliveryman_assignment_tampung entry_lembar_hasil_inkaso_tampung entry_lembar_hasil_inkaso_item_tampung entry_post_verification_order_tampung entry_sales_order_tampung entry_sales_order_item_tampung entry_verificator_assignment_tampung entry_inventory_transactions_tampung entry_inventory_transactions_item_tampung nomor_bank_tampung master_cabang_tampung piutang_tampung sales_asm_tampung sales_canvas_tampung sales_db_tampung sales_pd_tampung sales_tm_tampung sales_twoinone_tampung operation_collector_tampung operation_coordinator_tampung operation_spv_tampung operation_verificator_tampung deliveryman_tampung helper_tampung warehouse_tampung truck_tampung inventory_product_tampung collection_target_key_tampung outstanding_collection_lock_tampung outstanding_collection_detail_lock_tampung -r """ & FolderBrowserDialog1.SelectedPath & "/ExportDataBase" & Label3.Text & ".sql"""
                    StartInfo.WindowStyle = ProcessWindowStyle.Normal
                    ' The returned Process is kept so its exit code can be read after the wait.
                    Dim dump As Process = Process.Start(StartInfo)

                    ' Process.Start returns at once, so the end of the dump is found by polling
                    ' the process list every 5 seconds. The loop ends only when no process whose
                    ' name starts with "mysqldump" is left, including ones not started by this
                    ' form. The dump's exit code is read after the loop, and a non-zero code is
                    ' reported as a failed export.
                    Do While Not IsProcessRunning("mysqldump") = False
                        ' The sleep runs on the click handler's thread, so the form does not
                        ' respond until every mysqldump process has ended.
                        Threading.Thread.Sleep(5000)
                    Loop

                    ' ExitCode throws InvalidOperationException on a process that has not exited.
                    ' This wait makes sure it can be read, and it returns at once when the polling
                    ' loop already saw the process end.
                    dump.WaitForExit()
                    waitscreen.CloseWaitScreen()
                    waitscreen = Nothing

                    ' On a non-zero exit code the method returns before Me.Dispose, so the form
                    ' stays open and the export can be tried again.
                    If dump.ExitCode <> 0 Then
                        MsgBox("Export Database Failed", MsgBoxStyle.Information, "Konfirmasi Data")
                        logging("Export Database [Failed]")
                        Exit Sub
                    End If

                    MsgBox("Export Database Success", MsgBoxStyle.Information, "Konfirmasi Data")
                    logging("Export database [Success]")
                    ' The form is closed only after a dump that exits with code 0.
                    Me.Dispose()

                Else
                    ' Reached when konek_database returns False, before any wait screen is shown
                    ' or any table is touched.
                    MsgBox("Export Failed, Please check server connection", MsgBoxStyle.Information, "Konfirmasi Data")
                    logging("Export Database [Failed]")
                End If
            Else
                ' The chosen path no longer exists, so nothing is exported and the form stays
                ' open.
                MsgBox("Please check the folder", MsgBoxStyle.Information, "Konfirmasi Data")
            End If
        End If
    End Sub



    ''' <summary>
    ''' Closes the form without exporting anything.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' autorisasi_user runs first so that an ADM user who picks no branch ends with Button3
    ''' disabled. If the order were reversed, autorisasi_user could enable the button again.
    ''' </summary>
    Private Sub backup_data_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        autorisasi_user()
        ' The status label's Tag either equals "ADM" or is used directly as the branch code for
        ' every other user.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then

            Dim ubh As New pilihan_cabang
            ' The dialog is modal, so the code below runs only after it closes.
            ubh.ShowDialog()

            If ubh.value_branc <> "" Then

                kode_branc = ubh.value_branc
                ' The chosen value is cleared on the dialog object once it has been copied.
                ubh.value_branc = ""

            Else

                ' With no branch chosen, export is disabled, kode_branc stays unset and Label3
                ' ends up empty.
                Me.Button3.Enabled = False

            End If

        Else

            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag

        End If

        ' Label3 is the only source of the branch code for every export query and for the output
        ' file name.
        Me.Label3.Text = kode_branc
        ' A log entry is written on every form load, before any export.
        logging("Open form of export")
    End Sub

    ''' <summary>
    ''' Returns True at the first running process whose name begins with the given text. The match
    ''' is a case-sensitive prefix, so any longer name starting with the same letters also counts.
    ''' ProcessName has no ".exe" extension, so the name is passed without one.
    ''' </summary>
    Public Function IsProcessRunning(ByVal name As String) As Boolean
        Dim processes() As System.Diagnostics.Process
        processes = System.Diagnostics.Process.GetProcesses()
        For Each Process As System.Diagnostics.Process In processes
            Try
                If Process.ProcessName.StartsWith(name) Then
                    Return True
                End If
            Catch ex As InvalidOperationException
                ' Under Mono a process that ends after GetProcesses has no name to read (Windows keeps it in the list).
            End Try
        Next
        ' Also returns False when no process name could be read without throwing
        ' InvalidOperationException. Other exceptions are not caught and propagate to the caller.
        Return False
    End Function

End Class
