' Shows per-warehouse, per-product stock figures in ListView1 and sends them to a print form.
' Without a date range it pages through inventory_product 100 rows at a time. The navigation
' handlers move the shared offsets limit_awal and limit_akhir, re-run the saved query text in
' commandsql_umum through execute_commandsql, and then re-run the count query in "navigasi" mode
' so the position label and the four buttons match the new page. With both date pickers checked,
' cari_Click and cetak_Click instead read every matching stock row on conn and, for each row, sum
' sales, credit notes and four kinds of inventory transactions over the period on conn2.
' cetak_Click then copies the grid into inventory_product_tampung before opening form_cetak with a
' pipe-separated Tag.
Imports MySql.Data.MySqlClient
Public Class report_inventory_product_2
    ''' <summary>
    ''' Row most recently added to ListView1; each fill loop assigns it and then appends that row's
    ''' sub-items to it.
    ''' </summary>
    Dim item As ListViewItem
    Dim button As Byte
    Dim button_foto As Byte
    Dim id As String
    Dim cek_valid As Boolean
    ''' <summary>
    ''' Zero-based row offset of the current page, written first in the LIMIT offset,count clause.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' Row number where the current page ends, e.g. 200 on the second page of 250 rows; the
    ''' navigation label shows it as the upper bound, and the next and last handlers compare it with
    ''' jumlah_record.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total row count from the latest "count" or "navigasi" call; next1_Click and last1_Click read
    ''' it, so a count must have run before they are clicked.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size of 100 rows; the offsets move in steps of it, and most page queries pass it as the
    ''' LIMIT row count.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Page query without its LIMIT clause, kept so the navigation buttons can re-run the current
    ''' filter at another offset.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Count query that matches commandsql_umum; it is re-run in "navigasi" mode after each page
    ''' change.
    ''' </summary>
    Dim commandsql_umumqount As String

    ''' <summary>
    ''' Header that ListView1_ColumnClick has marked with a "&gt; " or "&lt; " prefix; Nothing until
    ''' the first header click.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' Returns True only when the connection file exists, does not read as "rusak", and
    ''' connect_database1 accepts the server, user name, password and port that the file holds.
    ''' </summary>
    Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            Dim password, username, pwd, port As String

            ' baca_file_koneksi reports an unreadable file with the text "rusak", and that makes
            ' the connection attempt fail without calling connect_database1.
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                konek_database = False
                Exit Function
            Else
                ' The file content is pipe-separated: fields 1 to 4 are server, user name,
                ' password and port, and field 0 is not read here. The file is read again for each
                ' field, and content with fewer than five fields makes the Split indexing throw.
                Dim server As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                If connect_database1(server, username, password, port) = True Then
                    konek_database = True
                Else
                    konek_database = False
                    Exit Function
                End If
            End If
        Else
            konek_database = False
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Enables the print button unless field 0 of the pipe-separated Tag on Menu_Utama.ButtonItem94
    ''' is "0". It returns True on its only path, and every caller here ignores the result.
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem94.Tag, "|")(0) = "0" Then
            cetak.Enabled = False
        Else
            cetak.Enabled = True
        End If
        Return True
    End Function
    ''' <summary>
    ''' Rebuilds the eleven report columns from scratch and sizes each one as a percentage of the
    ''' current ListView1 width.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        Dim nama_item As New ColumnHeader
        ' The columns are cleared first because this runs again on every resize and before each
        ' search; without the clear, each call would append another full set of columns.
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ' The column order fixes the sub-item indices: 0 is the warehouse code, 1 the warehouse
        ' name, 2 the product code, 3 the product name, and 4 to 10 the quantities. cetak_Click
        ' reads sub-items 2 and 4 to 10 by index, so reordering the columns here changes what it
        ' stores. The widths add up to 98 percent of the list width.
        ListView1.Columns.Add("Warehouse Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Warehouse Name", pengaturan(14), HorizontalAlignment.Left)
        ListView1.Columns.Add("Product Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Product Name", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Pembelian Qty", pengaturan(7), HorizontalAlignment.Left)
        ListView1.Columns.Add("Retur-Beli Qty", pengaturan(7), HorizontalAlignment.Left)
        ListView1.Columns.Add("In Lain2 Qty", pengaturan(7), HorizontalAlignment.Left)
        ListView1.Columns.Add("Out Lain2 Qty", pengaturan(7), HorizontalAlignment.Left)
        ListView1.Columns.Add("Sold Out Qty", pengaturan(7), HorizontalAlignment.Left)
        ListView1.Columns.Add("CN Qty", pengaturan(7), HorizontalAlignment.Left)
        ListView1.Columns.Add("Total Qty", pengaturan(7), HorizontalAlignment.Left)
        ' Clickable headers raise ListView1.ColumnClick, which drives the sorting handler further
        ' down.
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function
    ''' <summary>
    ''' Converts a percentage into pixels of the current list width and truncates the result with
    ''' Int; e.g. a width of 900 and 14 percent gives 126.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        Dim nilai_pengaturan As Integer
        nilai_pengaturan = Int(ListView1.Width * persen / 100)
        Return nilai_pengaturan
    End Function
    ''' <summary>
    ''' Runs one SQL statement on a freshly connected conn and returns a status string. It returns
    ''' "done" after the select, navigasi and other modes, the row count as text in "count" mode,
    ''' and "fail" when konek_database cannot connect. The "select" mode replaces the grid contents,
    ''' and "count" and "navigasi" both overwrite jumlah_record.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim command As MySqlCommand
        Dim reader As MySqlDataReader
        Dim jumlah As Integer
        Dim isi As String = ""
        execute_commandsql = ""
        ' conn is closed first so that konek_database can reconnect and the Open below starts from
        ' a closed state, whatever the previous caller left; opening an already open connection
        ' throws.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            command = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ' The grid is emptied so that row indices restart at 0 and match jumlah, which
                    ' the striping below relies on.
                    ListView1.Items.Clear()
                    reader = command.ExecuteReader
                    jumlah = 0
                    While reader.Read
                        ' Each result row becomes one list row: the warehouse code, the name from
                        ' warehouse_detail, the product code, the name from product_detail, and
                        ' then the seven quantity columns, read as strings straight from
                        ' inventory_product.
                        item = ListView1.Items.Add(reader.GetString("warehouse_code"))

                        ' Field 1 of the pipe-separated isi is taken as the name, so an isi without
                        ' "|" throws here.
                        isi = warehouse_detail(reader.GetString("warehouse_code"))

                        item.SubItems.Add(Split(isi, "|")(1))

                        item.SubItems.Add(reader.GetString("product_code"))

                        isi = product_detail(reader.GetString("product_code"))

                        item.SubItems.Add(Split(isi, "|")(1))
                        item.SubItems.Add(reader.GetString("qty_pembelian"))
                        item.SubItems.Add(reader.GetString("qty_retur_beli"))
                        item.SubItems.Add(reader.GetString("qty_in_lain2"))
                        item.SubItems.Add(reader.GetString("qty_out_lain2"))
                        item.SubItems.Add(reader.GetString("qty_penjualan"))
                        item.SubItems.Add(reader.GetString("qty_cn"))
                        item.SubItems.Add(reader.GetString("qty_total"))

                        ' Even rows get the light blue background and odd rows white; the search,
                        ' print and sort code use the same striping.
                        If jumlah Mod 2 = 0 Then
                            ListView1.Items(jumlah).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(jumlah).BackColor = Color.White
                        End If
                        jumlah = jumlah + 1
                    End While
                    reader.Close()
                    command.Dispose()
                    execute_commandsql = "done"
                ' The ExecuteScalar result is stored in the shared jumlah_record and returned
                ' through Str, which puts a leading space before a non-negative number; callers
                ' parse it back with Val.
                Case "count"
                    jumlah_record = command.ExecuteScalar
                    execute_commandsql = Str(jumlah_record)
                    command.Dispose()
                ' Sets the position label ("from - to dari total") and the four navigation buttons
                ' from the fresh count and the current limit_awal and limit_akhir, testing the
                ' cases in this order.
                Case "navigasi"
                    jumlah_record = command.ExecuteScalar
                    ' No rows lie at or beyond the offset, e.g. an empty table: the label repeats
                    ' the count three times (0 - 0 dari 0) and all navigation is disabled.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel4.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record <= interval Then
                        ToolStripLabel4.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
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
                    command.Dispose()
                    execute_commandsql = "done"

                ' Any other mode runs the statement only for its effect and closes the reader at
                ' once without reading rows.
                Case Else
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()
                    execute_commandsql = "done"

            End Select
            ' Both shared connections end up closed, so the next caller must open whichever one it
            ' needs.
            conn.Close()
            conn2.Close()
        Else
            execute_commandsql = "fail"
        End If
    End Function
    ''' <summary>
    ''' Undoes the Tag and KeyPreview settings made by the Load handler.
    ''' </summary>
    Private Sub transaksi_inventory_product_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Tag = ""
        Me.KeyPreview = False

    End Sub
    ''' <summary>
    ''' Escape closes the form. The form sees the key even when a child control has focus, because
    ''' Load turns KeyPreview on.
    ''' </summary>
    Private Sub transaksi_inventory_product_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(27) Then
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Fixes the window size, selects the only search field the handlers act on, builds the columns
    ''' and shows the first unfiltered page of inventory_product.
    ''' </summary>
    Private Sub inventory_product_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        With Me
            .Height = 660
            .Width = 962

        End With
        ' Warehouse Code is the one ComboBox14 value that cari_Click, cetak_Click and the Enter
        ' key in TextBox33 act on; with any other text they only empty the grid and re-check
        ' authorisation.
        ComboBox14.Text = "Warehouse Code"
        button = 10
        DataGrid_datafield()
        limit_awal = 0
        limit_akhir = interval
        ' Unfiltered base query, saved for the navigation buttons; the order by makes each page
        ' continue in warehouse-code order.
        commandsql_umum = "select * from inventory_product order by warehouse_code asc"
        Dim commandsql As String
        Me.Tag = ""
        Me.KeyPreview = True
        ' First page: offset 0 and a row count of interval.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        ' The count query and button states are set only when the page query succeeded; on "fail"
        ' the label and buttons are left untouched.
        If execute_commandsql(commandsql, "select", "") = "done" Then
            commandsql_umumqount = "select count(*) from inventory_product"
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else

        End If
        autorisasi_user()
        logging("Open form of report inventory product")

    End Sub

    ''' <summary>
    ''' Jumps back to the first page of the current query and refreshes the count and buttons.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        Dim commandsql As String
        ' limit_akhir was just set to interval, so this asks for the first 100 rows.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Jumps to the page holding the final rows, using jumlah_record from the latest count.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        ' The last page starts at the last multiple of interval below the count, e.g. 250 rows
        ' gives 200 and 200 rows gives 100. The row count passed is the whole count, and MySQL
        ' returns only the rows that remain.
        If jumlah_record - interval > 0 Then
            limit_awal = ((jumlah_record - 1) \ interval) * interval
        Else
            limit_awal = 0
        End If
        ' limit_akhir becomes the total count, which makes navigasi take its last-page case and
        ' enable only first and previous; with 100 rows or fewer it takes the single-page case
        ' instead.
        limit_akhir = jumlah_record
        Dim commandsql As String
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps back one page; e.g. offset 200 becomes 100 with an end of 200, and an offset under 100
    ''' snaps to the first page.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If

        Dim commandsql As String
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps forward one page while a full page still fits: on 250 rows, offset 0 and end 100
    ''' become 100 and 200. When the next full page would pass the count, the end becomes the count
    ''' and the offset still grows by 100, so the next click gives 200 and 250.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        Dim commandsql As String
        ' The row count here is interval; MySQL returns fewer rows when fewer remain after the
        ' offset.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Searches on warehouse code from TextBox33. With both dates checked it computes period
    ''' movements for every matching stock row without paging. With both unchecked it shows the
    ''' first filtered page and resets navigation. With exactly one checked it stops with a message.
    ''' </summary>
    Private Sub cari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cari.Click
        Dim command_khusus As MySqlCommand
        Dim reader_khusus As MySqlDataReader

        Dim cs As String

        Dim isi As String

        Dim string_khusus As String
        string_khusus = ""
        ' Paging state is reset to the first page before either search mode runs.
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        limit_awal = 0
        Dim commandsql_where_and As String = ""
        conn.Close()
        ' ListView1.Clear removes columns as well as rows, which is why DataGrid_datafield runs
        ' right after it.
        ListView1.Clear()
        DataGrid_datafield()
        limit_awal = 0
        limit_akhir = interval
        Dim commandsql_count, commandsql, code, name, desc As String
        Dim command_product_code, command_warehouse_code As MySqlCommand
        Dim reader_product_code, reader_warehouse_code As MySqlDataReader
        Dim jumlah_ As Integer

        Dim jumlah_pembelian, jumlah_retur_beli, jumlah_in, jumlah_out, cn, total_qty As Integer
        Select Case ComboBox14.Text
            Case "Warehouse Code"
                If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
                    ListView1.Items.Clear()

                    ' Only a start date later than the end date is refused, and only when the two
                    ' fall on different calendar days; the same day with a later time on the first
                    ' picker passes.
                    If Not DateTimePicker1.Value = DateTimePicker2.Value Then
                        If DateTimePicker1.Value > DateTimePicker2.Value Then
                            If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                            Else
                                MsgBox("Please Check Deli Date Period (The first date is greater than the second date)", MsgBoxStyle.Information, "Information")
                                Exit Sub
                            End If
                        End If
                    End If
                    ' The filter is a substring match, so an empty TextBox33 matches every
                    ' warehouse code that is not null.
                    commandsql_count = "select count(*) from inventory_product where warehouse_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' "
                    ' The period calculation runs only when the count is non-zero. Val also turns
                    ' a "fail" result into 0, so a failed connection skips the calculation and
                    ' leaves the grid empty.
                    If Val(execute_commandsql(commandsql_count, "count", "")) <> 0 Then
                        ' execute_commandsql closed conn before returning, so it is opened again
                        ' here.
                        If conn.State = ConnectionState.Open Then

                        Else
                            conn.Open()
                        End If

                        Dim product_code As String = ""
                        Dim warehouse_code As String = ""
                        isi = ""
                        ' There is no LIMIT here: every matching row is loaded and processed in
                        ' turn while this reader stays open on conn.
                        commandsql = "select *from inventory_product where warehouse_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by warehouse_code asc"
                        command_product_code = New MySqlCommand(commandsql, conn)
                        reader_product_code = command_product_code.ExecuteReader
                        jumlah_ = 0
                        Dim product_production, product_advertising As Integer
                        ' For each stock row, the six period sums and the stored total are fetched
                        ' on conn2, because conn is busy with this open reader and a MySQL
                        ' connection allows only one open reader at a time.
                        While reader_product_code.Read
                            ' The codes are escaped once here because they are spliced into quoted
                            ' SQL literals in the queries of this loop.
                            product_code = MySqlHelper.EscapeString(reader_product_code.GetString("product_code"))
                            warehouse_code = MySqlHelper.EscapeString(reader_product_code.GetString("warehouse_code"))
                            ' All counters are reset for each row. A grouped sum query that
                            ' matches nothing returns no row, so its read loop never runs and the
                            ' counter stays 0.
                            jumlah_pembelian = 0
                            jumlah_retur_beli = 0
                            jumlah_in = 0
                            jumlah_out = 0
                            product_production = 0
                            cn = 0
                            total_qty = 0
                            If conn2.State = ConnectionState.Open Then

                            Else
                                conn2.Open()
                            End If
                            ' string_khusus is cleared just before each test, so each condition
                            ' list starts with the date range and then gets the status and
                            ' warehouse conditions joined with "and".
                            string_khusus = ""
                            If string_khusus = "" Then
                                string_khusus = string_khusus & " deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                string_khusus = string_khusus & " and deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If


                            If string_khusus = "" Then
                                string_khusus = " status_actual_of_sales = '1'"
                            Else
                                string_khusus = string_khusus & " and status_actual_of_sales = '1'"
                            End If

                            If string_khusus = "" Then
                                string_khusus = " warehouse_code = '" & warehouse_code & "%'"
                            Else
                                string_khusus = string_khusus & " and warehouse_code = '" & warehouse_code & "'"
                            End If
                            ' The join condition is put in front, giving a clause such as: where
                            ' a.nomor_sales_order = b.nomor and deli_date >= '...' and deli_date
                            ' <= '...' and status_actual_of_sales = '1' and warehouse_code =
                            ' '...'.
                            If Not string_khusus = "" Then
                                string_khusus = " where a.nomor_sales_order = b.nomor and " & string_khusus
                            Else
                                string_khusus = " where a.nomor_sales_order = b.nomor " & string_khusus
                            End If
                            ' Sold quantity: the sum of item quantities on actual-of-sales
                            ' documents with status_actual_of_sales '1' whose deli_date lies
                            ' inside the inclusive range, for this warehouse and product.
                            commandsql_where_and = "select sum(quantity) as count_product from entry_actual_of_sales a, entry_actual_of_sales_item b " & string_khusus & " and b.product_code = '" & product_code & "'  group by b.product_code "

                            Dim command_count_product As MySqlCommand
                            Dim reader_count_product As MySqlDataReader
                            command_count_product = New MySqlCommand(commandsql_where_and, conn2)
                            reader_count_product = command_count_product.ExecuteReader
                            ' Grouping by product_code yields at most one row, so the loop assigns
                            ' at most once; the string result is converted implicitly to Integer.
                            While reader_count_product.Read
                                product_production = reader_count_product.GetString("count_product")
                            End While
                            reader_count_product.Close()
                            command_count_product.Dispose()
                            string_khusus = ""
                            If string_khusus = "" Then
                                string_khusus = string_khusus & " credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                string_khusus = string_khusus & " and credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If


                            If string_khusus = "" Then
                                string_khusus = " status = '1'"
                            Else
                                string_khusus = string_khusus & " and status = '1'"
                            End If

                            If string_khusus = "" Then
                                string_khusus = " warehouse_code = '" & warehouse_code & "%'"
                            Else
                                string_khusus = string_khusus & " and warehouse_code = '" & warehouse_code & "'"
                            End If
                            If Not string_khusus = "" Then
                                string_khusus = " where a.nomor = b.nomor and " & string_khusus
                            Else
                                string_khusus = " where a.nomor = b.nomor " & string_khusus
                            End If
                            ' Credit-note quantity follows the same pattern on entry_credit_notes,
                            ' dated by credit_note_date, with status '1', and with header and
                            ' items joined on nomor.
                            commandsql_where_and = "select sum(quantity) as count_product from entry_credit_notes a, entry_credit_notes_item b " & string_khusus & " and b.product_code = '" & product_code & "'  group by b.product_code "

                            command_count_product = New MySqlCommand(commandsql_where_and, conn2)
                            reader_count_product = command_count_product.ExecuteReader
                            While reader_count_product.Read
                                cn = reader_count_product.GetString("count_product")
                            End While
                            reader_count_product.Close()
                            command_count_product.Dispose()

                            string_khusus = ""
                            If string_khusus = "" Then
                                string_khusus = string_khusus & " document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                string_khusus = string_khusus & " and document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If


                            If string_khusus = "" Then
                                string_khusus = " status = '1'"
                            Else
                                string_khusus = string_khusus & " and status = '1'"
                            End If

                            If string_khusus = "" Then
                                string_khusus = " warehouse_code = '" & warehouse_code & "%'"
                            Else
                                string_khusus = string_khusus & " and warehouse_code = '" & warehouse_code & "'"
                            End If
                            If Not string_khusus = "" Then
                                string_khusus = " where a.no_document = b.no_document and " & string_khusus
                            Else
                                string_khusus = " where a.no_document = b.no_document " & string_khusus
                            End If
                            ' Purchases come from entry_inventory_transactions joined on
                            ' no_document, dated by document_date, with status '1' and
                            ' type_of_document 'pembelian'. The next three queries change only the
                            ' type, to 'retur beli', 'In lain2' and 'Out lain2'.
                            commandsql_where_and = "select sum(quantity) as count_product from entry_inventory_transactions a, entry_inventory_transactions_item b " & string_khusus & " and b.product_code = '" & product_code & "' and type_of_document = 'pembelian' group by b.product_code "

                            command_count_product = New MySqlCommand(commandsql_where_and, conn2)
                            reader_count_product = command_count_product.ExecuteReader
                            While reader_count_product.Read
                                jumlah_pembelian = reader_count_product.GetString("count_product")
                            End While
                            reader_count_product.Close()
                            command_count_product.Dispose()


                            string_khusus = ""
                            If string_khusus = "" Then
                                string_khusus = string_khusus & " document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                string_khusus = string_khusus & " and document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If


                            If string_khusus = "" Then
                                string_khusus = " status = '1'"
                            Else
                                string_khusus = string_khusus & " and status = '1'"
                            End If

                            If string_khusus = "" Then
                                string_khusus = " warehouse_code = '" & warehouse_code & "%'"
                            Else
                                string_khusus = string_khusus & " and warehouse_code = '" & warehouse_code & "'"
                            End If
                            If Not string_khusus = "" Then
                                string_khusus = " where a.no_document = b.no_document and " & string_khusus
                            Else
                                string_khusus = " where a.no_document = b.no_document " & string_khusus
                            End If
                            commandsql_where_and = "select sum(quantity) as count_product from entry_inventory_transactions a, entry_inventory_transactions_item b " & string_khusus & " and b.product_code = '" & product_code & "' and type_of_document = 'retur beli' group by b.product_code "

                            command_count_product = New MySqlCommand(commandsql_where_and, conn2)
                            reader_count_product = command_count_product.ExecuteReader
                            While reader_count_product.Read
                                jumlah_retur_beli = reader_count_product.GetString("count_product")
                            End While
                            reader_count_product.Close()
                            command_count_product.Dispose()

                            string_khusus = ""
                            If string_khusus = "" Then
                                string_khusus = string_khusus & " document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                string_khusus = string_khusus & " and document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If


                            If string_khusus = "" Then
                                string_khusus = " status = '1'"
                            Else
                                string_khusus = string_khusus & " and status = '1'"
                            End If

                            If string_khusus = "" Then
                                string_khusus = " warehouse_code = '" & warehouse_code & "%'"
                            Else
                                string_khusus = string_khusus & " and warehouse_code = '" & warehouse_code & "'"
                            End If
                            If Not string_khusus = "" Then
                                string_khusus = " where a.no_document = b.no_document and " & string_khusus
                            Else
                                string_khusus = " where a.no_document = b.no_document " & string_khusus
                            End If
                            commandsql_where_and = "select sum(quantity) as count_product from entry_inventory_transactions a, entry_inventory_transactions_item b " & string_khusus & " and b.product_code = '" & product_code & "' and type_of_document = 'In lain2' group by b.product_code "

                            command_count_product = New MySqlCommand(commandsql_where_and, conn2)
                            reader_count_product = command_count_product.ExecuteReader
                            While reader_count_product.Read
                                jumlah_in = reader_count_product.GetString("count_product")
                            End While
                            reader_count_product.Close()
                            command_count_product.Dispose()

                            string_khusus = ""
                            If string_khusus = "" Then
                                string_khusus = string_khusus & " document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                string_khusus = string_khusus & " and document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If


                            If string_khusus = "" Then
                                string_khusus = " status = '1'"
                            Else
                                string_khusus = string_khusus & " and status = '1'"
                            End If

                            If string_khusus = "" Then
                                string_khusus = " warehouse_code = '" & warehouse_code & "%'"
                            Else
                                string_khusus = string_khusus & " and warehouse_code = '" & warehouse_code & "'"
                            End If
                            If Not string_khusus = "" Then
                                string_khusus = " where a.no_document = b.no_document and " & string_khusus
                            Else
                                string_khusus = " where a.no_document = b.no_document " & string_khusus
                            End If

                            commandsql_where_and = "select sum(quantity) as count_product from entry_inventory_transactions a, entry_inventory_transactions_item b " & string_khusus & " and b.product_code = @product_code and type_of_document = 'Out lain2' group by b.product_code "
                            command_count_product = New MySqlCommand(commandsql_where_and, conn2)
                            command_count_product.Parameters.AddWithValue("@product_code", product_code)
                            reader_count_product = command_count_product.ExecuteReader
                            While reader_count_product.Read
                                jumlah_out = reader_count_product.GetString("count_product")
                            End While
                            reader_count_product.Close()
                            command_count_product.Dispose()

                            ' The total is the stored qty_total summed over inventory_product for
                            ' this warehouse and product, with no date limit; cetak_Click computes
                            ' its total from the period sums instead.
                            commandsql_where_and = "select sum(qty_total) as count_product from inventory_product where warehouse_code = '" & warehouse_code & "' and product_code = '" & product_code & "' order by warehouse_code asc "
                            command_count_product = New MySqlCommand(commandsql_where_and, conn2)
                            reader_count_product = command_count_product.ExecuteReader
                            While reader_count_product.Read
                                total_qty = reader_count_product.GetString("count_product")
                            End While
                            reader_count_product.Close()
                            command_count_product.Dispose()

                            ' The row is added only after all the sums are known, and the codes
                            ' are read again from the still-open outer reader; the names come from
                            ' warehouse_detail and product_detail, as in execute_commandsql.
                            item = ListView1.Items.Add(reader_product_code.GetString("warehouse_code"))

                            isi = warehouse_detail(reader_product_code.GetString("warehouse_code"))

                            item.SubItems.Add(Split(isi, "|")(1))

                            item.SubItems.Add(reader_product_code.GetString("product_code"))

                            isi = product_detail(reader_product_code.GetString("product_code"))

                            item.SubItems.Add(Split(isi, "|")(1))

                            ' Columns 4 to 10 take purchases, purchase returns, other in, other
                            ' out, sales, credit notes and the stored total, matching the headers
                            ' built by DataGrid_datafield.
                            item.SubItems.Add(jumlah_pembelian)
                            item.SubItems.Add(jumlah_retur_beli)
                            item.SubItems.Add(jumlah_in)
                            item.SubItems.Add(jumlah_out)
                            item.SubItems.Add(product_production)
                            item.SubItems.Add(cn)
                            item.SubItems.Add(total_qty)
                            If jumlah_ Mod 2 = 0 Then
                                ListView1.Items(jumlah_).BackColor = Color.FromArgb(223, 237, 254)
                            Else
                                ListView1.Items(jumlah_).BackColor = Color.White
                            End If
                            jumlah_ += 1
                            ' conn2 is closed after each stock row and reopened at the top of the
                            ' next one.
                            conn2.Close()
                        End While
                        reader_product_code.Close()
                        command_product_code.Dispose()
                        conn.Close()

                    End If
                ElseIf DateTimePicker1.Checked = False And DateTimePicker2.Checked = False Then
                    ' Without dates, the search falls back to paging: the filtered query replaces
                    ' commandsql_umum, so the navigation buttons keep the filter.
                    commandsql_umum = "select * from inventory_product where warehouse_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by warehouse_code asc "
                    commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                    If execute_commandsql(commandsql, "select", "") = "done" Then

                    Else
                    End If
                    ' The matching count query is stored for later page changes; its order by does
                    ' not change the count.
                    commandsql_umumqount = "select count(*) from inventory_product where warehouse_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by warehouse_code asc "
                    execute_commandsql(commandsql_umumqount, "navigasi", "")


                Else
                    ' A range with only one picker checked is refused, since the period needs both
                    ' ends.
                    MsgBox("Please Check Date Period", MsgBoxStyle.Information, "Information")
                    Exit Sub
                End If
        End Select
        autorisasi_user()
    End Sub


    ''' <summary>
    ''' Prints the report. With both dates checked it repeats the period calculation of cari_Click,
    ''' derives the total from the movements, copies the grid into inventory_product_tampung and
    ''' prints report_inventory_product2_cetak.rpt. With neither checked it shows the first filtered
    ''' page and prints report_inventory_product_cetak.rpt.
    ''' </summary>
    Private Sub cetak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cetak.Click
        Dim command_khusus As MySqlCommand
        Dim reader_khusus As MySqlDataReader

        Dim cs As String
        Dim isi As String

        Dim string_khusus As String
        string_khusus = ""
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        limit_awal = 0
        Dim commandsql_umum2 As String = ""
        Dim commandsql_where_and As String = ""
        Dim i_temp As Integer = 0
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()
        Dim command_product_code As MySqlCommand
        Dim reader_product_code As MySqlDataReader
        Dim command_warehouse_code As MySqlCommand
        Dim reader_warehouse_code As MySqlDataReader
        Dim jumlah_ As Integer
        Dim command_count_product As MySqlCommand
        Dim reader_count_product As MySqlDataReader
        Dim temp_count, count_Data As Integer
        Select Case ComboBox14.Text
            Case "Warehouse Code"
                If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
                    ListView1.Items.Clear()

                    ' Same date check as in cari_Click: a later start date on a different day
                    ' stops the print.
                    If Not DateTimePicker1.Value = DateTimePicker2.Value Then
                        If DateTimePicker1.Value > DateTimePicker2.Value Then
                            If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                            Else
                                MsgBox("Please Check Deli Date Period (The first date is greater than the second date)", MsgBoxStyle.Information, "Information")
                                Exit Sub
                            End If
                        End If
                    End If
                    Dim commandsql_count, commandsql As String
                    commandsql_count = "select count(*) from inventory_product where warehouse_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' "
                    ' As in cari_Click, the calculation runs only when the filtered count is
                    ' non-zero; the report dialog below opens either way.
                    If Val(execute_commandsql(commandsql_count, "count", "")) <> 0 Then
                        If conn.State = ConnectionState.Open Then

                        Else
                            conn.Open()
                        End If

                        Dim product_code, warehouse_code As String
                        product_code = ""
                        warehouse_code = ""
                        isi = ""
                        ' Every matching row is read without LIMIT, so the printed report covers
                        ' all matches, not just one page.
                        commandsql = "select *from inventory_product where warehouse_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by warehouse_code asc"
                        command_product_code = New MySqlCommand(commandsql, conn)
                        reader_product_code = command_product_code.ExecuteReader
                        jumlah_ = 0
                        While reader_product_code.Read
                            ' VB keeps the value of a variable declared inside a loop between
                            ' iterations when it has no initializer, so the explicit resets below
                            ' stop one row's sums from carrying into the next.
                            Dim jumlah_product_production, jumlah_credit_notes, jumlah_pembelian, jumlah_retur_beli, jumlah_in_lain, jumlah_out_lain As Integer
                            product_code = MySqlHelper.EscapeString(reader_product_code.GetString("product_code"))
                            warehouse_code = MySqlHelper.EscapeString(reader_product_code.GetString("warehouse_code"))
                            jumlah_pembelian = 0
                            jumlah_retur_beli = 0
                            jumlah_in_lain = 0
                            jumlah_out_lain = 0
                            jumlah_product_production = 0
                            jumlah_credit_notes = 0
                            If conn2.State = ConnectionState.Open Then

                            Else
                                conn2.Open()
                            End If
                            ' The six sum queries below match those in cari_Click: sales by
                            ' deli_date, credit notes by credit_note_date, and the four inventory
                            ' transaction types by document_date, each limited to status '1', this
                            ' warehouse and this product.
                            string_khusus = ""
                            If string_khusus = "" Then
                                string_khusus = string_khusus & " deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                string_khusus = string_khusus & " and deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If

                            If string_khusus = "" Then
                                string_khusus = " status_actual_of_sales = '1'"
                            Else
                                string_khusus = string_khusus & " and status_actual_of_sales = '1'"
                            End If

                            If string_khusus = "" Then
                                string_khusus = " warehouse_code = '" & warehouse_code & "%'"
                            Else
                                string_khusus = string_khusus & " and warehouse_code = '" & warehouse_code & "'"
                            End If
                            If Not string_khusus = "" Then
                                string_khusus = " where a.nomor_sales_order = b.nomor and " & string_khusus
                            Else
                                string_khusus = " where a.nomor_sales_order = b.nomor " & string_khusus
                            End If
                            commandsql_where_and = "select sum(quantity) as count_product from entry_actual_of_sales a, entry_actual_of_sales_item b " & string_khusus & " and b.product_code = '" & product_code & "'  group by b.product_code "

                            command_count_product = New MySqlCommand(commandsql_where_and, conn2)
                            reader_count_product = command_count_product.ExecuteReader
                            While reader_count_product.Read
                                jumlah_product_production = reader_count_product.GetString("count_product")
                            End While
                            reader_count_product.Close()
                            command_count_product.Dispose()
                            string_khusus = ""
                            If string_khusus = "" Then
                                string_khusus = string_khusus & " credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                string_khusus = string_khusus & " and credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If


                            If string_khusus = "" Then
                                string_khusus = " status = '1'"
                            Else
                                string_khusus = string_khusus & " and status = '1'"
                            End If

                            If string_khusus = "" Then
                                string_khusus = " warehouse_code = '" & warehouse_code & "%'"
                            Else
                                string_khusus = string_khusus & " and warehouse_code = '" & warehouse_code & "'"
                            End If
                            If Not string_khusus = "" Then
                                string_khusus = " where a.nomor = b.nomor and " & string_khusus
                            Else
                                string_khusus = " where a.nomor = b.nomor " & string_khusus
                            End If
                            commandsql_where_and = "select sum(quantity) as count_product from entry_credit_notes a, entry_credit_notes_item b " & string_khusus & " and b.product_code = '" & product_code & "'  group by b.product_code "

                            command_count_product = New MySqlCommand(commandsql_where_and, conn2)
                            reader_count_product = command_count_product.ExecuteReader
                            While reader_count_product.Read
                                jumlah_credit_notes = reader_count_product.GetString("count_product")
                            End While
                            reader_count_product.Close()
                            command_count_product.Dispose()

                            string_khusus = ""
                            If string_khusus = "" Then
                                string_khusus = string_khusus & " document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                string_khusus = string_khusus & " and document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If


                            If string_khusus = "" Then
                                string_khusus = " status = '1'"
                            Else
                                string_khusus = string_khusus & " and status = '1'"
                            End If

                            If string_khusus = "" Then
                                string_khusus = " warehouse_code = '" & warehouse_code & "%'"
                            Else
                                string_khusus = string_khusus & " and warehouse_code = '" & warehouse_code & "'"
                            End If
                            If Not string_khusus = "" Then
                                string_khusus = " where a.no_document = b.no_document and " & string_khusus
                            Else
                                string_khusus = " where a.no_document = b.no_document " & string_khusus
                            End If
                            commandsql_where_and = "select sum(quantity) as count_product from entry_inventory_transactions a, entry_inventory_transactions_item b " & string_khusus & " and b.product_code = '" & product_code & "' and type_of_document = 'pembelian' group by b.product_code "

                            command_count_product = New MySqlCommand(commandsql_where_and, conn2)
                            reader_count_product = command_count_product.ExecuteReader
                            While reader_count_product.Read
                                jumlah_pembelian = reader_count_product.GetString("count_product")
                            End While
                            reader_count_product.Close()
                            command_count_product.Dispose()


                            string_khusus = ""
                            If string_khusus = "" Then
                                string_khusus = string_khusus & " document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                string_khusus = string_khusus & " and document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If


                            If string_khusus = "" Then
                                string_khusus = " status = '1'"
                            Else
                                string_khusus = string_khusus & " and status = '1'"
                            End If

                            If string_khusus = "" Then
                                string_khusus = " warehouse_code = '" & warehouse_code & "%'"
                            Else
                                string_khusus = string_khusus & " and warehouse_code = '" & warehouse_code & "'"
                            End If
                            If Not string_khusus = "" Then
                                string_khusus = " where a.no_document = b.no_document and " & string_khusus
                            Else
                                string_khusus = " where a.no_document = b.no_document " & string_khusus
                            End If
                            commandsql_where_and = "select sum(quantity) as count_product from entry_inventory_transactions a, entry_inventory_transactions_item b " & string_khusus & " and b.product_code = '" & product_code & "' and type_of_document = 'retur beli' group by b.product_code "

                            command_count_product = New MySqlCommand(commandsql_where_and, conn2)
                            reader_count_product = command_count_product.ExecuteReader
                            While reader_count_product.Read
                                jumlah_retur_beli = reader_count_product.GetString("count_product")
                            End While
                            reader_count_product.Close()
                            command_count_product.Dispose()

                            string_khusus = ""
                            If string_khusus = "" Then
                                string_khusus = string_khusus & " document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                string_khusus = string_khusus & " and document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If


                            If string_khusus = "" Then
                                string_khusus = " status = '1'"
                            Else
                                string_khusus = string_khusus & " and status = '1'"
                            End If

                            If string_khusus = "" Then
                                string_khusus = " warehouse_code = '" & warehouse_code & "%'"
                            Else
                                string_khusus = string_khusus & " and warehouse_code = '" & warehouse_code & "'"
                            End If
                            If Not string_khusus = "" Then
                                string_khusus = " where a.no_document = b.no_document and " & string_khusus
                            Else
                                string_khusus = " where a.no_document = b.no_document " & string_khusus
                            End If
                            commandsql_where_and = "select sum(quantity) as count_product from entry_inventory_transactions a, entry_inventory_transactions_item b " & string_khusus & " and b.product_code = '" & product_code & "' and type_of_document = 'In lain2' group by b.product_code "

                            command_count_product = New MySqlCommand(commandsql_where_and, conn2)
                            reader_count_product = command_count_product.ExecuteReader
                            While reader_count_product.Read
                                jumlah_in_lain = reader_count_product.GetString("count_product")
                            End While
                            reader_count_product.Close()
                            command_count_product.Dispose()

                            string_khusus = ""
                            If string_khusus = "" Then
                                string_khusus = string_khusus & " document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                string_khusus = string_khusus & " and document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If


                            If string_khusus = "" Then
                                string_khusus = " status = '1'"
                            Else
                                string_khusus = string_khusus & " and status = '1'"
                            End If

                            If string_khusus = "" Then
                                string_khusus = " warehouse_code = '" & warehouse_code & "%'"
                            Else
                                string_khusus = string_khusus & " and warehouse_code = '" & warehouse_code & "'"
                            End If
                            If Not string_khusus = "" Then
                                string_khusus = " where a.no_document = b.no_document and " & string_khusus
                            Else
                                string_khusus = " where a.no_document = b.no_document " & string_khusus
                            End If

                            commandsql_where_and = "select sum(quantity) as count_product from entry_inventory_transactions a, entry_inventory_transactions_item b " & string_khusus & " and b.product_code = '" & product_code & "' and type_of_document = 'Out lain2' group by b.product_code "

                            command_count_product = New MySqlCommand(commandsql_where_and, conn2)
                            reader_count_product = command_count_product.ExecuteReader
                            While reader_count_product.Read
                                jumlah_out_lain = reader_count_product.GetString("count_product")
                            End While
                            reader_count_product.Close()
                            command_count_product.Dispose()

                            item = ListView1.Items.Add(reader_product_code.GetString("warehouse_code"))

                            isi = warehouse_detail(reader_product_code.GetString("warehouse_code"))

                            item.SubItems.Add(Split(isi, "|")(1))

                            item.SubItems.Add(reader_product_code.GetString("product_code"))

                            isi = product_detail(reader_product_code.GetString("product_code"))

                            item.SubItems.Add(Split(isi, "|")(1))

                            item.SubItems.Add(jumlah_pembelian)
                            item.SubItems.Add(jumlah_retur_beli)
                            item.SubItems.Add(jumlah_in_lain)
                            item.SubItems.Add(jumlah_out_lain)
                            item.SubItems.Add(jumlah_product_production)
                            item.SubItems.Add(jumlah_credit_notes)
                            ' The total is derived from the period movements rather than read from
                            ' inventory_product: purchases + other in + credit notes - (purchase
                            ' returns + other out + sales). For example, 50 + 5 + 2 - (3 + 4 + 30)
                            ' gives 20.
                            item.SubItems.Add(jumlah_pembelian + jumlah_in_lain + jumlah_credit_notes - (jumlah_retur_beli + jumlah_out_lain + jumlah_product_production))
                            If jumlah_ Mod 2 = 0 Then
                                ListView1.Items(jumlah_).BackColor = Color.FromArgb(223, 237, 254)
                            Else
                                ListView1.Items(jumlah_).BackColor = Color.White
                            End If
                            jumlah_ += 1
                            conn2.Close()
                        End While
                        reader_product_code.Close()
                        command_product_code.Dispose()

                        ' The holding table is emptied before it is refilled, so the report sees
                        ' only this run's rows. The reader on conn was closed just above, which
                        ' lets conn run this statement.
                        commandsql = "truncate inventory_product_tampung"
                        command_product_code = New MySqlCommand(commandsql, conn)
                        reader_product_code = command_product_code.ExecuteReader
                        reader_product_code.Close()
                        command_product_code.Dispose()

                        ' Copies each grid row back into the table by column index: Text is the
                        ' warehouse code, sub-item 2 the product code, 10 the total, and 4 to 9
                        ' the movements. The column order in DataGrid_datafield must therefore
                        ' stay in step, and the quantities go in as quoted text.
                        For i_temp = 0 To ListView1.Items.Count - 1
                            commandsql = "insert into inventory_product_tampung (warehouse_code,product_code,qty_total,qty_pembelian,qty_retur_beli,qty_in_lain2,qty_out_lain2,qty_penjualan,qty_cn) values ('" & MySqlHelper.EscapeString(ListView1.Items(i_temp).Text) & "', '" & MySqlHelper.EscapeString(ListView1.Items(i_temp).SubItems.Item(2).Text) & "','" & ListView1.Items(i_temp).SubItems.Item(10).Text & "','" & ListView1.Items(i_temp).SubItems.Item(4).Text & "','" & ListView1.Items(i_temp).SubItems.Item(5).Text & "','" & ListView1.Items(i_temp).SubItems.Item(6).Text & "','" & ListView1.Items(i_temp).SubItems.Item(7).Text & "','" & ListView1.Items(i_temp).SubItems.Item(8).Text & "','" & ListView1.Items(i_temp).SubItems.Item(9).Text & "')"
                            command_product_code = New MySqlCommand(commandsql, conn)
                            reader_product_code = command_product_code.ExecuteReader
                            reader_product_code.Close()
                            command_product_code.Dispose()
                        Next
                        conn.Close()
                    End If
                    ' The report filter uses * as the wildcard where the SQL uses %. Apostrophes
                    ' are doubled and pipes become ? so the text cannot split the pipe-separated
                    ' Tag built next.
                    commandsql_umum2 = "{inventory_product_tampung.warehouse_code} like '*" & TextBox33.Text.Replace("'", "''").Replace("|", "?") & "*' "
                    ' form_cetak gets its job from Tag as pipe-separated fields: the title, the
                    ' report file under App_Path(), the filter, a numeric field and, here, the
                    ' date range as short date strings.
                    form_cetak.Tag = "Print Of Report Inventory Product|" & App_Path() & "report_inventory_product2_cetak.rpt|" & commandsql_umum2 & "|4|" & DateTimePicker1.Value.ToShortDateString & " - " & DateTimePicker2.Value.ToShortDateString
                    form_cetak.ShowDialog()
                ElseIf DateTimePicker1.Checked = False And DateTimePicker2.Checked = False Then
                    ' Without dates, the list shows the first filtered page and the report reads
                    ' inventory_product directly, so no holding table is filled.
                    commandsql_umum = "select * from inventory_product where warehouse_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by warehouse_code asc "
                    Dim commandsql As String
                    commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                    If execute_commandsql(commandsql, "select", "") = "done" Then
                        ' The filter is set only when the page query succeeded; otherwise it stays
                        ' empty.
                        commandsql_umum2 = "{inventory_product.warehouse_code} like '*" & TextBox33.Text.Replace("'", "''").Replace("|", "?") & "*' "
                    End If
                    commandsql_umumqount = "select count(*) from inventory_product where warehouse_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by warehouse_code asc "
                    execute_commandsql(commandsql_umumqount, "navigasi", "")
                    ' Tag for the undated report; the trailing date field is left empty.
                    form_cetak.Tag = "Print Of Report Inventory Product|" & App_Path() & "report_inventory_product_cetak.rpt|" & commandsql_umum2 & "|1|"
                    form_cetak.ShowDialog()

                Else
                    MsgBox("Please Check Date Period", MsgBoxStyle.Information, "Information")
                    Exit Sub
                End If
        End Select
        autorisasi_user()

    End Sub



    ''' <summary>
    ''' Sorts ListView1 by the clicked column through ListViewComparer and marks the header "&gt; "
    ''' for ascending or "&lt; " for descending.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        Dim new_sorting_column As ColumnHeader = ListView1.Columns(e.Column)
        Dim sort_order As System.Windows.Forms.SortOrder
        If m_SortingColumn Is Nothing Then
            sort_order = SortOrder.Ascending
        Else
            ' Clicking the marked column again flips the order only if it was ascending, so
            ' repeated clicks on one header go ascending, descending, ascending; a different
            ' column always starts ascending.
            If new_sorting_column.Equals(m_SortingColumn) Then
                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                sort_order = SortOrder.Ascending
            End If

            ' The old header loses its two-character marker before the new one gets its own; this
            ' relies on each marked header carrying a prefix, which this handler adds on every
            ' click.
            m_SortingColumn.Text = _
                m_SortingColumn.Text.Substring(2)
        End If
        m_SortingColumn = new_sorting_column
        Dim numItems As Integer
        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = _
                "> " & m_SortingColumn.Text
        Else

            m_SortingColumn.Text = _
                "< " & m_SortingColumn.Text
        End If
        ' The comparer receives the column index and the chosen order; a new one is assigned on
        ' each click.
        ListView1.ListViewItemSorter = New _
            ListViewComparer(e.Column, _
            sort_order)
        ListView1.Sort()
        ' Sorting moves rows, so the stripes are repainted according to the new positions.
        ListView1.BackColor = Color.White
        For numItems = 0 To ListView1.Items.Count - 1
            If numItems Mod 2 = 0 Then
                ListView1.Items(numItems).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items(numItems).BackColor = Color.White
            End If
        Next numItems
    End Sub

    ''' <summary>
    ''' Rebuilds the columns so their percentage widths follow the new form size; the rows stay, but
    ''' any sort marker in a header's text is lost with the old columns.
    ''' </summary>
    Private Sub transaksi_inventory_product_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Enter runs the undated warehouse-code search with fresh paging and ignores the date pickers;
    ''' an apostrophe keystroke is refused with a beep.
    ''' </summary>
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        If e.KeyChar = Chr(13) Then
            Dim commandsql As String
            Dim string_khusus As String
            string_khusus = ""
            conn.Close()
            ListView1.Clear()
            DataGrid_datafield()
            ' Paging restarts at offset 0 for the new filter.
            limit_awal = 0
            limit_akhir = interval
            Select Case ComboBox14.Text
                Case "Warehouse Code"
                    ' Same filtered page and count queries as the undated branch of cari_Click,
                    ' stored in commandsql_umum and commandsql_umumqount for the navigation
                    ' buttons.
                    commandsql_umum = "select * from inventory_product where warehouse_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%'  " & _
                    " order by warehouse_code asc "

                    commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                    If execute_commandsql(commandsql, "select", "") = "done" Then

                    Else
                    End If
                    commandsql_umumqount = "select count(*) from inventory_product where warehouse_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & _
                        " order by warehouse_code asc "

                    execute_commandsql(commandsql_umumqount, "navigasi", "")
                Case Else
            End Select
            autorisasi_user()
        Else
            ' Typed apostrophes are blocked as they are entered; text that reaches the box another
            ' way is still escaped by MySqlHelper.EscapeString in the queries.
            If e.KeyChar = "'" Then
                Beep()
                e.KeyChar = ""
            End If
        End If
    End Sub


End Class
