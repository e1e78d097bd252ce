' Shows pending pre-billing orders from the billing_pra table in a checkable, paged ListView and
' lets the user mark the checked orders as rejected or cancelled. Load builds the columns and
' stores a branch-filtered base query in commandsql_umum and its count query in
' commandsql_umumqount. It then calls execute_commandsql once with "select" to fill a page and
' once with "navigasi" to update the pager. Every paging button moves the shared window
' limit_awal/limit_akhir by interval and repeats that same pair of calls, and jumlah_record, set
' by the count query, bounds those moves. The column order set by DataGrid_datafield must match
' the sub-item order written by the select branch, because the status update reads the order key
' from the last column.
Imports MySql.Data.MySqlClient

Partial Public Class process_billing_pra_posting
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True only when the connection file named here exists, its content is not the "rusak"
    ''' marker, and connect_database1 accepts the four settings parsed from it; a missing file or a
    ''' refused connection gives False.
    ''' </summary>
    Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            End If
            ' The content is split on "|" and fields 1 to 4 are read as server, username, password
            ' and port, so field 0 is ignored, and content with fewer than five fields raises an
            ' index error here.
            Dim server, password, username, port As String
            server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
            username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
            password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
            port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
            If connect_database1(server, username, password, port) = True Then
                Return True
            Else
                Return False
            End If
        Else
        End If
        Return False
    End Function

    ''' <summary>
    ''' Gates the four action buttons on the first "|"-separated field of
    ''' Menu_Utama.ButtonItem51.Tag: "0" disables them all whatever the list holds, while any other
    ''' value enables them only while ListView1 has rows. Load calls this after
    ''' billing_pra_Active_True, so this permission check has the last word.
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem51.Tag, "|")(0) = "0" Then
            yes1.Enabled = False
            yestoall1.Enabled = False
            reject.Enabled = False
            cancel1.Enabled = False
        Else
            yes1.Enabled = ListView1.Items.Count > 0
            yestoall1.Enabled = ListView1.Items.Count > 0
            reject.Enabled = ListView1.Items.Count > 0
            cancel1.Enabled = ListView1.Items.Count > 0
        End If
    End Function

    ''' <summary>
    ''' Enables the four action buttons only when the list has rows and always enables ToolStrip3;
    ''' it ignores the user's permission, which is why autorisasi_user must run after it.
    ''' </summary>
    Function billing_pra_Active_True() As Boolean
        If ListView1.Items.Count = 0 Then
            yes1.Enabled = False
            yestoall1.Enabled = False
            reject.Enabled = False
            cancel1.Enabled = False
        Else
            yes1.Enabled = True
            yestoall1.Enabled = True
            reject.Enabled = True
            cancel1.Enabled = True
        End If
        ToolStrip3.Enabled = True
    End Function

    ''' <summary>
    ''' Rebuilds all 36 headers from scratch: the first 17 are visible, and the rest get width
    ''' pengaturan(0) = 0, so they are hidden but still hold each row's codes and dates. This order
    ''' must match the sub-items added by the select branch of execute_commandsql, and the final
    ''' column must stay nomor sales order because ubah_status_billing reads the key from the last
    ''' column.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        Dim platnomor As New ColumnHeader
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ' The check boxes are how the user picks the orders that ubah_status_billing acts on.
        ListView1.CheckBoxes = True
        ListView1.Columns.Add("Sales Order", pengaturan(8), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Code", pengaturan(13), HorizontalAlignment.Left)
        ListView1.Columns.Add("Deliveryman Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Helper Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Warehouse Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Truck Number", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Deli. Date", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Due. Date", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("No. SPB", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("No. RO", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("No. RPF", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Invoice Number", pengaturan(7), HorizontalAlignment.Left)
        ListView1.Columns.Add("DP Receipt", pengaturan(7), HorizontalAlignment.Left)
        ListView1.Columns.Add("Diskon", pengaturan(5), HorizontalAlignment.Right)
        ListView1.Columns.Add("Total", pengaturan(5), HorizontalAlignment.Right)
        ListView1.Columns.Add("Note", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Status Billing", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode provinsi", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode kabupaten", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode kecamatan", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode desa", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode asm", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode tm", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode db", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode twoinone", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode pd", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode canvas", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode spv", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode coordinator", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode verificator", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode collector", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("sp date", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("veri date", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("installment", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("DP", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("nomor sales order", pengaturan(0), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Turns a percentage into a pixel width of the current ListView, truncated by Int; for a
    ''' 900-pixel list, pengaturan(13) gives 117, pengaturan(5) gives 45 and pengaturan(0) gives 0.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Runs one SQL text on a fresh connection and handles it according to jenis_query. "select"
    ''' refills ListView1, "count" returns the scalar as text, and "navigasi" stores the count in
    ''' jumlah_record and updates the pager; any other value only executes the statement. It returns
    ''' "done" (or the count text) on success, and "fail" when konek_database fails, in which case
    ''' nothing on the form changes.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim command As MySqlCommand
        Dim i As Integer
        Dim info_query As String = ""
        Dim dbreade As MySqlDataReader
        Dim tgl As DateTime
        Dim pembanding As String = ""
        ' Closing first means each call starts from a closed conn, so the Open below never meets a
        ' connection that is already open.
        conn.Close()

        If konek_database() = True Then                             'jika = true maka buat pengecekan
            conn.Open()                                 'jika koneksi true ke open
            command = New MySqlCommand(commandsql, conn)                'bikin command query baru
            Select Case jenis_query                                     'pilihan query : select, insert, delete, dll
                Case "select"

                    ' The list is emptied before reading, so the counter i always equals the index
                    ' of the item just added.
                    ListView1.Items.Clear()

                    dbreade = command.ExecuteReader             'jalankan perintah query untuk baca data dan masukan ke fasilitas pembacaan data mysql data reader

                    i = 0
                    While dbreade.Read = True           'baca per baris
                        Item = ListView1.Items.Add(dbreade.GetString("no_order")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("customer_code")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("deliveryman_code")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("helper_code")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("warehouse_code")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("truck_number")) 'panggil field database
                        ' The string column is converted implicitly to DateTime; a year of 9998 is
                        ' treated as no date and shown as 00/00/0000.
                        tgl = dbreade.GetString("deli_date")       'konversi ke dalam bentuk format date
                        If tgl.Year = 9998 Then
                            Item.SubItems.Add("00/00/0000")
                        Else
                            Item.SubItems.Add(Format(tgl, "dd/MM/yyyy"))    'format tanggal masuk dalam item (listview)
                        End If
                        tgl = dbreade.GetString("due_date")       'konversi ke dalam bentuk format date
                        If tgl.Year = 9998 Then
                            Item.SubItems.Add("00/00/0000")
                        Else
                            Item.SubItems.Add(Format(tgl, "dd/MM/yyyy"))    'format tanggal masuk dalam item (listview)
                        End If
                        Item.SubItems.Add(dbreade.GetString("no_spb")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("no_ro")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("no_rpf")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("invoice_number")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("dp_receipt")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("diskon")) 'panggil field database
                        ' A total of exactly "0" is shown as a bare 0, and any other value goes
                        ' through format_currency.
                        If dbreade.GetString("total") = "0" Then
                            Item.SubItems.Add("0")
                        Else
                            Item.SubItems.Add(format_currency(dbreade.GetString("total"))) 'panggil field database
                        End If
                        Item.SubItems.Add(dbreade.GetString("note")) 'panggil field database
                        ' Status codes 0 to 3 map to Process, Accept, Reject and Cancel, the same
                        ' codes that reject (2) and cancel (3) write through ubah_status_billing.
                        If dbreade.GetString("status_billing") = "0" Then
                            Item.SubItems.Add("Process") 'panggil field database
                        ElseIf dbreade.GetString("status_billing") = "1" Then
                            Item.SubItems.Add("Accept") 'panggil field database
                        ElseIf dbreade.GetString("status_billing") = "2" Then
                            Item.SubItems.Add("Reject") 'panggil field database
                        ElseIf dbreade.GetString("status_billing") = "3" Then
                            Item.SubItems.Add("Cancel") 'panggil field database
                        End If
                        Item.SubItems.Add(dbreade.GetString("kode_provinsi")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("kode_kabupaten")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("kode_kecamatan")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("kode_desa")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("asm_code")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("tm_code")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("db_code")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("twoinone_code")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("pd_code")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("canvas_code")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("spv_code")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("coordinator_code")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("verificator_code")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("collector_code")) 'panggil field database

                        Item.SubItems.Add(dbreade.GetString("sp_date")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("veri_date")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("total_installment")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("dp")) 'panggil field database
                        Item.SubItems.Add(dbreade.GetString("nomor_sales_order")) 'panggil field database
                        ' The order key is kept both as the last sub-item and as the item's Tag;
                        ' Items(i) is the same item as Item because i tracks how many rows were
                        ' added.
                        Item.Tag = dbreade.GetString("nomor_sales_order")
                        ListView1.Items(i).Tag = dbreade.GetString("nomor_sales_order")
                        ' Even rows get a light blue background and odd rows white, the same
                        ' striping that ListView1_ColumnClick reapplies after sorting.
                        If (i Mod 2 = 0) Then
                            ListView1.Items(i).BackColor = System.Drawing.Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(i).BackColor = System.Drawing.Color.White
                        End If
                        i = i + 1
                    End While
                    dbreade.Close()         'proses baca data database ditutup 
                    command.Dispose()       'perintah sql (command) dibuang
                    info_query = "done"
                Case "count"

                    ' Str puts a leading space before a non-negative number, so a count of 25
                    ' comes back as " 25".
                    jumlah_record = command.ExecuteScalar
                    info_query = Str(jumlah_record)
                    command.Dispose()       'perintah sql (command) dibuang
                Case "navigasi"

                    ' Worked case with interval 10 and 25 rows after two Next clicks (limit_awal
                    ' 20, limit_akhir 25): 25 is above both 20 and 10 and lies between 20 and 25,
                    ' so the label reads 21 - 25 dari 25. Because limit_awal is not 0, First and
                    ' Previous are enabled and Next and Last are disabled.
                    jumlah_record = command.ExecuteScalar
                    If jumlah_record <= limit_awal Then     'jika jumlah record kurang dari sama dengan angka awal maka toolstrip buat pengaturan ke sumber data, misalnya :   0-0 dari 0 (ini kondisi database kosong)
                        ToolStripLabel4.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record <= interval Then   'jika jumlah record kurang dari sama dengan nilai interval maka semua navigasi disable
                        ToolStripLabel4.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then     'jika jumlah record di antara limit awal dan limit akhir (halaman terakhir)
                        ToolStripLabel4.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
                        If limit_awal = 0 Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        ElseIf jumlah_record = limit_akhir Then
                            first1.Enabled = True
                            previous1.Enabled = True
                            next1.Enabled = False
                            last1.Enabled = False
                        Else
                            first1.Enabled = True
                            previous1.Enabled = True
                            next1.Enabled = False
                            last1.Enabled = False
                        End If
                    ElseIf jumlah_record > limit_akhir Then
                        ToolStripLabel4.Text = (limit_awal + 1) & " - " & limit_akhir & " dari " & jumlah_record
                        If limit_awal = 0 Then      'jika limit_awal adalah 0 maka first 1 dan previous 1 disable
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        ElseIf jumlah_record = limit_akhir Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        Else                                'jika semu kondisi tidak ada maka semua enabled
                            first1.Enabled = True
                            previous1.Enabled = True
                            next1.Enabled = True
                            last1.Enabled = True
                        End If
                    End If
                    command.Dispose()       'perintah sql (command) dibuang
                    info_query = "done"
                Case Else               'jika kondisi select,count tidak ada maka jalankan ini

                    ' Statements that return no rows, such as the status update, run through
                    ' ExecuteReader, and the reader is closed straight away.
                    dbreade = command.ExecuteReader             'command dimasukan ke dalam databreader
                    dbreade.Close()         'database tutup
                    command.Dispose()       'command dibuang
                    info_query = "done"
            End Select

            ' Both connections are closed after every handled query, so the next call reconnects
            ' through konek_database.
            conn.Close()           'database utama ditutup
            conn2.Close()

        Else
            info_query = "fail"
        End If

        Return info_query
    End Function

    Private Sub transaksi_billing_pra_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed 'saat form ditutup maka tag kosong dan key preview = false sehingga keypress tidak aktif
        Me.Tag = ""
        Me.KeyPreview = False
    End Sub

    Private Sub billing_pra_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = 112 Then 'F1

        ElseIf e.KeyCode = 113 Then   'F2

        ElseIf e.KeyCode = 114 Then  'F3

        End If
    End Sub

    Private Sub transaksi_billing_pra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape closes the form, and the FormClosed handler then clears Tag and KeyPreview.
        If e.KeyChar = ChrW(Keys.Escape) Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fixes the form size, builds the columns, resets the paging window to the first page and
    ''' stores the branch-specific base query that every paging button reuses.
    ''' </summary>
    Private Sub billing_pra_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Height = 660
            .Width = 962
        End With

        Dim commandsql As String
        button = 10
        DataGrid_datafield()

        limit_awal = 0
        limit_akhir = interval

        ' Branch "ADM" sees every order with status 0. Any other branch sees only orders whose
        ' nomor_sales_order starts with its code and a hyphen, with the code escaped by
        ' MySqlHelper.EscapeString before it goes into the LIKE pattern. Rows are ordered by due
        ' date and then order number, which fixes the order that LIMIT slices into pages.
        If kode_branc = "ADM" Then
            commandsql_umum = "select * from billing_pra where status_billing = '0' order by due_date, no_order asc"
        Else
            commandsql_umum = "select * from billing_pra where nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc) & "-%' and status_billing = '0' order by due_date, no_order asc"
        End If
        Me.Tag = ""
        Me.KeyPreview = False

        ' LIMIT takes an offset and then a row count, so with interval 10 this first page reads
        ' rows 1 to 10.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        ' The count query and pager update run only when the page query returned "done";
        ' autorisasi_user runs either way.
        If execute_commandsql(commandsql, "select", "") = "done" Then
            billing_pra_Active_True() 'fungsikan semua button dan toolstrip

            If kode_branc = "ADM" Then
                ' The count uses the same filter as the base query, so jumlah_record matches the
                ' rows the paging walks through.
                commandsql_umumqount = "select count(*) from billing_pra where status_billing = '0' order by no_order"
            Else
                commandsql_umumqount = "select count(*) from billing_pra where nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc) & "-%' and status_billing = '0' order by no_order"
            End If

            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
        End If
        autorisasi_user()
        logging("Open form of process billing posting")
    End Sub

    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click 'klik ke data pertama
        Dim commandsql As String
        limit_awal = 0
        limit_akhir = interval
        ' The second LIMIT number is limit_akhir, which equals interval here, so this reads the
        ' same rows as the first page in Load.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        ' Steps the window back by interval and clamps it at 0; with interval 10, limit_awal 20
        ' becomes 10 and limit_akhir 20, while limit_awal 5 would become 0 and limit_akhir 10.
        If (limit_awal - interval >= 0) Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        ' Moves forward by a full interval while one remains, otherwise ends the window at
        ' jumlah_record. With interval 10 and 25 rows, limit_akhir 10 becomes 20 with limit_awal
        ' 10, and the next click gives limit_akhir 25 and limit_awal 20.
        If (limit_akhir + interval <= jumlah_record) Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        ' Puts the window on the last page: with 25 rows and interval 10, 25 Mod 10 = 5 gives
        ' limit_awal 20. With 30 rows the Mod is 0, so limit_awal would equal the total and is
        ' pulled back to 20 to keep a full last page; with interval rows or fewer it starts at 0.
        If (jumlah_record - interval > 0) Then
            limit_awal = (jumlah_record - (jumlah_record Mod interval))
            If limit_awal = jumlah_record Then limit_awal = jumlah_record - interval
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        ' Here the row count passed to LIMIT is jumlah_record, and MySQL stops at the end of the
        ' result, so for 25 rows starting at offset 20 it returns the remaining 5.
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Sorts only the rows of the loaded page, in memory, on the clicked column; a "&gt; " or "&lt;
    ''' " prefix on a header's text marks the current sort column and its direction.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        Dim new_sorting_column As ColumnHeader = ListView1.Columns(e.Column)
        Dim sort_order As System.Windows.Forms.SortOrder = System.Windows.Forms.SortOrder.Ascending
        If m_SortingColumn IsNot Nothing Then
            ' Only a repeat click on the column already marked ascending switches to descending;
            ' any other click sorts ascending.
            If new_sorting_column.Equals(m_SortingColumn) AndAlso m_SortingColumn.Text.StartsWith("> ") Then
                sort_order = System.Windows.Forms.SortOrder.Descending
            End If
            ' The old marker is removed by dropping its first two characters before the new one is
            ' added, so a header never carries more than one prefix.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If
        m_SortingColumn = new_sorting_column
        If sort_order = System.Windows.Forms.SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If
        ListView1.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)
        ListView1.Sort()
        ' Sorting moves rows, so the alternating background is recomputed from their new
        ' positions.
        ListView1.BackColor = Color.White
        For i = 0 To ListView1.Items.Count - 1
            If (i Mod 2 = 0) Then
                ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items(i).BackColor = Color.White
            End If
        Next
    End Sub

    Private Sub transaksi_billing_pra_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Resizing rebuilds the columns so their widths stay proportional to the new ListView
        ' width through pengaturan.
        Call DataGrid_datafield()
    End Sub

    Private Sub reject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reject.Click
        ' Status 2 is shown as Reject, and the base query selects only status 0, so rejected
        ' orders are left out of any page read with commandsql_umum.
        ubah_status_billing("2", "reject")
    End Sub

    Private Sub cancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancel1.Click
        ' Status 3 is shown as Cancel, and like a reject it takes the order out of the status 0
        ' pages.
        ubah_status_billing("3", "cancel")
    End Sub

    ''' <summary>
    ''' Reject ('2') or cancel ('3') the checked orders: only their status changes, billing and stock stay.
    ''' </summary>
    Sub ubah_status_billing(ByVal status As String, ByVal ket As String)
        Dim ket_log As String = ""
        ' With nothing checked there is no update and no log entry.
        If ListView1.CheckedItems.Count = 0 Then Exit Sub
        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Checked = True Then
                ' The key comes from the last sub-item, which DataGrid_datafield and the select
                ' branch keep as nomor_sales_order; it is passed as @p1, with the new status as
                ' @p0, to execute_parameterized.
                execute_parameterized("update billing_pra set status_billing = @p0 where nomor_sales_order = @p1", status, ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text)
                ' The log lists the first-column order numbers of the checked rows, each preceded
                ' by a space.
                ket_log = ket_log & " " & ListView1.Items(i).Text
            End If
        Next
        logging(ket & " for data process billing posting [" & ket_log & "]")
        ' refreshall is called once, after every checked row has been updated.
        refreshall()
    End Sub

End Class
