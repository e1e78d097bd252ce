' Lists billing rows joined to their sales orders, 100 rows per page, filtered by billing status,
' by the user's branch code and optionally by a search box, and approves receipts for a due-date
' range. The branch code ADM removes the branch filter. Each listing action first stores a base
' select in commandsql_umum and a matching count in commandsql_umumqount, then calls
' execute_commandsql twice: "select" fills ListView1 for the current offset and "navigasi" runs
' the count, stores jumlah_record and sets the page label and paging buttons. The paging handlers
' only move limit_awal and limit_akhir and reuse the two stored queries, so they page through
' whatever the last load, refresh, search or print built. The approval handler asks for a branch
' and an interval, numbers the unnumbered billing_detail rows with a MySQL session counter,
' records the final counter on the branch row and can print the new receipts through form_cetak.
Imports MySql.Data.MySqlClient
Imports MySql.Data

Public Class process_approve_kwitansi

    ''' <summary>
    ''' Row most recently added by the "select" case of execute_commandsql; each loop pass replaces
    ''' it before filling its subitems.
    ''' </summary>
    Dim item As ListViewItem
    Dim button As Byte
    Dim button_foto As Byte
    Dim id As String
    Dim cek_valid As Boolean
    ''' <summary>
    ''' Zero-based offset of the first row on the current page; every page query passes it as the
    ''' first LIMIT argument, and the navigation label shows it plus one.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' Row position that ends the current page, as the navigation label shows it. The paging
    ''' handlers keep it at limit_awal plus interval except on the last page, where it becomes
    ''' jumlah_record; load, refresh and search reset it to interval.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total row count stored by the "count" and "navigasi" cases; next1_Click and last1_Click
    ''' compute their offsets from it, so it has to come from the count that matches the current
    ''' listing.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size: the LIMIT row count for most page queries and the step of the paging buttons.
    ''' With 250 rows it gives pages 1-100, 101-200 and 201-250.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Base select without a LIMIT clause, rebuilt by Load, refreshall, the search handlers and
    ''' cetak_Click; the paging handlers only append a LIMIT to it.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Count query paired with commandsql_umum; the paging handlers rerun it in "navigasi" mode
    ''' after each page load so jumlah_record and the buttons follow the same filter.
    ''' </summary>
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' Header that currently carries the "&gt; " or "&lt; " sort marker; Nothing until the first
    ''' column click.
    ''' </summary>
    Dim m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' Branch code read once when the form is created. The value ADM drops the branch condition
    ''' from every listing; any other code restricts rows to nomor_sales_order values that start
    ''' with the code and a hyphen.
    ''' </summary>
    Dim kode_branc As String = Menu_Utama.ToolStripStatusLabel5.Tag
    'Loggin : billing_detail'
    '1. cetak kwitansi'
    '2. invoice number'
    '3. kwitansi number'
    '4. tanggal_approve'

    Public Function konek_database() As Boolean
        ' Fields 1 to 4 of the connection file are server, user, password and port; field 0 is
        ' not read. A "rusak" result fails without trying to connect.
        If cek_file_koneksi("vndlnx.dll") = True Then
            Dim server As String, username As String, password As String, port As String
            ' The connection file is read again for each field below, and each Split takes one
            ' pipe-separated field, so a file with fewer than five fields makes the index throw.
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                ' True only when connect_database1 accepts the four values; execute_commandsql
                ' opens conn only after this returns True.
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
    ''' Reads the permission string in the main menu item's Tag: field 0 controls the approve button
    ''' yes1 and field 1 the print button cetak, where "0" disables and any other value enables.
    ''' Callers run it after their own button changes so these permissions win; it returns no
    ''' explicit value.
    ''' </summary>
    Public Function autorisasi_user() As Boolean

        If Split(Menu_Utama.ButtonItem57.Tag, "|")(0) = "0" Then
            yes1.Enabled = False
        Else
            yes1.Enabled = True
        End If

        If Split(Menu_Utama.ButtonItem57.Tag, "|")(1) = "0" Then
            cetak.Enabled = False
        Else
            cetak.Enabled = True
        End If

    End Function

    ''' <summary>
    ''' Enables search, print, refresh and the toolbar after a successful first load, and the detail
    ''' button only when the list has rows. The paging buttons are left to the "navigasi" case of
    ''' execute_commandsql.
    ''' </summary>
    Public Function inquiry_statement_of_account_Active_True() As Boolean
        
        If ListView1.Items.Count = 0 Then
            detail.Enabled = False
        Else
            detail.Enabled = True
        End If
        Cari.Enabled = True
        cetak.Enabled = True
        refresh1.Enabled = True
        ToolStrip3.Enabled = True
    End Function

    ''' <summary>
    ''' Disables every list action, including the four paging buttons, as the counterpart of
    ''' inquiry_statement_of_account_Active_True.
    ''' </summary>
    Public Function inquiry_statement_of_account_Active_False() As Boolean
        detail.Enabled = False
        Cari.Enabled = False
        cetak.Enabled = False
        refresh1.Enabled = False
        first1.Enabled = False
        previous1.Enabled = False
        next1.Enabled = False
        last1.Enabled = False
        ToolStrip3.Enabled = False
    End Function

    Public Function inquiry_statement_of_account_datafield() As Boolean
        Dim id, sql As String
        Dim cmd As MySqlCommand
        Dim DR As MySqlDataReader
        ' Needs at least one selected row, since SelectedItems(0) throws on an empty selection;
        ' the Tag holds that row's nomor_sales_order.
        id = ListView1.SelectedItems(0).Tag
        conn.Close()
        conn.Open()
        sql = "select *from billing a,entry_sales_order b where nomor = '" & id & "'"
        cmd = New MySqlCommand(sql, conn)
        DR = cmd.ExecuteReader
        Do While DR.Read
        Loop
        DR.Close()
        cmd.Dispose()
    End Function

    ''' <summary>
    ''' Returns "text|tag" of the selected row, where the text is the no_order column and the tag
    ''' the nomor_sales_order. With several rows selected the loop keeps only the last; with none it
    ''' selects and focuses the first row and returns that one; an empty list gives "|".
    ''' </summary>
    Public Function inquiry_statement_of_account_selectitem() As String
        Dim a As Integer
        Dim item As String = "|"
        If ListView1.Items.Count <> 0 Then
            For a = 0 To ListView1.SelectedItems.Count - 1 Step 1
                item = ListView1.SelectedItems(a).Text & "|" & ListView1.SelectedItems(a).Tag
            Next
            If ListView1.SelectedItems.Count = 0 Then
                ListView1.Items(0).Selected = True
                ListView1.Items(0).Focused = True
                ListView1.Select()
                item = ListView1.Items(0).Text & "|" & ListView1.Items(0).Tag
            End If
        Else
            item = "|"
        End If
        Return item
    End Function

    ''' <summary>
    ''' Rebuilds the eight list columns, each sized as a share of the current list width through
    ''' pengaturan; the shares add up to 100. Clearing the columns first keeps repeated calls from
    ''' stacking duplicate headers, which matters because SizeChanged calls this on every resize.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        Dim ColHead As ColumnHeader
        ColHead = New ColumnHeader()
        'clear'
        ListView1.Columns.Clear()
        '-------------'
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True

        ' Column order must match the order in which the "select" case of execute_commandsql adds
        ' subitems; the trailing numbers are those positions.
        ListView1.Columns.Add("No Order", pengaturan(10), HorizontalAlignment.Left) '0
        ListView1.Columns.Add("Customer Code", pengaturan(10), HorizontalAlignment.Left) '1
        ListView1.Columns.Add("Customer Name", pengaturan(15), HorizontalAlignment.Left) '2
        ListView1.Columns.Add("Address", pengaturan(15), HorizontalAlignment.Left) '3
        ListView1.Columns.Add("Deli Date", pengaturan(10), HorizontalAlignment.Left) '4
        ListView1.Columns.Add("Invoice Number", pengaturan(15), HorizontalAlignment.Left) '5
        ListView1.Columns.Add("DP Receipt", pengaturan(15), HorizontalAlignment.Left) '6
        ListView1.Columns.Add("Status Billing", pengaturan(10), HorizontalAlignment.Left) '7
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Converts a percentage into pixels of the list width, truncated by Int. Example: a width of
    ''' 800 and persen 15 give 120.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Runs one SQL statement in the mode named by jenis_query and returns "done", or "fail" when
    ''' konek_database cannot connect; the "count" mode returns the total instead. conn is closed
    ''' before and after each call, so callers do not manage it.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim cmd As MySqlCommand
        Dim DR As MySqlDataReader, a As Integer

        Dim hasil As String = ""

        ' Closing first lets the Open below start from a closed connection whatever an earlier
        ' call left behind.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            cmd = New MySqlCommand(commandsql, conn)
            'select (menampilkan data)'
            Select Case jenis_query
                Case "select"
                    ' Clearing the items keeps the counter a equal to each new row's index, which
                    ' the alternating colour below relies on.
                    ListView1.Items.Clear()
                    DR = cmd.ExecuteReader()
                    a = 0
                    ' Rows arrive in the order the query sorts them, no_order ascending.
                    Do While DR.Read()
                        'biodata'
                        item = ListView1.Items.Add(DR.GetString("no_order"))
                        item.SubItems.Add(DR.GetString("customer_code"))
                        ' customer_detail returns a pipe-separated string; fields 1 and 2 are
                        ' joined with " / " for the name column and field 3 fills the address
                        ' column.
                        hasil = customer_detail(DR.GetString("customer_code"))
                        item.SubItems.Add(Split(hasil, "|")(1) & " / " & Split(hasil, "|")(2)) '2'
                        item.SubItems.Add(Split(hasil, "|")(3)) '3'
                        'alamat'

                        Dim date_deli As Date = CDate(DR.GetString("deli_date"))
                        ' A delivery date in year 9998 is shown as 00/00/0000; any other date is
                        ' shown as day/month/year.
                        If date_deli.Year = 9998 Then
                            item.SubItems.Add("00/00/0000")
                        Else
                            item.SubItems.Add(Format(date_deli, "dd/MM/yyyy"))
                        End If
                        ' GetString throws on a NULL column, so each column read here must hold a
                        ' value.
                        item.SubItems.Add(DR.GetString("invoice_number"))
                        item.SubItems.Add(DR.GetString("dp_receipt"))
                        ' Status codes 0 to 4 map to labels; any other code adds no subitem,
                        ' leaving that row's status column blank. Code 4 is a row label here,
                        ' while the status combo uses Tag 4 to mean no status filter.
                        If DR.GetString("status_billing") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf DR.GetString("status_billing") = "1" Then
                            item.SubItems.Add("Done")
                        ElseIf DR.GetString("status_billing") = "2" Then
                            item.SubItems.Add("Pending")
                        ElseIf DR.GetString("status_billing") = "3" Then
                            item.SubItems.Add("Cancel")
                        ElseIf DR.GetString("status_billing") = "4" Then
                            item.SubItems.Add("Posting")
                        End If

                        ' The Tag carries nomor_sales_order, which the detail dialog and
                        ' inquiry_statement_of_account_selectitem read back.
                        item.Tag = DR.GetString("nomor_sales_order")
                        ' Even rows (0, 2, 4 and so on) get the tinted colour and odd rows white;
                        ' ListView1_ColumnClick repaints with the same two colours after sorting.
                        If a Mod 2 = 0 Then
                            ListView1.Items(a).BackColor = Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
                        Else
                            ListView1.Items(a).BackColor = Color.White
                        End If
                        a = a + 1
                    Loop
                    DR.Close()
                    cmd.Dispose()
                    execute_commandsql = "done"
                Case "count"
                    ' ExecuteScalar returns the count as an object that is converted to Integer on
                    ' assignment.
                    jumlah_record = cmd.ExecuteScalar
                    ' Str gives non-negative numbers a leading space, so 250 comes back as " 250".
                    execute_commandsql = Str(jumlah_record)
                    cmd.Dispose()
                Case "navigasi"
                    ' Stores the total, then picks the label "first - last dari total" and the
                    ' paging buttons from limit_awal, limit_akhir and the total. The first
                    ' matching branch wins, so the order of the tests matters.
                    jumlah_record = cmd.ExecuteScalar
                    ' Offset at or past the total, such as 0 rows at offset 0: the label reads "0
                    ' - 0 dari 0" and every paging button is off.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel4.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record <= interval Then
                        ToolStripLabel4.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
                        ToolStripLabel4.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
                        If limit_awal = 0 Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        Else
                            If jumlah_record = limit_akhir Then
                                first1.Enabled = True
                                previous1.Enabled = True
                                next1.Enabled = False
                                last1.Enabled = False
                            Else
                                first1.Enabled = True
                                previous1.Enabled = True
                                next1.Enabled = True
                                last1.Enabled = True
                            End If
                        End If
                    ElseIf jumlah_record > limit_akhir Then
                        ToolStripLabel4.Text = limit_awal + 1 & " - " & limit_akhir & " dari " & jumlah_record
                        '-Jika posisi awal'
                        If limit_awal = 0 Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        Else
                            If jumlah_record = limit_akhir Then
                                first1.Enabled = False
                                previous1.Enabled = False
                                next1.Enabled = True
                                last1.Enabled = True
                            Else
                                first1.Enabled = True
                                previous1.Enabled = True
                                next1.Enabled = True
                                last1.Enabled = True
                            End If
                        End If
                    End If
                    cmd.Dispose()
                    execute_commandsql = "done"
                Case Else
                    'insert,update,delete'
                    DR = cmd.ExecuteReader
                    DR.Close()
                    cmd.Dispose()
                    execute_commandsql = "done"
            End Select
            ' Both connections are closed after every mode, so the next caller reconnects through
            ' konek_database.
            conn.Close()
            conn2.Close()
        Else
            execute_commandsql = "fail"
        End If
    End Function

    ''' <summary>
    ''' Resets the same two properties that Load sets, so their values do not carry over between
    ''' openings of the form.
    ''' </summary>
    Private Sub transaksi_inquiry_statement_of_account_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Tag = ""
        Me.KeyPreview = False
    End Sub
    Private Sub inquiry_statement_of_account_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F4 runs the print handler and F5 the refresh handler, passing Nothing since neither
        ' handler reads its arguments.
        If e.KeyCode = Keys.F4 Then
            cetak_Click(Nothing, Nothing)
        ElseIf e.KeyCode = Keys.F5 Then
            refresh1_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub transaksi_inquiry_statement_of_account_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Character 27 is Escape, which closes the form.
        If e.KeyChar = Chr(27) Then
            Me.Close()
        End If
    End Sub

    Private Sub inquiry_statement_of_account_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With Me
            ' Setting the size raises SizeChanged, which rebuilds the columns through
            ' DataGrid_datafield.
            .Height = 660
            .Width = 962
        End With
        'set'
        ComboBox14.Text = "No Order"
        ' The Tag is set directly so the first query filters on status 0 (Process) without
        ' depending on the combo's change handler.
        ToolStripComboBox1.Text = "Process"
        ToolStripComboBox1.Tag = "0"

        button = 10
        'design###################################################################'
        Call DataGrid_datafield()
        ' Start on the first page: offset 0 and page end 100.
        limit_awal = 0
        limit_akhir = interval
        Dim pencarian1 As String

        ' ADM builds the list without a branch condition; other branches add the code-and-hyphen
        ' prefix match on nomor_sales_order.
        If kode_branc = "ADM" Then
            commandsql_umum = "select a.nomor_sales_order,a.no_order,a.deli_date,b.customer_code,a.status_billing,a.invoice_number,a.dp_receipt from billing a,entry_sales_order b where a.nomor_sales_order = b.nomor and  a.status_billing = '" & ToolStripComboBox1.Tag & "' " & "order by no_order asc"
        Else
            commandsql_umum = "select a.nomor_sales_order,a.no_order,a.deli_date,b.customer_code,a.status_billing,a.invoice_number,a.dp_receipt from billing a,entry_sales_order b where a.nomor_sales_order = b.nomor and a.nomor_sales_order like '" & kode_branc & "-%' and a.status_billing = '" & ToolStripComboBox1.Tag & "' " & "order by no_order asc"
        End If

        Me.Tag = ""
        KeyPreview = False

        pencarian1 = commandsql_umum & " limit " & limit_awal & "," & interval
        ' The count and the button setup run only after the first page loads; when the connection
        ' fails the list stays empty and the controls keep their designer state.
        If execute_commandsql(pencarian1, "select", "") = "done" Then
            inquiry_statement_of_account_Active_True()
            If kode_branc = "ADM" Then
                ' Count for the same status and branch filter, stored so the paging handlers can
                ' rerun it.
                commandsql_umumqount = "select count(*) from billing where status_billing = '" & ToolStripComboBox1.Tag & "' " & "order by no_order asc"
            Else
                commandsql_umumqount = "select count(*) from billing where nomor_sales_order like '" & kode_branc & "-%' and status_billing = '" & ToolStripComboBox1.Tag & "' " & "order by no_order asc"
            End If
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
        End If
        ' The search panel starts hidden; ButtonX1 shows it.
        Panel3.Visible = False
        ' Runs after inquiry_statement_of_account_Active_True, so a user without print permission
        ' has cetak disabled again.
        autorisasi_user()

        'Loggin'
        Call logging("Open form of process approve kwitansi")

    End Sub

    ''' <summary>
    ''' Returns to offset 0. The LIMIT count here is limit_akhir, which equals interval at this
    ''' point, so the page holds up to 100 rows.
    ''' </summary>
    Private Sub first1_Click(sender As Object, e As EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        Dim pencarian1 As String
        pencarian1 = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(pencarian1, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub ListView1_Click(sender As Object, e As EventArgs) Handles ListView1.Click

    End Sub

    ''' <summary>
    ''' Reloads the first page with the current status and branch filters, then reapplies the
    ''' permission checks.
    ''' </summary>
    Private Sub refresh1_Click(sender As Object, e As EventArgs) Handles refresh1.Click
        refreshall()
        autorisasi_user()
    End Sub

    ''' <summary>
    ''' Rebuilds commandsql_umum and commandsql_umumqount from the status combo and branch only,
    ''' dropping any search text, then loads the first page and its navigation. Returns False when
    ''' the select cannot connect, before the detail button or the count are touched, and True
    ''' otherwise.
    ''' </summary>
    Public Function refreshall()
        Dim pencarian1, cariname As String
        limit_awal = 0
        limit_akhir = interval
        ' Tag 4 is the All choice of the status combo and removes the status condition. The Tag
        ' holds a string, which this comparison converts to a number.
        If ToolStripComboBox1.Tag <> 4 Then
            If kode_branc = "ADM" Then
                cariname = " where a.nomor_sales_order = b.nomor and  a.status_billing = '" & ToolStripComboBox1.Tag & "' "
            Else
                cariname = " where a.nomor_sales_order = b.nomor and a.nomor_sales_order like '" & kode_branc & "-%'  and  a.status_billing = '" & ToolStripComboBox1.Tag & "' "
            End If
        Else
            If kode_branc = "ADM" Then
                cariname = " where a.nomor_sales_order = b.nomor "
            Else
                cariname = " where a.nomor_sales_order = b.nomor and a.nomor_sales_order like '" & kode_branc & "-%'"
            End If

        End If

        conn.Close()
        ' Clear removes the columns as well as the items, so DataGrid_datafield has to run before
        ' the select fills rows.
        ListView1.Clear()
        Call DataGrid_datafield()
        ' cariname begins with "where" here, unlike the search handlers, where it begins with
        ' "and" after the search condition.
        commandsql_umum = "select a.nomor_sales_order,a.no_order,a.deli_date,b.customer_code,a.status_billing,a.invoice_number,a.dp_receipt from billing a,entry_sales_order b " & cariname & "order by a.no_order asc"
        pencarian1 = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(pencarian1, "select", "") = "done" Then
        Else
            Return False
        End If

        If ListView1.Items.Count <> 0 Then
            detail.Enabled = True
        Else
            detail.Enabled = False
        End If
        ' Same join and filter as the select, so the total matches the listed rows.
        commandsql_umumqount = "select count(*)  from billing a,entry_sales_order b " & cariname & "order by a.no_order asc"
        execute_commandsql(commandsql_umumqount, "navigasi", "")

        Return True

    End Function
    Private Sub keluar_Click(sender As Object, e As EventArgs) Handles keluar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moves to the page holding the last row: offset (total - 1) minus (total - 1) mod 100. With
    ''' 250 rows this gives 200; with 200 rows, 100; with 100 rows or fewer, 0. The LIMIT count
    ''' passed below is limit_akhir, the total, and the result still ends at its last row.
    ''' </summary>
    Private Sub last1_Click(sender As Object, e As EventArgs) Handles last1.Click
        If jumlah_record - interval > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If

        limit_akhir = jumlah_record

        Dim pencarian1 As String

        pencarian1 = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(pencarian1, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps back one page but never below offset 0; from offset 200 it goes to 100 with page end
    ''' 200.
    ''' </summary>
    Private Sub previous1_Click(sender As Object, e As EventArgs) Handles previous1.Click
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        Dim pencarian1 As String
        ' The page query asks for interval rows from the new offset.
        pencarian1 = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(pencarian1, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps forward one page. From offset 0 with 250 rows, 100 + 100 &lt;= 250, so the page end
    ''' becomes 200 and the offset 100. From there 300 &gt; 250, so the end is clamped to 250 and
    ''' the offset advances to 200; the navigasi rerun then turns next and last off because the end
    ''' equals the total.
    ''' </summary>
    Private Sub next1_Click(sender As Object, e As EventArgs) Handles next1.Click
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval : limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        Dim pencarian1 As String
        pencarian1 = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(pencarian1, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub ListView1_KeyDown(sender As Object, e As KeyEventArgs) Handles ListView1.KeyDown

    End Sub

    Private Sub ListView1_KeyUp(sender As Object, e As KeyEventArgs) Handles ListView1.KeyUp

    End Sub

    ''' <summary>
    ''' Searches the text of TextBox33 in the column chosen in ComboBox14 and shows the first page
    ''' of matches. cariname carries the join, status and branch conditions and is appended after
    ''' the search condition, so it must start with "and". TextBox33_KeyPress repeats this logic for
    ''' the Enter key and cetak_Click repeats it before printing, so a change here needs mirroring
    ''' in both.
    ''' </summary>
    Private Sub cari_Click(sender As Object, e As EventArgs) Handles Cari.Click
        Dim pencarian1 As String
        Dim cariname As String = ""
        limit_awal = 0
        limit_akhir = interval

        conn.Close()
        ListView1.Clear()
        Call DataGrid_datafield()
        ' Tag 4 (All) drops the status condition.
        If ToolStripComboBox1.Tag <> 4 Then
            If ComboBox14.Text = "Customer Name" Then
                If kode_branc = "ADM" Then
                    cariname = "and a.nomor_sales_order = b.nomor and a.status_billing = '" & ToolStripComboBox1.Tag & "'"
                Else
                    cariname = "and a.nomor_sales_order = b.nomor and a.nomor_sales_order like '" & kode_branc & "-%' and a.status_billing = '" & ToolStripComboBox1.Tag & "'"
                End If
            Else
                If kode_branc = "ADM" Then
                    cariname = "and a.nomor_sales_order = b.nomor and a.status_billing = '" & ToolStripComboBox1.Tag & "'"
                Else
                    cariname = "and a.nomor_sales_order = b.nomor and a.nomor_sales_order like '" & kode_branc & "-%' and a.status_billing = '" & ToolStripComboBox1.Tag & "'"
                End If
            End If
        Else
            If kode_branc = "ADM" Then
                cariname = "and a.nomor_sales_order = b.nomor "
            Else
                cariname = "and a.nomor_sales_order like '" & kode_branc & "-%' and a.nomor_sales_order = b.nomor "
            End If

        End If

        Select Case ComboBox14.Text
            ' The search text is escaped with MySqlHelper.EscapeString and matched anywhere inside
            ' no_order through % on both sides; an empty box matches every row.
            Case "No Order"
                'ATAS'
                commandsql_umum = "select a.nomor_sales_order,a.no_order,a.deli_date,b.customer_code,a.status_billing,a.invoice_number,a.dp_receipt from billing a,entry_sales_order b where a.no_order like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & cariname & " order by no_order asc "
                'BAWAH'
                pencarian1 = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(pencarian1, "select", "") = "done" Then

                End If

                commandsql_umumqount = "select count(*) from billing a,entry_sales_order b where a.no_order like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & cariname & " order by a.no_order asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case "Invoice Number"
                ' Invoice search matches invoice_number anywhere in the value, with the same
                ' escaping.
                commandsql_umum = "select a.nomor_sales_order,a.no_order,a.deli_date,b.customer_code,a.status_billing,a.invoice_number,a.dp_receipt from billing a,entry_sales_order b where invoice_number like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & cariname & " order by no_order asc "
                pencarian1 = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(pencarian1, "select", "") = "done" Then

                End If
                commandsql_umumqount = "select count(*) from billing a,entry_sales_order b where invoice_number like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & cariname & " order by a.no_order asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case "Customer Code"
                ' Customer Code search matches a.customer_code with the same wildcard and
                ' escaping.
                commandsql_umum = "select a.nomor_sales_order,a.no_order,a.deli_date,b.customer_code,a.status_billing,a.invoice_number,a.dp_receipt from billing a,entry_sales_order b where a.customer_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & cariname & " order by no_order asc "
                pencarian1 = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(pencarian1, "select", "") = "done" Then

                End If
                commandsql_umumqount = "select count(*) from billing a,entry_sales_order b where a.customer_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & cariname & " order by a.no_order asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            ' Customer Name also joins customer and matches either customer_name_mr or
            ' customer_name_mrs.
            Case "Customer Name"
                commandsql_umum = "select a.nomor_sales_order,a.no_order,a.deli_date,b.customer_code,a.status_billing,a.invoice_number,a.dp_receipt from billing a,entry_sales_order b , customer c where b.customer_code = c.customer_code and (c.customer_name_mr like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or c.customer_name_mrs like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%') " & cariname & " order by no_order asc "
                pencarian1 = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(pencarian1, "select", "") = "done" Then

                End If
                commandsql_umumqount = "select count(*) from billing a,entry_sales_order b, customer c where b.customer_code = c.customer_code and (c.customer_name_mr like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or c.customer_name_mrs like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%') " & cariname & " order by a.no_order asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            ' Any other ComboBox14 text leaves the list empty with only the rebuilt columns, and
            ' the navigation label keeps its previous values.
            Case Else
        End Select
        ' The detail button follows whether the search found rows, and permissions are reapplied
        ' last.
        If ListView1.Items.Count <> 0 Then
            detail.Enabled = True
        Else
            detail.Enabled = False
        End If
        autorisasi_user()
    End Sub

    ''' <summary>
    ''' Reruns the current search as cari_Click does and, alongside, builds a report selection
    ''' formula with the same filters: fields are written as {table.field}, the like wildcard is *
    ''' instead of %, and single quotes in the search text are doubled. The formula goes to
    ''' form_cetak with the report file kwitansi_cetak1.rpt.
    ''' </summary>
    Private Sub cetak_Click(sender As Object, e As EventArgs) Handles cetak.Click
        Dim pencarian1 As String
        Dim cariname As String = ""
        Dim criteria As String = ""
        Dim criteria_report As String = ""
        limit_awal = 0
        limit_akhir = interval

        conn.Close()
        ListView1.Clear()
        Call DataGrid_datafield()
        If ToolStripComboBox1.Tag <> 4 Then
            If ComboBox14.Text = "Customer Name" Then
                If kode_branc = "ADM" Then
                    cariname = "and a.nomor_sales_order = b.nomor and a.status_billing = '" & ToolStripComboBox1.Tag & "'"
                    ' The report formula links billing to billing_detail on nomor_sales_order,
                    ' where the SQL filter links billing to entry_sales_order.
                    criteria_report = "and {billing.nomor_sales_order} = {billing_detail.nomor_sales_order} and {billing.status_billing} = '" & ToolStripComboBox1.Tag & "'"
                Else
                    cariname = "and a.nomor_sales_order = b.nomor and a.nomor_sales_order like '" & kode_branc & "-%' and a.status_billing = '" & ToolStripComboBox1.Tag & "'"
                    criteria_report = "and {billing.nomor_sales_order} = {billing_detail.nomor_sales_order} and {billing.nomor_sales_order} like '" & kode_branc & "-*' and {billing.status_billing} = '" & ToolStripComboBox1.Tag & "'"
                End If
                
            Else
                If kode_branc = "ADM" Then
                    cariname = "and a.nomor_sales_order = b.nomor and status_billing = '" & ToolStripComboBox1.Tag & "'"
                    criteria_report = "and {billing.nomor_sales_order} = {billing_detail.nomor_sales_order} and {billing.status_billing} = '" & ToolStripComboBox1.Tag & "'"
                Else
                    cariname = "and a.nomor_sales_order = b.nomor and a.nomor_sales_order like '" & kode_branc & "-%' and status_billing = '" & ToolStripComboBox1.Tag & "'"
                    criteria_report = "and {billing.nomor_sales_order} = {billing_detail.nomor_sales_order} and {billing.nomor_sales_order} like '" & kode_branc & "-*' and {billing.status_billing} = '" & ToolStripComboBox1.Tag & "'"
                End If
            End If
        Else
            If kode_branc = "ADM" Then
                cariname = "and a.nomor_sales_order = b.nomor "
                criteria_report = "and {billing.nomor_sales_order} = {billing_detail.nomor_sales_order} "
            Else
                cariname = "and a.nomor_sales_order = b.nomor and a.nomor_sales_order like '" & kode_branc & "-%' "
                criteria_report = "and {billing.nomor_sales_order} = {billing_detail.nomor_sales_order} and {billing.nomor_sales_order} like '" & kode_branc & "-*' "
            End If
        End If
        Select Case ComboBox14.Text
            Case "No Order"
                'ATAS'
                commandsql_umum = "select a.nomor_sales_order,a.no_order,a.deli_date,b.customer_code,a.status_billing,a.invoice_number,a.dp_receipt from billing a,entry_sales_order b where a.no_order like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & cariname & " order by no_order asc "
                'BAWAH'
                pencarian1 = commandsql_umum & " limit " & limit_awal & "," & interval
                ' The search part of the formula is set only when the select succeeded; otherwise
                ' criteria stays empty when handed to form_cetak.
                If execute_commandsql(pencarian1, "select", "") = "done" Then
                    ' The formula text doubles single quotes instead of using MySqlHelper
                    ' escaping, since it goes into the report formula rather than into SQL.
                    criteria = "{billing.no_order} like '*" & Replace(TextBox33.Text, "'", "''") & "*' " & criteria_report
                End If

                commandsql_umumqount = "select count(*) from billing a,entry_sales_order b where a.no_order like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & cariname & " order by a.no_order asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case "Invoice Number"
                'ATAS'
                commandsql_umum = "select a.nomor_sales_order,a.no_order,a.deli_date,b.customer_code,a.status_billing,a.invoice_number,a.dp_receipt from billing a,entry_sales_order b where invoice_number like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & cariname & " order by no_order asc "
                'BAWAH'
                pencarian1 = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(pencarian1, "select", "") = "done" Then
                    criteria = "{billing.invoice_number} like '*" & Replace(TextBox33.Text, "'", "''") & "*' " & criteria_report
                End If

                commandsql_umumqount = "select count(*) from billing a,entry_sales_order b where invoice_number like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & cariname & " order by a.no_order asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case "Customer Code"
                'ATAS'
                commandsql_umum = "select a.nomor_sales_order,a.no_order,a.deli_date,b.customer_code,a.status_billing,a.invoice_number,a.dp_receipt from billing a,entry_sales_order b where a.customer_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & cariname & " order by no_order asc "
                'BAWAH'
                pencarian1 = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(pencarian1, "select", "") = "done" Then
                    criteria = "{billing.customer_code} like '*" & Replace(TextBox33.Text, "'", "''") & "*' " & criteria_report
                End If

                commandsql_umumqount = "select count(*) from billing a,entry_sales_order b where a.customer_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & cariname & " order by a.no_order asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case "Customer Name"
                'ATAS'
                commandsql_umum = "select a.nomor_sales_order,a.no_order,a.deli_date,b.customer_code,a.status_billing,a.invoice_number,a.dp_receipt from billing a,entry_sales_order b, customer c where b.customer_code = c.customer_code and (c.customer_name_mr like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or c.customer_name_mrs like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%') " & cariname & " order by no_order asc "
                'BAWAH'
                pencarian1 = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(pencarian1, "select", "") = "done" Then
                    ' The formula links billing to customer directly on customer_code, while the
                    ' SQL goes through entry_sales_order.
                    criteria = "{billing.customer_code} = {customer.customer_code} and ({customer.customer_name_mr} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {customer.customer_name_mrs} like '*" & Replace(TextBox33.Text, "'", "''") & "*' ) " & criteria_report
                End If

                commandsql_umumqount = "select count(*) from billing a, entry_sales_order b, customer c where b.customer_code = c.customer_code and (c.customer_name_mr like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or c.customer_name_mrs like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%') " & cariname & " order by a.no_order asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            ' Any other search column leaves criteria empty.
            Case Else
                'nothing'
        End Select
        If ListView1.Items.Count <> 0 Then
            detail.Enabled = True
        Else
            detail.Enabled = False
        End If
        autorisasi_user()
        ' form_cetak reads its settings from Tag as title|report path|selection formula|1, and
        ' ShowDialog blocks until that form closes.
        form_cetak.Tag = "Print Of Kwitansi|" & App_Path() & "kwitansi_cetak1.rpt|" & criteria & "|1"
        form_cetak.ShowDialog()

    End Sub

    ''' <summary>
    ''' Shows the search panel and hides the button that opened it; Button1 reverses both.
    ''' </summary>
    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click
        Panel3.Visible = True
        ButtonX1.Visible = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Panel3.Visible = False
        ButtonX1.Visible = True
        ' Clearing the text means the next search or print matches every row.
        TextBox33.Text = ""
    End Sub

    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick

        Dim clickedCol As ColumnHeader = Me.ListView1.Columns(e.Column)
        Dim newSortingOrder As SortOrder

        If m_SortingColumn Is Nothing Then
            ' New column selected. Sort in ascending order.
            newSortingOrder = SortOrder.Ascending
        Else
            ' See whether we're re-sorting on the same column.
            If clickedCol.Equals(m_SortingColumn) Then
                ' Same column. Reverse current sort order.
                If m_SortingColumn.Text.StartsWith("> ") Then
                    ' The marker "> " means ascending, so a second click on an ascending column
                    ' switches to descending and any other state returns to ascending.
                    newSortingOrder = SortOrder.Descending
                Else
                    newSortingOrder = SortOrder.Ascending
                End If
            Else
                ' New column selected. Sort in ascending order.
                newSortingOrder = SortOrder.Ascending
            End If
            ' Remove the old sort indicator.
            m_SortingColumn.Text = _
                m_SortingColumn.Text.Substring(2)
        End If

        ' Display the new sort order.
        m_SortingColumn = clickedCol
        ' The Substring(2) above strips the old two-character marker, so adding one here keeps
        ' exactly one marker on one header.
        If newSortingOrder = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        ' Create a comparer.
        Me.ListView1.ListViewItemSorter = New ListViewComparer(e.Column, newSortingOrder)

        ' Sort.
        Me.ListView1.Sort()

        ' Sorting moves rows together with their old colours, so the alternating tint is reapplied
        ' by new position, using the colours of the load loop.
        ListView1.BackColor = Color.White
        For i = 0 To ListView1.Items.Count - 1 Step 1
            If i Mod 2 = 0 Then
                ListView1.Items(i).BackColor = Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
            Else
                ListView1.Items(i).BackColor = Color.White
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rebuilding on each size change keeps the column widths proportional; the rows stay, since
    ''' only the columns are cleared.
    ''' </summary>
    Private Sub transaksi_inquiry_statement_of_account_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Only sets the detail form's Tag to "nomor_sales_order|Existing"; ListView1_MouseDoubleClick
    ''' sets the same Tag and opens the dialog.
    ''' </summary>
    Private Sub ListView1_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        inquiry_statement_of_account_detail.Tag = ListView1.SelectedItems(0).Tag & "|Existing"
    End Sub

    ''' <summary>
    ''' Enter (character 13) opens the detail dialog for the first selected row, as detail_Click
    ''' does.
    ''' </summary>
    Private Sub ListView1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ListView1.KeyPress
        If e.KeyChar = Chr(13) Then
            If ListView1.Items.Count = 0 Then
                Exit Sub
            End If
            If ListView1.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            inquiry_statement_of_account_detail.Tag = ListView1.SelectedItems(0).Tag & "|Existing"
            inquiry_statement_of_account_detail.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Maps the visible status choice to the Tag the queries read: Process "0", Done "1", All "4",
    ''' anything else "0". The list is not reloaded here; the new filter takes effect at the next
    ''' refresh, search or print.
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        Select Case ToolStripComboBox1.Text
            Case "Process"
                ToolStripComboBox1.Tag = "0"
            Case "Done"
                ToolStripComboBox1.Tag = "1"
            Case "All"
                ToolStripComboBox1.Tag = "4"
            Case Else
                ToolStripComboBox1.Tag = "0"
        End Select
    End Sub

    ''' <summary>
    ''' Opens the detail dialog for the first selected row; an empty list or empty selection does
    ''' nothing.
    ''' </summary>
    Private Sub detail_Click(sender As Object, e As EventArgs) Handles detail.Click
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        inquiry_statement_of_account_detail.Tag = ListView1.SelectedItems(0).Tag & "|Existing"
        inquiry_statement_of_account_detail.ShowDialog()
    End Sub

    ''' <summary>
    ''' Approves receipts for one branch and a due-date range: it numbers every matching
    ''' billing_detail row that has no receipt number, a non-zero balance and a non-zero debet,
    ''' stores the last number on the branch and can print the new receipts. The steps run in a
    ''' fixed order: branch, interval dialog, counter, count check, numbering update, branch update,
    ''' optional print.
    ''' </summary>
    Private Sub yes1_Click(sender As Object, e As EventArgs) Handles yes1.Click
        Dim report_billing, pencarian, commandsql_cari, couter As String
        Dim couter_inv, global_auto_number_couter As Integer
        Dim form_interval As New interval_kwitansi
        Dim cmd, cmd_update As MySqlCommand
        Dim DR, DR_update As MySqlDataReader
        Dim dt, dt2 As DateTime
        Dim jam1, jam2 As DateTime
        Dim splash As Class_splash
        Dim print_status As Boolean

        Dim terbilang_huruf As New Terbilang1
        Dim request_admin As String = ""
        Dim aa As Integer = 0
        '##################################################################################################################'
        Dim d1 As String '2014-02-01'
        Dim d2 As String '2015-03-31'
        ' Report choice and file; the file stays kwitansi_cetak1.rpt unless the interval dialog
        ' returns choice 1, 2 or 3.
        Dim pilihan_cetak As String = "3"

        Dim jenis_cetak As String = "kwitansi_cetak1.rpt"
        ' The branch this approval is for. Local, so the form-level kode_branc of an ADM user
        ' keeps its all-branch list for refresh, paging, search and print.
        Dim kode_branc As String
        '############################ Jika Kabag#######################################'
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            ' ADM users pick the branch in a dialog; leaving value_branc empty cancels the
            ' approval before anything changes.
            Dim pilihan As New pilihan_cabang
            pilihan.value_branc = ""
            pilihan.ShowDialog()
            If pilihan.value_branc <> "" Then
                kode_branc = pilihan.value_branc
                pilihan.value_branc = ""
            Else
                Exit Sub
            End If
        Else
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If

        '############################ PROCESS BILLING #######################'
        form_interval.ShowDialog()
        ' The wait screen opens before the interval result is checked, so every branch below
        ' closes it before showing a message.
        splash = New Class_splash
        splash.ShowWaitScreen("Please Wait ")

        ' An empty hasil_interval means the dialog gave no range; nothing is changed and only
        ' "Done !" is shown.
        If form_interval.hasil_interval <> "" Then
            'member'
            dt = DateTime.Parse(Split(form_interval.hasil_interval, "|")(0))
            ' hasil_interval fields read here: 0 start date, 1 end date, 2 print flag, 4 report
            ' choice; field 3 is not read.
            dt2 = DateTime.Parse(Split(form_interval.hasil_interval, "|")(1))
            ' Field 2 must be text that VB converts to Boolean, such as True or False, or the
            ' conversion throws.
            print_status = Split(form_interval.hasil_interval, "|")(2)
            pilihan_cetak = Split(form_interval.hasil_interval, "|")(4)
            ' Choices 1, 2 and 3 select kwitansi_cetak1.rpt, kwitansi_cetak2.rpt or
            ' kwitansi_cetak3.rpt; other values keep the first.
            If pilihan_cetak = "1" Then
                jenis_cetak = "kwitansi_cetak1.rpt"
            ElseIf pilihan_cetak = "2" Then
                jenis_cetak = "kwitansi_cetak2.rpt"
            ElseIf pilihan_cetak = "3" Then
                jenis_cetak = "kwitansi_cetak3.rpt"
            End If
            ' couter_inv_kui2 returns a pipe pair for the branch: field 0 becomes the receipt
            ' counter and field 1 couter_inv, and each is advanced by one.
            couter = global1.couter_inv_kui2(kode_branc)
            couter_inv = Int(Split(couter, "|")(1))
            global_auto_number_couter = Int(Split(couter, "|")(0))
            couter_inv = couter_inv + 1
            global_auto_number_couter = global_auto_number_couter + 1
            'Jika nommor kuitansi ada yand sama ketika query otomatis di tambhkan'
            global_auto_number_couter = cek_kwitansi(format_nomor_urut(global_auto_number_couter), kode_branc)
            ''= hitung billing_detail where due_date dan nomor kuitansi kosong dan balance tidak ada'
            commandsql_cari = "select count(*) from billing_detail where (due_date >= '" & toSQLDate(dt) & "' and due_date <= '" & toSQLDate(dt2) & "') and kuitansi_number = '' and balance <> 0 and  debet <> 0 and nomor_sales_order like '" & kode_branc & "-%' order by due_date, no_order asc limit 1"

            ''IF count > 0 THEN'
            If conn.State <> ConnectionState.Open Then
                ' execute_commandsql closes conn after each call, so it may be closed when this
                ' handler starts.
                conn.Open()
            End If
            cmd = New MySqlCommand(commandsql_cari, conn)
            ' A count of zero means no row in the range still qualifies, so no update runs and
            ' only "Done !" is shown.
            If cmd.ExecuteScalar() <> 0 Then

                If conn2.State <> ConnectionState.Open Then
                    conn2.Open()
                End If
                cmd.Dispose()

                ' @N is a MySQL session variable, so the SET, the numbering update and the branch
                ' update must all run on conn in this order; another connection would not see it.
                ' Example: a counter of 40 gives the first numbered row counter 41.
                pencarian = " SET @N := " & global_auto_number_couter
                cmd = New MySqlCommand(pencarian, conn)
                DR = cmd.ExecuteReader()
                DR.Close()

                ' Derived table t2 lists the branch's qualifying rows in due_date, no_order order
                ' and gives each the next @N. The receipt number is the invoice number minus 12
                ' characters (starting at character 1 when the invoice is all digits, at character
                ' 3 otherwise), then the current month and two-digit year, a slash, the
                ' installment padded to two digits (3 becomes 03), a slash and the counter padded
                ' to six digits (41 becomes 000041).
                pencarian = " update billing_detail as t1, " & _
            " (select nomor_sales_order, balance, @N := @N + 1 as counter, installment , if(LENGTH(installment)= 1,concat('0',installment),installment) as install_cek , invoice_number, if (invoice_number REGEXP '^[0-9]+$' = true,concat(MID(invoice_number,1,LENGTH(invoice_number)-12 ),DATE_FORMAT(CURDATE(),'%m'),DATE_FORMAT(CURDATE(),'%y'),'/',if(LENGTH(installment)= 1,concat('0',installment),installment),'/',LPAD((@N := @N + 1),6,0)),concat(MID(invoice_number,3,LENGTH(invoice_number)-12 ),DATE_FORMAT(CURDATE(),'%m'),DATE_FORMAT(CURDATE(),'%y'),'/',if(LENGTH(installment)= 1,concat('0',installment),installment),'/',LPAD(@N,6,0))) as kwitnumber_cek from billing_detail where (due_date >= '" & toSQLDate(dt) & "' and due_date <= '" & toSQLDate(dt2) & "') " & _
                                   "and kuitansi_number = '' and balance <> 0 and  debet <> 0 and nomor_sales_order like '" & kode_branc & "-%' order by due_date, no_order asc ) as t2 "
                ' The outer update touches only rows still unnumbered in the range that match a t2
                ' row on nomor_sales_order, installment and invoice_number, so the branch
                ' condition comes in through t2. It stores the receipt number, the counter, the
                ' amount in words from the database function f_terbilang plus " Rupiah", the
                ' approval time, and cetak_kwitansi 'false' so the print step can find the new
                ' receipts.
                pencarian = pencarian & " set t1.kuitansi_number = t2.kwitnumber_cek, no_urut_kwitansi = t2.counter,terbilang = concat(f_terbilang(t2.balance),' Rupiah'),tanggal_approve = now(),cetak_kwitansi = 'false' where (t1.due_date >= '" & toSQLDate(dt) & "' and t1.due_date <= '" & toSQLDate(dt2) & "') and t1.kuitansi_number = '' and t1.balance <> 0 and  t1.debet <> 0 and t1.nomor_sales_order  = t2.nomor_sales_order and t1.installment = t2.installment and t1.invoice_number = t2.invoice_number "
                cmd = New MySqlCommand(pencarian, conn)
                DR = cmd.ExecuteReader()
                DR.Close()

                ' The branch row keeps the final @N, the last counter handed out in this run.
                pencarian = "update master_cabang set kuitansi = @N where kode_cabang = '" & kode_branc & "'"
                cmd = New MySqlCommand(pencarian, conn)
                DR = cmd.ExecuteReader()
                DR.Close()
                cmd.Dispose()
                conn2.Close()

                'jika print langsung'
                If print_status = True Then
                    'report'
                    splash.CloseWaitScreen()
                    splash = Nothing
                    ' The report formula picks the branch's receipts in the range that have a
                    ' number, are not yet printed and whose installment is not 1, using * as the
                    ' wildcard.
                    report_billing = "({billing_detail.due_date} >= CDate('" & toSQLDate(dt) & "') and {billing_detail.due_date} <= CDate('" & toSQLDate(dt2) & "')) and {billing_detail.cetak_kwitansi} = 'false' and {billing_detail.kuitansi_number} <> '' and {billing_detail.nomor_sales_order} like '" & kode_branc & "-*' and {billing_detail.installment} <> 1"
                    form_cetak.Tag = "Print Of Kwitansi|" & App_Path() & jenis_cetak & "|" & report_billing & "|1"
                    ' form_cetak's Tag uses the same title|path|formula|1 layout as cetak_Click,
                    ' with the chosen report file.
                    form_cetak.ShowDialog()
                    MsgBox("Done !", MsgBoxStyle.Information, "Information")
                    'update fiels cetak_billing'
                    pencarian = "update billing_detail set cetak_kwitansi = 'true' where ((due_date >= '" & toSQLDate(dt) & "' and due_date <= '" & toSQLDate(dt2) & "') or ( due_date = '" & toSQLDate(dt) & "' or due_date = '" & toSQLDate(dt2) & "' )) and kuitansi_number <> '' and nomor_sales_order like '" & kode_branc & "-%' and installment <> 1"
                    ' After the print dialog closes, the receipts of the range are marked printed
                    ' through execute_commandsql, which reconnects and then closes conn.
                    execute_commandsql(pencarian, "update", "")
                Else
                    splash.CloseWaitScreen()
                    splash = Nothing
                End If

                ' Reached whether or not printing was requested, after the wait screen has been
                ' closed on both paths.
                MsgBox("Done !", MsgBoxStyle.Information, "Information")
            Else
                'jika sudah terapprove'
                splash.CloseWaitScreen()
                splash = Nothing
                MsgBox("Done !", MsgBoxStyle.Information, "Information")
            End If
            conn2.Close()
        Else
            splash.CloseWaitScreen()
            splash = Nothing
            MsgBox("Done !", MsgBoxStyle.Information, "Information")
        End If

        ' Logs the branch and range; when the interval dialog returned nothing, dt and dt2 still
        ' hold the default DateTime value. request_admin is not assigned in this method, so the
        ' brackets are empty.
        global1.logging("process approve kwitansi ( " & kode_branc & ")" & dt & " - " & dt2 & " [" & request_admin & "]")

    End Sub

    ''' <summary>
    ''' Left-pads with zeros to six digits by adding one zero for each length from the current
    ''' length up to 5. Example: 42 has length 2, so four zeros give 000042; a number with six or
    ''' more digits is returned unchanged.
    ''' </summary>
    Public Function format_nomor_urut(ByVal nomor_urt As Integer)
        Dim nomor_urut As String = ""
        Dim jumlah As Integer = Len(Convert.ToString(nomor_urt))
        For i = jumlah To 5 Step 1
            nomor_urut = nomor_urut & "0"
        Next
        Return nomor_urut & Convert.ToString(nomor_urt)
    End Function

    ''' <summary>
    ''' Same padding to two digits: 7 has length 1, so one zero gives 07, while 12 and longer
    ''' numbers are returned unchanged.
    ''' </summary>
    Public Function format_nomor_urut_installment(ByVal nomor_urt As Integer)
        Dim nomor_urut As String = ""
        Dim jumlah As Integer = Len(Convert.ToString(nomor_urt))
        For i = jumlah To 1 Step 1
            nomor_urut = nomor_urut & "0"
        Next
        Return nomor_urut & Convert.ToString(nomor_urt)
    End Function

    ''' <summary>
    ''' Formats a date as year-month-day hour:minute:second, padding month, day and each time part
    ''' to two digits; the year is used as Year returns it. Example: month 3, day 7 and 9:05:04 give
    ''' -03-07 09:05:04 after the year. The result is placed both in SQL text and inside CDate calls
    ''' of the report formulas.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput) As Object

        Dim tahun As String = Year(dateInput)
        Dim bulan As String = Month(dateInput)
        Dim hari As String = Microsoft.VisualBasic.Day(dateInput)
        Dim jam As String = Hour(dateInput)
        Dim menit As String = Minute(dateInput)
        Dim detik As String = Second(dateInput)

        Dim result

        If (Len(jam) = 1) Then
            jam = "0" + jam
        ElseIf (Len(jam) = 0) Then
            jam = "00"
        End If

        If (Len(menit) = 1) Then
            menit = "0" + menit
        ElseIf (Len(menit) = 0) Then
            menit = "00"
        End If

        If (Len(detik) = 1) Then
            detik = "0" + detik
        ElseIf (Len(detik) = 0) Then
            detik = "00"
        End If

        If (Len(hari) = 1) Then
            hari = "0" + hari
        ElseIf (Len(hari) = 0) Then
            hari = "00"
        End If

        If (Len(bulan) = 1) Then
            bulan = "0" + bulan
        ElseIf (Len(bulan) = 0) Then
            bulan = "00"
        End If


        ' Hyphens, a space and colons give the layout MySQL accepts for datetime literals.
        result = tahun & "-" & bulan & "-" & hari & " " & jam & ":" & menit & ":" & detik

        toSQLDate = result
    End Function

    ''' <summary>
    ''' Enter in the search box runs the same search as cari_Click, with the same filters and query
    ''' texts; keep the two in step.
    ''' </summary>
    Private Sub TextBox33_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox33.KeyPress

        If e.KeyChar = Chr(13) Then
            Dim pencarian1 As String
            Dim cariname As String = ""
            limit_awal = 0
            limit_akhir = interval

            conn.Close()
            ListView1.Clear()
            Call DataGrid_datafield()
            ' Tag 4 (All) drops the status condition, as in cari_Click.
            If ToolStripComboBox1.Tag <> 4 Then
                If ComboBox14.Text = "Customer Name" Then
                    If kode_branc = "ADM" Then
                        cariname = "and a.nomor_sales_order = b.nomor and a.status_billing = '" & ToolStripComboBox1.Tag & "'"
                    Else
                        cariname = "and a.nomor_sales_order = b.nomor and a.nomor_sales_order like '" & kode_branc & "-%' and a.status_billing = '" & ToolStripComboBox1.Tag & "'"
                    End If

                Else
                    If kode_branc = "ADM" Then
                        cariname = "and a.nomor_sales_order = b.nomor and a.status_billing = '" & ToolStripComboBox1.Tag & "'"
                    Else
                        cariname = "and a.nomor_sales_order = b.nomor and a.nomor_sales_order like '" & kode_branc & "-%' and a.status_billing = '" & ToolStripComboBox1.Tag & "'"
                    End If
                End If
            Else
                If kode_branc = "ADM" Then
                    cariname = "and a.nomor_sales_order = b.nomor "
                Else
                    cariname = "and a.nomor_sales_order like '" & kode_branc & "-%' and a.nomor_sales_order = b.nomor "
                End If

            End If

            Select Case ComboBox14.Text
                Case "No Order"
                    'ATAS'
                    commandsql_umum = "select a.nomor_sales_order,a.no_order,a.deli_date,b.customer_code,a.status_billing,a.invoice_number,a.dp_receipt from billing a,entry_sales_order b where a.no_order like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & cariname & " order by no_order asc "
                    'BAWAH'
                    pencarian1 = commandsql_umum & " limit " & limit_awal & "," & interval
                    If execute_commandsql(pencarian1, "select", "") = "done" Then

                    End If

                    commandsql_umumqount = "select count(*) from billing a,entry_sales_order b where a.no_order like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & cariname & " order by a.no_order asc "
                    execute_commandsql(commandsql_umumqount, "navigasi", "")
                Case "Invoice Number"
                    commandsql_umum = "select a.nomor_sales_order,a.no_order,a.deli_date,b.customer_code,a.status_billing,a.invoice_number,a.dp_receipt from billing a,entry_sales_order b where invoice_number like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & cariname & " order by no_order asc "
                    pencarian1 = commandsql_umum & " limit " & limit_awal & "," & interval
                    If execute_commandsql(pencarian1, "select", "") = "done" Then

                    End If
                    commandsql_umumqount = "select count(*) from billing a,entry_sales_order b where invoice_number like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & cariname & " order by a.no_order asc "
                    execute_commandsql(commandsql_umumqount, "navigasi", "")
                Case "Customer Code"
                    commandsql_umum = "select a.nomor_sales_order,a.no_order,a.deli_date,b.customer_code,a.status_billing,a.invoice_number,a.dp_receipt from billing a,entry_sales_order b where a.customer_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & cariname & " order by no_order asc "
                    pencarian1 = commandsql_umum & " limit " & limit_awal & "," & interval
                    If execute_commandsql(pencarian1, "select", "") = "done" Then

                    End If
                    commandsql_umumqount = "select count(*) from billing a,entry_sales_order b where a.customer_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & cariname & " order by a.no_order asc "
                    execute_commandsql(commandsql_umumqount, "navigasi", "")
                Case "Customer Name"
                    commandsql_umum = "select a.nomor_sales_order,a.no_order,a.deli_date,b.customer_code,a.status_billing,a.invoice_number,a.dp_receipt from billing a,entry_sales_order b , customer c where b.customer_code = c.customer_code and (c.customer_name_mr like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or c.customer_name_mrs like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%') " & cariname & " order by no_order asc "
                    pencarian1 = commandsql_umum & " limit " & limit_awal & "," & interval
                    If execute_commandsql(pencarian1, "select", "") = "done" Then

                    End If
                    commandsql_umumqount = "select count(*) from billing a,entry_sales_order b, customer c where b.customer_code = c.customer_code and (c.customer_name_mr like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or c.customer_name_mrs like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%') " & cariname & " order by a.no_order asc "
                    execute_commandsql(commandsql_umumqount, "navigasi", "")
                ' Any other search column leaves only the rebuilt, empty columns.
                Case Else
            End Select
            ' The detail button and permissions are updated as at the end of cari_Click.
            If ListView1.Items.Count <> 0 Then
                detail.Enabled = True
            Else
                detail.Enabled = False
            End If
            autorisasi_user()
        End If
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' A mouse double-click on a row opens the detail dialog for the first selected row, keyed by
    ''' its nomor_sales_order.
    ''' </summary>
    Private Sub ListView1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListView1.MouseDoubleClick
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        inquiry_statement_of_account_detail.Tag = ListView1.SelectedItems(0).Tag & "|Existing"
        inquiry_statement_of_account_detail.ShowDialog()
    End Sub

    Private Sub TextBox33_TextChanged(sender As Object, e As EventArgs) Handles TextBox33.TextChanged

    End Sub

End Class
