' A customer lookup form that lists customers registered today, pages through them in blocks of
' `interval` rows, searches by code, name, address or location, and hands the chosen row back to
' the form named in Me.Tag. All database work goes through execute_commandsql, which reconnects,
' runs one statement, and then fills ListView1, returns a count, or updates the paging label and
' buttons, depending on the query kind. Paging state is shared in limit_awal, limit_akhir and
' jumlah_record. product_Load or cari_Click must set commandsql_umum and commandsql_umumqount
' before any navigation button runs them. A selection is returned either by writing straight into
' fields of entry_sales_order_item or entry_credit_notes_item, or through the pipe-joined public
' `value` string.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.Drawing.Color
Imports System.Data.SqlClient
Imports System.windows.forms
Imports System.Drawing.Graphics

Public Class customer_list
    ''' <summary>
    ''' Holds the row most recently added by the "select" branch of execute_commandsql and is reused
    ''' for every row.
    ''' </summary>
    Dim item As ListViewItem
    Dim button, button_foto As Byte
    Dim id As Integer
    Dim cek_valid As Boolean
    ''' <summary>
    ''' Zero-based row offset of the current page, used as the first argument of the MySQL LIMIT
    ''' clause.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' Row number where the current page ends; the "navigasi" branch compares it with jumlah_record
    ''' to build the label and enable buttons, and next1 advances from it.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total matching rows, written by the "count" and "navigasi" queries; last1 and next1 read it
    ''' to find the final page.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size; with 1000, the first page is "limit 0,1000".
    ''' </summary>
    Dim interval As Integer = 1000
    ''' <summary>
    ''' commandsql_umum is the row query without LIMIT and commandsql_umumqount the matching count
    ''' query; the navigation handlers rerun both, so they page through whatever load or search last
    ''' set.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    ''' <summary>
    ''' Branch code taken from Label155.Tag with single quotes doubled, because it is pasted inside
    ''' quoted SQL literals; the value ADM drops the cabang filter.
    ''' </summary>
    Dim kode_branc As String
    Dim teks_cari As String = ""
    ''' <summary>
    ''' Result for the maintenance_collection and customer sub callers: every column of the selected
    ''' row joined with "|".
    ''' </summary>
    Public value As String


    ''' <summary>
    ''' Reads the connection file through cek_file_koneksi and baca_file_koneksi and splits it on
    ''' "|", taking fields 1 to 4 as host, user, password and port; field 0 is skipped. Returns
    ''' False if the file is missing, if the reader reports "rusak", or if connect_database1 fails.
    ''' The file is read again for each field.
    ''' </summary>
    Public Function konek_database() As Boolean ' ketika database dihidupkan
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                konek_database = False
            Else
                Dim host, password, port, s_user As String
                host = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                s_user = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                Dim cek_koneksi As Boolean = connect_database1(host, s_user, password, port)
                If cek_koneksi = True Then
                    konek_database = True
                Else
                    konek_database = False
                End If
            End If
        Else
            konek_database = False
        End If
    End Function
    ''' <summary>
    ''' The body is empty, so the function returns the Boolean default, False.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
    End Function

    ''' <summary>
    ''' Returns "code|tag" for the selection, and Tag holds customer_code, so a pick gives e.g.
    ''' "C001|C001". With several rows selected the loop keeps only the last one. If nothing is
    ''' selected, it selects and focuses the first row and returns that row. An empty list returns
    ''' "|".
    ''' </summary>
    Public Function product_selectitem() As String
        Dim id_barang As String = "|"
        If ListView1.Items.Count <> 0 Then
            For i As Integer = 0 To ListView1.SelectedItems.Count - 1
                id_barang = ListView1.SelectedItems(i).Text & "|" & ListView1.SelectedItems(i).Tag
            Next
            If ListView1.SelectedItems.Count = 0 Then
                ListView1.Items(0).Selected = True
                ListView1.Items(0).Focused = True
                ListView1.Select()
                id_barang = ListView1.Items(0).Text & "|" & ListView1.Items(0).Tag
            End If
        End If
        Return id_barang
    End Function



    ''' <summary>
    ''' Rebuilds the 15 columns, with widths given as percentages of the list width through
    ''' pengaturan. Their order must match the subitem order in execute_commandsql, because the
    ''' Enter and double-click handlers read SubItems by index (6 is location code, 9 to 12 the
    ''' region codes). Cabang gets 0% width, so it is not visible. The function sets no return
    ''' value.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean

        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("customer Code", pengaturan(14), HorizontalAlignment.Left)
        ListView1.Columns.Add("Mrs", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Mr", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("address 1", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("address 2", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Post Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Location Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("RT", pengaturan(3), HorizontalAlignment.Left)
        ListView1.Columns.Add("RW", pengaturan(3), HorizontalAlignment.Left)
        ListView1.Columns.Add("Provinsi", pengaturan(4), HorizontalAlignment.Left)
        ListView1.Columns.Add("Kabupaten", pengaturan(4), HorizontalAlignment.Left)
        ListView1.Columns.Add("Kecamatan", pengaturan(4), HorizontalAlignment.Left)
        ListView1.Columns.Add("Desa", pengaturan(4), HorizontalAlignment.Left)
        ListView1.Columns.Add("Registration Date", pengaturan(8), HorizontalAlignment.Left)
        ListView1.Columns.Add("Cabang", pengaturan(0), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function
    ''' <summary>
    ''' Turns a percentage into pixels and truncates it; for a width of 640 at 14%, 640*14/100 =
    ''' 89.6 gives 89.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Closes conn, reconnects through konek_database and reopens conn before each statement, so
    ''' every call stands alone. It returns "fail" when the connection cannot be made, the row count
    ''' as text for "count", and "done" otherwise.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim jumlah_last_increment, count, jumlah_array, parameter_tipe As Integer
        Dim reader_customer As MySqlDataReader
        Dim pesan_return, pesan_return_popup As String
        pesan_return = ""
        pesan_return_popup = ""
        conn.Close() 'menghindari open connection terlalu banyak
        If konek_database() = True Then ' jika connect database berhasil
            conn.Open()
            Dim sqlcommand As New MySqlCommand(commandsql, conn)
            ' The parameter is bound only when the SQL names it, so load queries run without it;
            ' the text "ab" becomes "%ab%" for a contains match.
            If commandsql.Contains("@teks_cari") Then
                sqlcommand.Parameters.AddWithValue("@teks_cari", "%" & teks_cari & "%")
            End If
            Select Case jenis_query
                Case "select"
                    ' Rows are appended in reader order, so count equals the new item's index and
                    ' drives the alternating row colours.
                    ListView1.Items.Clear()
                    reader_customer = sqlcommand.ExecuteReader
                    count = 0
                    Do While reader_customer.Read
                        ' GetString throws on a NULL field, so every column read here must be
                        ' non-null for the page to load.
                        item = ListView1.Items.Add(reader_customer.GetString("customer_code"))
                        item.SubItems.Add(reader_customer.GetString("customer_name_mrs"))
                        item.SubItems.Add(reader_customer.GetString("customer_name_mr"))
                        item.SubItems.Add(reader_customer.GetString("address1"))
                        item.SubItems.Add(reader_customer.GetString("address2"))
                        item.SubItems.Add(reader_customer.GetString("post_code"))
                        item.SubItems.Add(reader_customer.GetString("location_code"))
                        ' RT is the three characters just before the last three of location_code,
                        ' and RW (next line) is the last three; for a 10-character code that is
                        ' characters 5 to 7 and 8 to 10. Mid needs a start of at least 1, so codes
                        ' must have six or more characters.
                        item.SubItems.Add(Mid(reader_customer.GetString("location_code"), Len(reader_customer.GetString("location_code")) - 5, 3))
                        item.SubItems.Add(reader_customer.GetString("location_code").Substring(reader_customer.GetString("location_code").Length - 3))
                        item.SubItems.Add(reader_customer.GetString("kode_provinsi"))
                        item.SubItems.Add(reader_customer.GetString("kode_kabupaten"))
                        item.SubItems.Add(reader_customer.GetString("kode_kecamatan"))
                        item.SubItems.Add(reader_customer.GetString("kode_desa"))
                        item.SubItems.Add(reader_customer.GetString("registration_date"))
                        item.SubItems.Add(reader_customer.GetString("cabang"))
                        ' The Tag keeps the customer code for product_selectitem.
                        item.Tag = reader_customer.GetString("customer_code")
                        If count Mod 2 = 0 Then
                            ListView1.Items.Item(count).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items.Item(count).BackColor = Color.White
                        End If
                        count += 1
                    Loop
                    reader_customer.Close()
                    sqlcommand.Dispose()
                    pesan_return = "done"
                Case "count"
                    ' COUNT(*) comes back as an object and is converted to Integer; Str puts a
                    ' leading space before positive numbers (25 becomes " 25"), which Val in
                    ' product_Load accepts.
                    jumlah_record = sqlcommand.ExecuteScalar()
                    pesan_return = Str(jumlah_record)
                    sqlcommand.Dispose()
                ' Runs the count, then writes "first - last dari total" and enables the buttons
                ' for the current position. Examples with interval 1000: 0 rows gives "0 - 0 dari
                ' 0", all off; 250 rows gives "1 - 250 dari 250", all off; 2500 rows at offset 0
                ' gives "1 - 1000 dari 2500" with next and last on; offset 1000 gives "1001 - 2000
                ' dari 2500" with all on.
                Case "navigasi"
                    jumlah_record = sqlcommand.ExecuteScalar()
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
                        ToolStripLabel4.Text = limit_awal + 1 & " - " & limit_akhir & " dari " & jumlah_record
                        If limit_awal = 0 Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        ElseIf jumlah_record = limit_akhir Then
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
                    sqlcommand.Dispose()
                    pesan_return = "done"
                ' Any other query kind is run through a reader whose rows are thrown away, and it
                ' still reports "done".
                Case Else
                    reader_customer = sqlcommand.ExecuteReader
                    reader_customer.Close()
                    sqlcommand.Dispose()
                    pesan_return = "done"
            End Select
            ' The connections are closed after every kind of query, so the next call has to
            ' reconnect.
            conn.Close()
            conn2.Close()
        Else  ' jika connect database tidak berhasil
            pesan_return = "fail"
        End If
        Return pesan_return
    End Function

    ''' <summary>
    ''' Escape closes the form. Character 6 (Ctrl+F) moves focus to the search box. Enter returns
    ''' the selected row to the caller named in Me.Tag, or just closes when the list is empty or
    ''' nothing is selected. This handler only sees keys while KeyPreview is on, which the search
    ''' box focus handlers turn off and on.
    ''' </summary>
    Private Sub product_list_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
        ElseIf e.KeyChar = Chr(6) Then
            ' Turning KeyPreview off keeps keys typed in the search box from reaching this
            ' handler; TextBox33_LostFocus turns it back on.
            Me.KeyPreview = False
            TextBox33.Focus()
            TextBox33.SelectAll()
        ElseIf e.KeyChar = Chr(Keys.Enter) Then
            If ListView1.Items.Count = 0 Then
                Me.Close()
                Me.Dispose()
                Exit Sub
            Else
                If ListView1.SelectedItems.Count = 0 Then
                    Me.Close()
                    Me.Dispose()
                    Exit Sub
                Else
                    ' For sales orders, TextBox2 gets the code, its Tag the location code, Label17
                    ' "mrs/mr", Label18 address 1, and Label17.Tag
                    ' "provinsi|kabupaten|kecamatan|desa". The same assignments appear in
                    ' ListView1_MouseDoubleClick and must be changed in both places.
                    If Me.Tag = "entry_sales_order" Then
                        entry_sales_order_item.TextBox2.Text = Me.ListView1.SelectedItems(0).Text
                        entry_sales_order_item.TextBox2.Tag = Me.ListView1.SelectedItems(0).SubItems(6).Text
                        entry_sales_order_item.Label17.Text = Me.ListView1.SelectedItems(0).SubItems(1).Text & "/" & Me.ListView1.SelectedItems(0).SubItems(2).Text
                        entry_sales_order_item.Label18.Text = Me.ListView1.SelectedItems(0).SubItems(3).Text
                        entry_sales_order_item.Label17.Tag = Me.ListView1.SelectedItems(0).SubItems(9).Text & "|" & Me.ListView1.SelectedItems(0).SubItems(10).Text & "|" & Me.ListView1.SelectedItems(0).SubItems(11).Text & "|" & Me.ListView1.SelectedItems(0).SubItems(12).Text
                    ElseIf Me.Tag = "entry_credit_notes" Then
                        entry_credit_notes_item.Label17.Text = Me.ListView1.SelectedItems(0).SubItems(1).Text & "/" & Me.ListView1.SelectedItems(0).SubItems(2).Text
                        entry_credit_notes_item.Label18.Text = Me.ListView1.SelectedItems(0).SubItems(3).Text
                        entry_credit_notes_item.Label17.Tag = Me.ListView1.SelectedItems(0).SubItems(9).Text & "|" & Me.ListView1.SelectedItems(0).SubItems(10).Text & "|" & Me.ListView1.SelectedItems(0).SubItems(11).Text & "|" & Me.ListView1.SelectedItems(0).SubItems(12).Text
                    ElseIf Me.Tag = "maintenance_collection" Then
                        ' With 15 columns this builds 14 separators and no trailing pipe, e.g.
                        ' "C001|Ana|Budi|...|BR1".
                        value = ""
                        If ListView1.Items.Count <> 0 Then
                            If ListView1.SelectedItems.Count <> 0 Then
                                For i As Integer = 0 To ListView1.Columns.Count - 1
                                    If i = 0 Then
                                        value = ListView1.SelectedItems(0).Text
                                    Else
                                        value = value & ListView1.SelectedItems(0).SubItems(i).Text
                                    End If
                                    If Not i = ListView1.Columns.Count - 1 Then
                                        value = value & "|"
                                    End If
                                Next
                                Me.Close()
                                Me.Close()
                            End If
                        End If
                    ElseIf Me.Tag = "customer sub" Then
                        value = ""
                        If ListView1.Items.Count <> 0 Then
                            If ListView1.SelectedItems.Count <> 0 Then
                                For i As Integer = 0 To ListView1.Columns.Count - 1
                                    If i = 0 Then
                                        value = ListView1.SelectedItems(0).Text
                                    Else
                                        value = value & ListView1.SelectedItems(0).SubItems(i).Text
                                    End If
                                    If Not i = ListView1.Columns.Count - 1 Then
                                        value = value & "|"
                                    End If
                                Next
                                Me.Close()
                                Me.Close()
                            End If
                        End If
                    End If
                    ' Closes the form for every tag, including tags that match no branch above.
                    Me.Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the size, the default search field and the columns, resets paging to the first page,
    ''' and reads the branch code. It then counts today's customers. When there are any, it loads
    ''' the first page (sorted for the four lookup callers, unsorted otherwise) and sets up
    ''' navigation. When there are none, it still runs the sorted query so the list ends empty and
    ''' the buttons are disabled.
    ''' </summary>
    Private Sub product_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim commandstring_query As String
        With Me
            .Height = 525
            .Width = 640
        End With
        ComboBox14.Text = "Customer Code"
        TextBox33.Text = ""
        button = 10
        DataGrid_datafield()
        limit_awal = 0
        limit_akhir = interval
        kode_branc = Replace(Label155.Tag, "'", "''")
        If Me.Tag = "entry_sales_order" Or Me.Tag = "entry_credit_notes" Or Me.Tag = "customer sub" Or Me.Tag = "maintenance_collection" Then
            If kode_branc = "ADM" Then
                commandsql_umumqount = "select count(*) from customer where date(registration_date) = DATE(NOW()) order by registration_date desc,location_code,customer_code,customer_name_mr"
            Else
                commandsql_umumqount = "select count(*) from customer where date(registration_date) = DATE(NOW()) and cabang = '" & kode_branc & "' order by registration_date desc,location_code,customer_code,customer_name_mr"
            End If
        Else
            If kode_branc = "ADM" Then
                commandsql_umumqount = "select count(*) from customer where date(registration_date) = DATE(NOW()) order by registration_date desc,location_code,customer_code,customer_name_mr"
            Else
                commandsql_umumqount = "select count(*) from customer where date(registration_date) = DATE(NOW()) and cabang = '" & kode_branc & "' order by registration_date desc,location_code,customer_code,customer_name_mr"
            End If
        End If
        ' Val turns " 25" into 25 and "fail" into 0, so a failed connection takes the no-rows
        ' branch.
        If Val(execute_commandsql(commandsql_umumqount, "count", "")) > 0 Then
            If Me.Tag = "entry_sales_order" Or Me.Tag = "entry_credit_notes" Or Me.Tag = "customer sub" Or Me.Tag = "maintenance_collection" Then
                If kode_branc = "ADM" Then
                    commandsql_umum = "select * from customer where date(registration_date) = DATE(NOW()) order by registration_date desc,location_code,customer_code,customer_name_mr"
                Else
                    commandsql_umum = "select * from customer where date(registration_date) = DATE(NOW()) and cabang = '" & kode_branc & "'  order by registration_date desc,location_code,customer_code,customer_name_mr"
                End If
            Else
                If kode_branc = "ADM" Then
                    commandsql_umum = "select * from customer where date(registration_date) = DATE(NOW())"
                Else
                    commandsql_umum = "select * from customer where date(registration_date) = DATE(NOW()) and cabang = '" & kode_branc & "'"
                End If
            End If
            ' Produces e.g. "... limit 0,1000", the first block of interval rows.
            commandstring_query = commandsql_umum & " limit " & limit_awal & "," & interval
            If (execute_commandsql(commandstring_query, "select", "")) = "done" Then
                If Me.Tag = "entry_sales_order" Or Me.Tag = "entry_credit_notes" Or Me.Tag = "customer sub" Or Me.Tag = "maintenance_collection" Then
                    If kode_branc = "ADM" Then
                        commandsql_umumqount = "select count(*) from customer where date(registration_date) = DATE(NOW()) order by registration_date desc,location_code,customer_code,customer_name_mr"
                    Else
                        commandsql_umumqount = "select count(*) from customer where date(registration_date) = DATE(NOW()) and cabang = '" & kode_branc & "' order by registration_date desc,location_code,customer_code,customer_name_mr"
                    End If
                Else
                    If kode_branc = "ADM" Then
                        commandsql_umumqount = "select count(*) from customer where date(registration_date) = DATE(NOW())"
                    Else
                        commandsql_umumqount = "select count(*) from customer where date(registration_date) = DATE(NOW()) and cabang = '" & kode_branc & "'"
                    End If
                End If
                ' Rebuilds the count query without ORDER BY for the other callers, so the label
                ' and buttons match the unsorted row query in commandsql_umum.
                execute_commandsql(commandsql_umumqount, "navigasi", "")
                ListView1.Items(0).Selected = True
            Else
            End If
        Else
            If kode_branc = "ADM" Then
                commandsql_umum = "select * from customer where date(registration_date) = DATE(NOW()) order by registration_date desc,location_code,customer_code,customer_name_mr"
            Else
                commandsql_umum = "select * from customer where date(registration_date) = DATE(NOW()) and cabang = '" & kode_branc & "' order by registration_date desc,location_code,customer_code,customer_name_mr"
            End If
            commandstring_query = commandsql_umum & " limit " & limit_awal & "," & interval
            If (execute_commandsql(commandstring_query, "select", "")) = "done" Then
                If kode_branc = "ADM" Then
                    commandsql_umumqount = "select count(*) from customer where date(registration_date) = DATE(NOW())  order by registration_date desc,location_code,customer_code,customer_name_mr"
                Else
                    commandsql_umumqount = "select count(*) from customer where date(registration_date) = DATE(NOW()) and cabang = '" & kode_branc & "' order by registration_date desc,location_code,customer_code,customer_name_mr"
                End If
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Else
            End If
        End If
        ' Selects the first row when any row was loaded, for both branches above.
        If Not ListView1.Items.Count = 0 Then
            ListView1.Items(0).Selected = True
        End If
    End Sub


    ''' <summary>
    ''' Goes back to offset 0; here limit_akhir equals interval, so it serves as the LIMIT row
    ''' count.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        Dim commandstring_query As String
        limit_awal = 0
        limit_akhir = interval
        commandstring_query = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandstring_query, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Jumps to the last page. Example: total 2500 gives limit_awal 2499 - (2499 mod 1000)
    ''' = 2000. The second limit argument is a row count, so "limit 2000,2500" returns the remaining
    ''' 500 rows.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        Dim commandstring_query As String
        ' With 1000 rows or fewer there is only one page, so the offset stays 0; e.g. a total of
        ' 800 gives limit_awal 0.
        If jumlah_record - interval > 0 Then
            limit_awal = ((jumlah_record - 1) - ((jumlah_record - 1) Mod interval))
        Else
            limit_awal = 0
        End If
        ' Setting limit_akhir to the total makes navigasi treat this page as the last one.
        limit_akhir = jumlah_record
        commandstring_query = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandstring_query, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub


    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        Dim commandstring_query As String
        ' Steps back one page and stops at 0; offset 2000 becomes 1000 with limit_akhir 2000, and
        ' offset 0 stays at 0.
        If Not limit_awal - interval < 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        commandstring_query = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandstring_query, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        Dim commandstring_query As String
        ' If another full page fits, the window moves forward by interval; with a total of 2500,
        ' limit_akhir goes from 1000 to 2000 and the offset to 1000. Otherwise limit_akhir is set
        ' to the total and the offset advances by interval, e.g. offset 2000 and end 2500.
        If Not limit_akhir + interval > jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        commandstring_query = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandstring_query, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub cari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cari.Click
        Dim commandstring_query, strTemp As String
        Dim strsql As String = ""
        limit_awal = 0
        limit_akhir = interval
        teks_cari = TextBox33.Text
        conn.Close()
        ' ListView1.Clear removes the columns as well as the rows, so DataGrid_datafield has to
        ' add them back before the rows are filled.
        ListView1.Clear()
        DataGrid_datafield()
        ' For ADM the suffix only orders the rows; for other branches it also adds the cabang
        ' filter before the ORDER BY.
        If kode_branc = "ADM" Then
            strsql = " order by registration_date "
        Else
            strsql = " and cabang = '" & kode_branc & "'  order by registration_date "
        End If
        Select Case ComboBox14.Text
            Case "Customer Code"
                commandsql_umum = "select * from customer where customer_code like @teks_cari " & strsql
                commandstring_query = commandsql_umum & " limit " & limit_awal & "," & interval
                If (execute_commandsql(commandstring_query, "select", "")) = "done" Then

                Else

                End If
                commandsql_umumqount = "select count(*) from customer where customer_code  like @teks_cari " & strsql
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case "Customer Name"
                commandsql_umum = "select * from customer where (customer_name_mr like @teks_cari or customer_name_mrs like @teks_cari) " & strsql
                commandstring_query = commandsql_umum & " limit " & limit_awal & "," & interval
                If (execute_commandsql(commandstring_query, "select", "")) = "done" Then

                Else

                End If
                commandsql_umumqount = "select count(*) from customer where (customer_name_mr like @teks_cari or customer_name_mrs like @teks_cari) " & strsql
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case "Address"
                commandsql_umum = "select * from customer where (address1 like @teks_cari or address2 like @teks_cari)  " & strsql
                commandstring_query = commandsql_umum & " limit " & limit_awal & "," & interval
                If (execute_commandsql(commandstring_query, "select", "")) = "done" Then

                Else

                End If
                commandsql_umumqount = "select count(*) from customer where (address1 like @teks_cari or address2 like @teks_cari)  " & strsql
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case "Location Code"
                commandsql_umum = "select * from customer where (location_code like @teks_cari)  " & strsql
                commandstring_query = commandsql_umum & " limit " & limit_awal & "," & interval
                If (execute_commandsql(commandstring_query, "select", "")) = "done" Then

                Else

                End If
                commandsql_umumqount = "select count(*) from customer where (location_code like @teks_cari)  " & strsql
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case Else

        End Select
        ' Focus moves to the list so Enter can pick a row at once; when there are results, the
        ' first row is selected and scrolled into view.
        If ListView1.Items.Count = 0 Then
            ListView1.Focus()
        Else
            ListView1.Items(0).Selected = True
            ListView1.EnsureVisible(0)
            ListView1.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Enter on a selected row runs the double-click handler directly; that handler never reads its
    ''' arguments, so passing Nothing is enough.
    ''' </summary>
    Private Sub ListView1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListView1.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            If ListView1.Items.Count = 0 Then
                Exit Sub
            Else
                If ListView1.SelectedItems.Count = 0 Then
                    Exit Sub
                Else
                    ListView1_MouseDoubleClick(Nothing, Nothing)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the selected row to the caller in the same way as the Enter branch of
    ''' product_list_KeyPress, and also closes and disposes the form when there is no row or no
    ''' selection.
    ''' </summary>
    Private Sub ListView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
        If ListView1.Items.Count = 0 Then
            Me.Close() : Me.Dispose()
        Else
            If ListView1.SelectedItems.Count = 0 Then
                Me.Close() : Me.Dispose()
            Else
                If Me.Tag = "entry_sales_order" Then
                    entry_sales_order_item.TextBox2.Text = Me.ListView1.SelectedItems(0).Text
                    entry_sales_order_item.TextBox2.Tag = Me.ListView1.SelectedItems(0).SubItems(6).Text
                    entry_sales_order_item.Label17.Text = Me.ListView1.SelectedItems(0).SubItems(1).Text & "/" & Me.ListView1.SelectedItems(0).SubItems(2).Text
                    entry_sales_order_item.Label18.Text = Me.ListView1.SelectedItems(0).SubItems(3).Text
                    entry_sales_order_item.Label17.Tag = Me.ListView1.SelectedItems(0).SubItems(9).Text & "|" & Me.ListView1.SelectedItems(0).SubItems(10).Text & "|" & Me.ListView1.SelectedItems(0).SubItems(11).Text & "|" & Me.ListView1.SelectedItems(0).SubItems(12).Text
                ElseIf Me.Tag = "entry_credit_notes" Then
                    entry_credit_notes_item.Label17.Text = Me.ListView1.SelectedItems(0).SubItems(1).Text & "/" & Me.ListView1.SelectedItems(0).SubItems(2).Text
                    entry_credit_notes_item.Label18.Text = Me.ListView1.SelectedItems(0).SubItems(3).Text
                    entry_credit_notes_item.Label17.Tag = Me.ListView1.SelectedItems(0).SubItems(9).Text & "|" & Me.ListView1.SelectedItems(0).SubItems(10).Text & "|" & Me.ListView1.SelectedItems(0).SubItems(11).Text & "|" & Me.ListView1.SelectedItems(0).SubItems(12).Text
                ElseIf Me.Tag = "maintenance_collection" Then
                    value = ""
                    If ListView1.Items.Count <> 0 Then
                        If ListView1.SelectedItems.Count <> 0 Then
                            For i As Integer = 0 To ListView1.Columns.Count - 1
                                If i = 0 Then
                                    value = ListView1.SelectedItems(0).Text
                                Else
                                    value = value & ListView1.SelectedItems(0).SubItems(i).Text
                                End If
                                If Not i = ListView1.Columns.Count - 1 Then
                                    value = value & "|"
                                End If
                            Next
                            Me.Close()
                            Me.Close()
                        End If
                    End If
                ElseIf Me.Tag = "customer sub" Then
                    value = ""
                    If ListView1.Items.Count <> 0 Then
                        If ListView1.SelectedItems.Count <> 0 Then
                            For i As Integer = 0 To ListView1.Columns.Count - 1
                                If i = 0 Then
                                    value = ListView1.SelectedItems(0).Text
                                Else
                                    value = value & ListView1.SelectedItems(0).SubItems(i).Text
                                End If
                                If Not i = ListView1.Columns.Count - 1 Then
                                    value = value & "|"
                                End If
                            Next
                            Me.Close()
                            Me.Close()
                        End If
                    End If
                End If
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' If the text starts with ".", every dot is removed. Non-numeric text becomes "0". Otherwise
    ''' commas are removed, the value is truncated to an Integer and regrouped with "##,#" under the
    ''' current culture. For example, "1234567" gives "1,234,567" where the group separator is a
    ''' comma. A value that truncates to 0 but is not the literal "0", such as "0.4", comes back
    ''' empty, because "##,#" prints nothing for zero.
    ''' </summary>
    Function format_currency(ByVal nilaitxt As String) As String
        If Len(nilaitxt) > 0 Then
            If nilaitxt.Substring(0, 1) = "." Then
                nilaitxt = Replace(nilaitxt, ".", "")
            End If
            If Not IsNumeric(nilaitxt) Then
                nilaitxt = "0"
            Else
                If Not nilaitxt = "0" Then
                    Dim itg As Integer = Int(Replace(nilaitxt, ",", ""))
                    Dim str_itg As String = itg.ToString("##,#")
                    If nilaitxt <> str_itg Then
                        nilaitxt = str_itg
                    End If
                End If
            End If
        End If
        Return nilaitxt
    End Function

    ''' <summary>
    ''' Returns an empty Rectangle unless the caller tag is entry_lembar_hasil_inkaso; in that case
    ''' it asks LVFind for the label rectangle of subitem col in row itm of that form's ListView1.
    ''' </summary>
    Private Function Locate(ByVal itm As Integer, ByVal col As Integer) As Rectangle
        Dim find As New LVFind.LVFindItem
        Locate = Nothing
        If Me.Tag = "entry_lembar_hasil_inkaso" Then
            Locate = find.GetSubItemRect(entry_lembar_hasil_inkaso_item.ListView1, itm, col, LVFind.LVFindItem.LVIR_LABEL)
        End If
    End Function
    ''' <summary>
    ''' With KeyPreview off, Enter and Escape typed in the search box go to the box's own handler
    ''' instead of the form's.
    ''' </summary>
    Private Sub TextBox33_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox33.GotFocus
        Me.KeyPreview = False
    End Sub
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        ' Enter in the search box starts the search rather than picking a row.
        If e.KeyChar = Chr(Keys.Enter) Then
            cari_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub TextBox33_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox33.LostFocus
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' The header that is currently sorted; its text carries a two-character "&gt; " (ascending) or
    ''' "&lt; " (descending) prefix, which the next click strips.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' Clicking the same column flips the direction, and clicking a different column starts
    ''' ascending. For example, clicking "RT" shows "&gt; RT", clicking again "&lt; RT", then "&gt;
    ''' RT" again. The old header's prefix is removed with Substring(2) before the new one is added.
    ''' After ListViewComparer reorders the rows, the stripes are repainted by new position.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        Dim new_sorting_column As ColumnHeader = Me.ListView1.Columns(e.Column)
        Dim sort_order As System.Windows.Forms.SortOrder
        If m_SortingColumn Is Nothing Then
            sort_order = System.Windows.Forms.SortOrder.Ascending
        Else
            If new_sorting_column.Equals(m_SortingColumn) Then
                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = System.Windows.Forms.SortOrder.Descending
                Else
                    sort_order = System.Windows.Forms.SortOrder.Ascending
                End If
            Else
                sort_order = System.Windows.Forms.SortOrder.Ascending
            End If
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If
        m_SortingColumn = new_sorting_column
        If sort_order = System.Windows.Forms.SortOrder.Ascending Then
            m_SortingColumn.Text = "> " + m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " + m_SortingColumn.Text
        End If
        ListView1.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)
        ListView1.Sort()
        ListView1.BackColor = Color.White
        For i As Integer = 0 To ListView1.Items.Count - 1
            If i Mod 2 = 0 Then
                ListView1.Items.Item(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items.Item(i).BackColor = Color.White
            End If
        Next
    End Sub

    ''' <summary>
    ''' Recomputes the column widths whenever the form is resized, because pengaturan works from the
    ''' current list width.
    ''' </summary>
    Private Sub customer_list_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        DataGrid_datafield()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub TextBox33_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox33.TextChanged

    End Sub
End Class
