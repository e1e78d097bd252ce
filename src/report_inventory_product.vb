' Shows one row per warehouse and product from inventory_product in ListView1, and prints that
' list through form_cetak. Without a date period the list is paged. Each handler stores a base
' query in commandsql_umum and a count query in commandsql_umumqount. execute_commandsql then
' fills the list and sets the page label and the first/previous/next/last buttons from the shared
' limit_awal, limit_akhir and jumlah_record. With both date pickers checked, the search and print
' handlers instead list every matching row and, for each one, sum sales, credit-note and
' inventory-transaction quantities inside the period on the second connection conn2. Printing with
' a period first copies the list into inventory_product_tampung, which the report then reads.
Imports MySql.Data.MySqlClient
Public Class report_inventory_product
    ''' <summary>
    ''' The row currently being built. execute_commandsql, cari_Click and cetak_Click each add a new
    ''' item here and then append ten sub-items to it. A row is complete only after all eleven
    ''' columns that DataGrid_datafield defines have been added.
    ''' </summary>
    Dim item As ListViewItem
    Dim button As Byte
    Dim button_foto As Byte
    Dim id As String
    Dim cek_valid As Boolean

    'login database

    Function konek_database() As Boolean
        ' Reads the connection settings from vndlnx.dll as a "|"-separated string. Fields 1 to 4
        ' go to connect_database1 in the order server, username, password, port. Field 0 is not
        ' passed. Returns False when the file is missing, when baca_file_koneksi reports "rusak",
        ' or when the connection fails.
        Dim port, password, username, server As String
        'jika file ada
        If cek_file_koneksi("vndlnx.dll") Then
            'jika file rusak
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                ' The damage check runs before any Split, so a file reported as "rusak" returns
                ' False instead of being parsed.
                konek_database = False
            Else
                'membaca data user dari file data
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                ' Each field re-reads the file through baca_file_koneksi. If the text has fewer
                ' than five "|"-separated fields, the index raises an exception instead of
                ' returning False.
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                'koneksi database
                If connect_database1(server, username, password, port) Then
                    'jika berhasil koneksi
                    konek_database = True
                Else
                    'gagal koneksi
                    konek_database = False
                End If
            End If
        Else
            konek_database = False
        End If
    End Function

    ''' <summary>
    ''' Reads the first "|"-separated field of Menu_Utama.ButtonItem94.Tag. Exactly "0" disables the
    ''' print button and any other value enables it. It returns True in both cases. Load, the
    ''' search, the print and the Enter handlers call it at their end, so the button state is
    ''' reapplied after each rebuild of the list.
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
    ''' Rebuilds ListView1's eleven columns from scratch in detail view, with full-row selection and
    ''' grid lines. Widths are percentages of the list width through pengaturan: 10 + 14 + 10 + 15
    ''' plus seven quantity columns at 7, which is 98% in all. Clearing the columns leaves the items
    ''' in place. The column order defined here is what every row-filling loop and the print copy
    ''' depend on: names at sub-item indexes 1 and 3, quantities at 4 to 10.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        Dim kolom_header As New ColumnHeader()
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True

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

        ' Clickable headers are what raise ListView1_ColumnClick, which sorts the rows.
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable


    End Function

    ''' <summary>
    ''' Converts a percentage into pixels of ListView1's current width, truncated by Int. With a
    ''' width of 900, persen 7 gives Int(6300 / 100) = 63 and persen 15 gives 135.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        pengaturan = Int((ListView1.Width * persen) / 100)
    End Function

    ''' <summary>
    ''' Paging state shared by execute_commandsql and the four navigation buttons. limit_awal is the
    ''' zero-based offset of the first row on the page. limit_akhir is the position just after the
    ''' page's last row. jumlah_record is the last total read by the "count" or "navigasi" mode.
    ''' </summary>
    Dim limit_awal As Integer = 0
    Dim limit_akhir As Integer = 1
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size. It is the LIMIT row count for most paged queries and the step by which the
    ''' buttons move limit_awal and limit_akhir.
    ''' </summary>
    Dim interval As Integer = 100

    ''' <summary>
    ''' Runs one SQL statement on conn after reconnecting through konek_database. jenis_query picks
    ''' the mode. "select" refills ListView1 from inventory_product rows, "count" stores and returns
    ''' a scalar, "navigasi" stores a count and updates the page controls, and any other value just
    ''' executes. It returns "done" or the count text. It returns "fail" when konek_database fails;
    ''' then nothing runs and the list and paging state stay as they were. conn and conn2 are both
    ''' closed before a successful call returns, so a caller that needs conn afterwards has to open
    ''' it again.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim isi As String = ""
        Dim command As MySqlCommand
        Dim reader As MySqlDataReader
        Dim iterasi As Integer
        execute_commandsql = ""
        ' Closed first because calling Open on a connection that is already open raises an
        ' exception; an earlier caller may have left conn open.
        conn.Close()

        If konek_database() Then
            conn.Open()
            command = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ' Only the current page is shown. Because the list is emptied here,
                    ' Items(iterasi) below is always the row that was just added.
                    ListView1.Items.Clear()
                    reader = command.ExecuteReader
                    iterasi = 0
                    While reader.Read = True
                        ' The query has to return warehouse_code, product_code and the seven qty_
                        ' columns. The name columns take the second "|" field of the strings
                        ' returned by warehouse_detail and product_detail.
                        item = ListView1.Items.Add(reader.GetString("warehouse_code"))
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
                        ' Even rows get a light blue background and odd rows get white, counting
                        ' from 0 on every fill. ListView1_ColumnClick reapplies the same striping
                        ' after a sort moves the rows.
                        If iterasi Mod 2 = 0 Then
                            ListView1.Items(iterasi).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(iterasi).BackColor = Color.White
                        End If
                        iterasi = iterasi + 1
                    End While
                    reader.Close()
                    command.Dispose()
                    ' Returned even when the query matched no rows; callers only test for "done".
                    execute_commandsql = "done"
                Case "count"
                    ' This also overwrites the shared jumlah_record, so a count used only as a
                    ' search check changes the total that next1 and last1 work from. Str puts a
                    ' leading space before a non-negative number, so 250 becomes " 250"; Val in
                    ' the callers still reads it as 250.
                    jumlah_record = command.ExecuteScalar
                    execute_commandsql = Str(jumlah_record)
                    command.Dispose()
                Case "navigasi"
                    ' The label reads "first - last dari total", where first is limit_awal + 1.
                    ' Example with 250 rows and pages of 100: at 0/100 the last branch shows "1 -
                    ' 100 dari 250" with only next and last enabled. After next1 (100/200) it
                    ' shows "101 - 200 dari 250" with all four enabled. After another next1
                    ' (200/250) the third branch shows "201 - 250 dari 250" with only first and
                    ' previous enabled.
                    jumlah_record = command.ExecuteScalar
                    ' The offset is at or past the total. This includes an empty result, where 0
                    ' <= 0 gives the label "0 - 0 dari 0" and every button is disabled.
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

                        If limit_awal = 0 Then 'jika paling depan
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        ElseIf jumlah_record = limit_akhir Then 'jika paling akhir
                            first1.Enabled = True
                            previous1.Enabled = True
                            next1.Enabled = False
                            last1.Enabled = False
                        Else
                            ' Not on the first page and not ending exactly at limit_akhir: the
                            ' backward buttons are on and the forward buttons are off.
                            first1.Enabled = True
                            previous1.Enabled = True
                            next1.Enabled = False
                            last1.Enabled = False
                        End If
                    ElseIf jumlah_record > limit_akhir Then
                        ' More rows follow this page, so the label ends at limit_akhir instead of
                        ' the total.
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
                            ' A middle page, so all four buttons are enabled.
                            first1.Enabled = True
                            previous1.Enabled = True
                            next1.Enabled = True
                            last1.Enabled = True
                        End If
                    End If
                    command.Dispose()
                    execute_commandsql = "done"
                Case Else
                    ' Other modes run the statement only for its effect; the reader is opened and
                    ' closed without reading any row.
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()
                    execute_commandsql = "done"
            End Select
            ' conn2 is closed here too, because the dated loops in the search and print handlers
            ' use it.
            conn.Close()
            conn2.Close()
        Else
            execute_commandsql = "fail"
        End If
    End Function
    
   
    ''' <summary>
    ''' Resets Tag and KeyPreview to the same values Load gives them.
    ''' </summary>
    Private Sub transaksi_inventory_product_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Tag = ""
        Me.KeyPreview = False
    End Sub

    ''' <summary>
    ''' With KeyPreview False, this form-level handler only receives keys while the form itself has
    ''' focus, not while a child control has it. Escape then closes the form.
    ''' </summary>
    Private Sub transaksi_inventory_product_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Sets a fixed size, builds the columns and shows the first page of all inventory_product rows
    ''' ordered by warehouse_code. The base query and count query stored here are what the paging
    ''' buttons reuse until a search replaces them.
    ''' </summary>
    Private Sub inventory_product_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim commandsql As String
        With Me
            .Height = 660
            .Width = 962
        End With
        ' Selects the only search field that the search, print and Enter handlers act on.
        ComboBox14.Text = "Warehouse Code"
        button = 10

        DataGrid_datafield()

        limit_awal = 0
        limit_akhir = interval
        commandsql_umum = "select * from inventory_product order by warehouse_code asc"


        Me.Tag = ""
        Me.KeyPreview = False
        ' First page: offset 0 and at most interval (100) rows.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

        ' The page label and buttons are set only when the listing succeeded. On "fail" they keep
        ' their designer state and commandsql_umumqount stays unset.
        If execute_commandsql(commandsql, "select", "") = "done" Then
            commandsql_umumqount = "select count(*) from inventory_product"
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
        End If

        ' Applied after the listing so that the print button follows the menu Tag.
        autorisasi_user()

        ' Written whether or not the listing succeeded.
        logging("Open form of report inventory product")
    End Sub

    ''' <summary>
    ''' The current listing query without LIMIT, and below it the count query that matches it. Load,
    ''' the undated search and print branches and the Enter key set both. first1, last1, previous1
    ''' and next1 read them, so paging always follows the last undated filter.
    ''' </summary>
    Dim commandsql_umum As String
    Dim commandsql_umumqount As String

    ''' <summary>
    ''' Returns to offset 0. The LIMIT row count here is limit_akhir, which has just been set equal
    ''' to interval.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        Dim commandsql As String
        limit_awal = 0
        limit_akhir = interval
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Moves to the page that holds the last row. The offset is the largest multiple of interval
    ''' below jumlah_record. With 250 rows it is (250 - 1) - (249 Mod 100) = 249 - 49 = 200. With
    ''' 200 rows it is 199 - 99 = 100. With 100 rows or fewer it is 0.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        Dim commandsql As String
        ' Works from jumlah_record as left by the most recent "count" or "navigasi" call.
        If jumlah_record - interval > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        ' limit_akhir is clamped to the total so that navigasi treats this as the final page.
        ' MySQL reads the second LIMIT value as a row count, so "limit 200,250" returns only the
        ' 50 rows that remain.
        limit_akhir = jumlah_record
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps one page back. An offset that would go negative is pinned to the first page. Example:
    ''' 200/250 becomes 100/200.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        Dim commandsql As String
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If

        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps one page forward. If a full page fits, both limits move by interval, so 0/100 becomes
    ''' 100/200. Otherwise limit_akhir is clamped to the total and limit_awal still advances, so
    ''' with 250 rows 100/200 becomes 200/250.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        Dim commandsql As String
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If

        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Searches inventory_product for the text in TextBox33 as a substring of warehouse_code. With
    ''' neither date picker checked it shows the paged listing. With both checked it lists every
    ''' matching row at once, with quantities summed over the period. With only one checked it shows
    ''' a message and stops before autorisasi_user.
    ''' </summary>
    Private Sub cari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cari.Click
        Dim commandsql1 As String = ""

        ' A search always restarts at the first page.
        limit_awal = 0
        limit_akhir = interval


        conn.Close()
        Dim reader As MySqlDataReader
        Dim commandcari As MySqlCommand
        Dim jumlah As String

        Dim reader_temp2, reader_temp1, reader_temp3, reader_temp4, reader_temp5 As MySqlDataReader
        Dim command_temp2, command_temp1, command_temp3, command_temp4, command_temp5 As MySqlCommand

        Dim pembelian_qty, retur_beli_qty, in_lain2_qty, out_lain2_qty, sold_out_qty As Integer
        Dim cn_qty, total_qty As Integer
        Dim kost_pembelian, kost_retur_beli, kost_in_lain2, kost_out_lain2, kost_sold_out, kost_cn_qty, kost_total As Double

        Dim sisa_saldo, kost_sisa_saldo As Double
        Dim qty_persediaan, kost_persediaan As Double
        Dim total_hpp, kost_total_hpp As Double


        limit_awal = 0
        conn.Close()
        ' ListView1.Clear removes columns as well as items, which is why the columns are rebuilt
        ' right after.
        ListView1.Clear()
        DataGrid_datafield()
        limit_awal = 0
        limit_akhir = interval
        ' Only "Warehouse Code" and "" are handled. Any other text skips the search and goes
        ' straight to autorisasi_user.
        Select Case ComboBox14.Text
            Case "Warehouse Code"
                If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
                    ListView1.Items.Clear()

                    ' Equal values pass. A first date later than the second passes only when both
                    ' show the same short date, for example the same day at 14:00 and at 09:00.
                    ' Any other reversed period shows the message and exits.
                    If DateTimePicker1.Value = DateTimePicker2.Value Then

                    Else
                        If DateTimePicker1.Value > DateTimePicker2.Value Then
                            If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                            Else
                                MsgBox("Please Check Deli Date Period (The first date is greater than the second date)", MsgBoxStyle.Information, "Information")
                                Exit Sub
                            End If
                        End If
                    End If

                    ' A pre-check: when no warehouse_code matches, the dated listing is skipped
                    ' and the list stays empty. The call also replaces jumlah_record and closes
                    ' conn.
                    jumlah = "select count(*) from inventory_product where warehouse_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' "

                    If Val(execute_commandsql(jumlah, "count", "")) <> 0 Then
                        ' Reopened because execute_commandsql closed conn on its way out.
                        If Not conn.State = ConnectionState.Open Then
                            conn.Open()
                        End If
                        Dim product_code, warehouse_code, commandsql_cari As String
                        Dim reader_product_code, reader_warehouse_code As MySqlDataReader
                        Dim command_product_code, command_warehouse_code As MySqlCommand

                        product_code = ""
                        warehouse_code = ""
                        commandsql_cari = ""
                        ' Not paged: every matching row is read, ordered by warehouse and then
                        ' product. This reader stays open on conn for the whole loop. A
                        ' MySqlConnection allows only one open reader at a time, so the per-row
                        ' sums run on conn2.
                        commandsql_cari = "select *from inventory_product where warehouse_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by warehouse_code, product_code asc"
                        command_product_code = New MySqlCommand(commandsql_cari, conn)
                        reader_product_code = command_product_code.ExecuteReader()

                        Dim iterasi As Integer
                        iterasi = 0
                        While reader_product_code.Read = True
                            product_code = reader_product_code.GetString("product_code")
                            warehouse_code = reader_product_code.GetString("warehouse_code")

                            'reset variable 
                            pembelian_qty = 0
                            ' Reset for each row so that a movement with no match shows 0. A
                            ' grouped sum with no matching rows returns no row at all, so its
                            ' While loop never assigns.
                            retur_beli_qty = 0
                            in_lain2_qty = 0
                            out_lain2_qty = 0
                            sold_out_qty = 0
                            cn_qty = 0
                            total_qty = 0

                            ' conn2 is closed at the end of each row and reopened here for the
                            ' next one.
                            If conn2.State <> ConnectionState.Open Then
                                conn2.Open()
                            End If

                            ' Because commandsql1 is emptied here, the first If takes its
                            ' empty-string branch and every later If takes its "and" branch.
                            ' Warehouse matching is therefore plain equality. Result: " where
                            ' a.nomor_sales_order = b.nomor and deli_date >= 'from' and deli_date
                            ' <= 'to' and status_actual_of_sales = '1' and warehouse_code = 'W'".
                            ' Both dates are inclusive and use .Date, which drops the time part.
                            commandsql1 = ""
                            If commandsql1 = "" Then
                                commandsql1 &= " deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                commandsql1 &= " and deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If

                            If commandsql1 = "" Then
                                commandsql1 &= " status_actual_of_sales = '1'"
                            Else
                                commandsql1 &= " and status_actual_of_sales = '1'"
                            End If
                            If commandsql1 = "" Then
                                commandsql1 &= " warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "%'"
                            Else
                                commandsql1 &= " and warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "'"
                            End If

                            If commandsql1 <> "" Then
                                commandsql1 = " where a.nomor_sales_order = b.nomor and " & commandsql1
                            Else
                                commandsql1 = " where a.nomor_sales_order = b.nomor " & commandsql1
                            End If


                            Dim commandsql5 As String
                            Dim the_nama_field, the_nilai_field, the_nama_satuan As String
                            commandsql5 = "select sum(quantity) as count_product from entry_actual_of_sales a, entry_actual_of_sales_item b " & commandsql1 & " and b.product_code = '" & MySqlHelper.EscapeString(product_code) & "' " & " group by b.product_code "
                            ' Sold quantity: the sum of item quantities for this product on sales
                            ' documents of this warehouse within the deli_date period. The text
                            ' from GetString is converted into the Integer when assigned.
                            command_temp5 = New MySqlCommand(commandsql5, conn2)
                            reader_temp5 = command_temp5.ExecuteReader
                            While reader_temp5.Read = True
                                sold_out_qty = reader_temp5.GetString("count_product")
                            End While
                            reader_temp5.Close()
                            command_temp5.Dispose()


                            'halaman Credit Notes
                            commandsql1 = ""
                            ' Credit notes use credit_note_date and status '1', and join header to
                            ' items on nomor.
                            If commandsql1 = "" Then
                                commandsql1 &= " credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                commandsql1 &= " and credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If

                            If commandsql1 = "" Then
                                commandsql1 &= " status = '1'"
                            Else
                                commandsql1 &= " and status = '1'"
                            End If
                            If commandsql1 = "" Then
                                commandsql1 &= " warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "%'"
                            Else
                                commandsql1 &= " and warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "'"
                            End If

                            If commandsql1 <> "" Then
                                commandsql1 = " where a.nomor = b.nomor and " & commandsql1
                            Else
                                commandsql1 = " where a.nomor = b.nomor " & commandsql1
                            End If


                            Dim commandsql6 As String
                            commandsql6 = "select sum(quantity) as count_product from entry_credit_notes a, entry_credit_notes_item b " & commandsql1 & " and b.product_code = '" & MySqlHelper.EscapeString(product_code) & "' " & " group by b.product_code "
                            ' Grouped by one product_code, so the reader returns at most one row.
                            command_temp5 = New MySqlCommand(commandsql6, conn2)
                            reader_temp5 = command_temp5.ExecuteReader
                            While reader_temp5.Read = True
                                cn_qty = reader_temp5.GetString("count_product")
                            End While
                            reader_temp5.Close()
                            command_temp5.Dispose()
                            'end credit notes 


                            commandsql1 = ""
                            ' Filter for the four inventory-transaction sums below: document_date
                            ' in the period, status '1', this warehouse, and header joined to
                            ' items on no_document. It is rebuilt identically before each sum.
                            If commandsql1 = "" Then
                                commandsql1 &= " document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                commandsql1 &= " and document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If

                            If commandsql1 = "" Then
                                commandsql1 &= " status = '1'"
                            Else
                                commandsql1 &= " and status = '1'"
                            End If
                            If commandsql1 = "" Then
                                commandsql1 &= " warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "%'"
                            Else
                                commandsql1 &= " and warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "'"
                            End If


                            If commandsql1 <> "" Then
                                commandsql1 = " where a.no_document = b.no_document and " & commandsql1
                            Else
                                commandsql1 = " where a.no_document = b.no_document " & commandsql1
                            End If

                            'pembelian dari pembelian 
                            Dim commandsql As String
                            ' type_of_document is matched as a literal string. 'pembelian', 'retur
                            ' beli', 'In lain2' and 'Out lain2' feed the Pembelian, Retur-Beli, In
                            ' Lain2 and Out Lain2 columns.
                            commandsql = "select sum(quantity) as count_product from entry_inventory_transactions a, entry_inventory_transactions_item b " & commandsql1 & " and b.product_code = '" & MySqlHelper.EscapeString(product_code) & "' and type_of_document = 'pembelian' group by b.product_code "
                            command_temp5 = New MySqlCommand(commandsql, conn2)
                            reader_temp5 = command_temp5.ExecuteReader
                            While reader_temp5.Read = True
                                pembelian_qty = reader_temp5.GetString("count_product")
                            End While
                            reader_temp5.Close()
                            command_temp5.Dispose()
                            'end pembelian dari pembelian 

                            'retur pembelian dari pembelian 
                            commandsql1 = ""
                            If commandsql1 = "" Then
                                commandsql1 &= " document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                commandsql1 &= " and document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If

                            If commandsql1 = "" Then
                                commandsql1 &= " status = '1'"
                            Else
                                commandsql1 &= " and status = '1'"
                            End If
                            If commandsql1 = "" Then
                                commandsql1 &= " warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "%'"
                            Else
                                commandsql1 &= " and warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "'"
                            End If

                            If commandsql1 <> "" Then
                                commandsql1 = " where a.no_document = b.no_document and " & commandsql1
                            Else
                                commandsql1 = " where a.no_document = b.no_document " & commandsql1
                            End If

                            commandsql = "select sum(quantity) as count_product from entry_inventory_transactions a, entry_inventory_transactions_item b " & commandsql1 & " and b.product_code = '" & MySqlHelper.EscapeString(product_code) & "' and type_of_document = 'retur beli' group by b.product_code "
                            command_temp5 = New MySqlCommand(commandsql, conn2)
                            reader_temp5 = command_temp5.ExecuteReader
                            While reader_temp5.Read = True
                                retur_beli_qty = reader_temp5.GetString("count_product")
                            End While
                            reader_temp5.Close()
                            command_temp5.Dispose()
                            'retur pembelian dari pembelian 

                            'in barang lain2dari pembelian 
                            commandsql1 = ""
                            If commandsql1 = "" Then
                                commandsql1 &= " document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                commandsql1 &= " and document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If

                            If commandsql1 = "" Then
                                commandsql1 &= " status = '1'"
                            Else
                                commandsql1 &= " and status = '1'"
                            End If
                            If commandsql1 = "" Then
                                commandsql1 &= " warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "%'"
                            Else
                                commandsql1 &= " and warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "'"
                            End If

                            If commandsql1 <> "" Then
                                commandsql1 = " where a.no_document = b.no_document and " & commandsql1
                            Else
                                commandsql1 = " where a.no_document = b.no_document " & commandsql1
                            End If

                            commandsql = "select sum(quantity) as count_product from entry_inventory_transactions a, entry_inventory_transactions_item b " & commandsql1 & " and b.product_code = '" & MySqlHelper.EscapeString(product_code) & "' and type_of_document = 'In lain2' group by b.product_code "
                            command_temp5 = New MySqlCommand(commandsql, conn2)
                            reader_temp5 = command_temp5.ExecuteReader
                            While reader_temp5.Read = True
                                in_lain2_qty = reader_temp5.GetString("count_product")
                            End While
                            reader_temp5.Close()
                            command_temp5.Dispose()
                            'in barang lain2dari pembelian 

                            'out barang lain2dari pembelian 
                            commandsql1 = ""
                            If commandsql1 = "" Then
                                commandsql1 &= " document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                commandsql1 &= " and document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If

                            If commandsql1 = "" Then
                                commandsql1 &= " status = '1'"
                            Else
                                commandsql1 &= " and status = '1'"
                            End If
                            If commandsql1 = "" Then
                                commandsql1 &= " warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "%'"
                            Else
                                commandsql1 &= " and warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "'"
                            End If

                            If commandsql1 <> "" Then
                                commandsql1 = " where a.no_document = b.no_document and " & commandsql1
                            Else
                                commandsql1 = " where a.no_document = b.no_document " & commandsql1
                            End If

                            commandsql = "select sum(quantity) as count_product from entry_inventory_transactions a, entry_inventory_transactions_item b " & commandsql1 & " and b.product_code = '" & MySqlHelper.EscapeString(product_code) & "' and type_of_document = 'Out lain2' group by b.product_code "
                            command_temp5 = New MySqlCommand(commandsql, conn2)
                            reader_temp5 = command_temp5.ExecuteReader
                            While reader_temp5.Read = True
                                out_lain2_qty = reader_temp5.GetString("count_product")
                            End While
                            reader_temp5.Close()
                            command_temp5.Dispose()
                            'out barang lain2dari pembelian 

                            commandsql = "select sum(qty_total) as count_product from inventory_product where warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "' and product_code = '" & MySqlHelper.EscapeString(product_code) & "' order by warehouse_code asc "
                            ' The Total column is the stored qty_total for this warehouse and
                            ' product. It is read without the date period and is not computed from
                            ' the six sums.
                            command_temp5 = New MySqlCommand(commandsql, conn2)
                            reader_temp5 = command_temp5.ExecuteReader
                            While reader_temp5.Read = True

                                total_qty = reader_temp5.GetString("count_product")

                            End While
                            reader_temp5.Close()
                            command_temp5.Dispose()

                            'menampilkan total 
                            item = ListView1.Items.Add(reader_product_code.GetString("warehouse_code"))
                            ' warehouse_code is no longer needed for queries in this row, so it is
                            ' reused to hold the detail strings. Their second "|" field becomes
                            ' the name columns.
                            warehouse_code = warehouse_detail(reader_product_code.GetString("warehouse_code"))
                            item.SubItems.Add(Split(warehouse_code, "|")(1))
                            item.SubItems.Add(reader_product_code.GetString("product_code"))
                            warehouse_code = product_detail(reader_product_code.GetString("product_code"))
                            item.SubItems.Add(Split(warehouse_code, "|")(1))
                            ' Quantities are added in the column order DataGrid_datafield defines,
                            ' sub-item indexes 4 to 10.
                            item.SubItems.Add(pembelian_qty)
                            item.SubItems.Add(retur_beli_qty)
                            item.SubItems.Add(in_lain2_qty)
                            item.SubItems.Add(out_lain2_qty)
                            item.SubItems.Add(sold_out_qty)
                            item.SubItems.Add(cn_qty)
                            item.SubItems.Add(total_qty)
                            If iterasi Mod 2 = 0 Then
                                ' The same striping as execute_commandsql, counted over the whole
                                ' unpaged list.
                                ListView1.Items(iterasi).BackColor = Color.FromArgb(223, 237, 254)
                            Else
                                ListView1.Items(iterasi).BackColor = Color.White
                            End If
                            iterasi = iterasi + 1

                            conn2.Close()
                        End While

                        ' Closed only after the loop, because the loop reads each row's codes from
                        ' this reader.
                        reader_product_code.Close()
                        command_product_code.Dispose()

                        ' The dated listing leaves commandsql_umum, the page label and the buttons
                        ' unchanged. A navigation button pressed afterwards goes back to the
                        ' previous undated listing.
                        conn.Close()
                    End If
                ElseIf DateTimePicker1.Checked = False And DateTimePicker2.Checked = False Then
                    'kondisi standart untuk menampilkan semua 
                    commandsql_umum = "select * from inventory_product where warehouse_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by warehouse_code, product_code asc "
                    ' Undated path: the filtered query is stored in commandsql_umum so that the
                    ' paging buttons keep this filter, and its first page is shown.
                    commandsql1 = commandsql_umum & " limit " & limit_awal & "," & interval
                    If execute_commandsql(commandsql1, "select", "") = "done" Then
                    Else
                    End If

                    ' The matching count for the navigation label. count(*) returns a single row,
                    ' so the order by does not change the number.
                    commandsql_umumqount = "select count(*) from inventory_product where warehouse_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by warehouse_code asc "
                    execute_commandsql(commandsql_umumqount, "navigasi", "")
                Else
                    'jika salah satu date checked nya tidak dipilih
                    MsgBox("Please Check Date Period", MsgBoxStyle.Information, "Information")
                    Exit Sub
                End If

            ' An empty combo text does nothing, and the handler still reaches autorisasi_user.
            Case ""
        End Select

        autorisasi_user()
    End Sub

    ''' <summary>
    ''' Builds the same listing as cari_Click and then opens form_cetak with a report file and a
    ''' selection filter. In the dated case the listed rows are first copied into
    ''' inventory_product_tampung, and that table is what the filter names. In the undated case the
    ''' filter names inventory_product, and the list shows only its first page. form_cetak gets its
    ''' settings as a single "|"-separated Tag: title, .rpt path under App_Path, filter, a number
    ''' field, and the period text.
    ''' </summary>
    Private Sub cetak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cetak.Click
        Dim commandsql1 As String = ""

        limit_awal = 0
        limit_akhir = interval


        conn.Close()
        Dim reader As MySqlDataReader
        Dim command As MySqlCommand
        Dim jumlah, the_nama_field, the_nilai_field, the_nama_satuan As String


        Dim reader_temp2, reader_temp1, reader_temp3, reader_temp4, reader_temp5 As MySqlDataReader
        Dim command_temp2, command_temp1, command_temp3, command_temp4, command_temp5 As MySqlCommand

        Dim pembelian_qty, retur_beli_qty, in_lain2_qty, out_lain2_qty, sold_out_qty, cn_qty As Integer


        limit_awal = 0
        Dim qstring As String = ""
        Dim reader_temp7 As MySqlDataReader
        Dim command_temp7 As MySqlCommand


        limit_awal = 0
        limit_akhir = interval


        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()


        Dim command_temp8 As MySqlCommand
        Dim reader_temp8 As MySqlDataReader
        Dim total_qty, qty_total_per_warehouse As Integer

        Select Case ComboBox14.Text
            Case "Warehouse Code"
                ' The date-period checks and the per-row sums below repeat cari_Click step for
                ' step; a change to one has to be made in both for the screen and the print to
                ' agree.
                If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
                    ListView1.Items.Clear()

                    If DateTimePicker1.Value = DateTimePicker2.Value Then

                    Else
                        If DateTimePicker1.Value > DateTimePicker2.Value Then
                            If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                            Else
                                MsgBox("Please Check Deli Date Period (The first date is greater than the second date)", MsgBoxStyle.Information, "Information")
                                Exit Sub
                            End If
                        End If
                    End If

                    jumlah = "select count(*) from inventory_product where warehouse_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' "

                    ' The same non-zero check as cari_Click, which also resets jumlah_record and
                    ' closes conn.
                    If Val(execute_commandsql(jumlah, "count", "")) <> 0 Then
                        If Not conn.State = ConnectionState.Open Then
                            conn.Open()
                        End If
                        Dim product_code, warehouse_code, commandsql_cari As String
                        Dim reader_product_code, reader_warehouse_code As MySqlDataReader
                        Dim command_product_code, command_warehouse_code As MySqlCommand

                        product_code = ""
                        warehouse_code = ""
                        commandsql_cari = ""
                        commandsql_cari = "select *from inventory_product where warehouse_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by warehouse_code, product_code asc"
                        command_product_code = New MySqlCommand(commandsql_cari, conn)
                        ' Reads every matching row with no LIMIT, so the printed report covers the
                        ' whole filter rather than one page.
                        reader_product_code = command_product_code.ExecuteReader()

                        Dim iterasi As Integer
                        iterasi = 0
                        While reader_product_code.Read = True
                            product_code = reader_product_code.GetString("product_code")
                            warehouse_code = reader_product_code.GetString("warehouse_code")

                            'reset variable 
                            pembelian_qty = 0
                            retur_beli_qty = 0
                            in_lain2_qty = 0
                            out_lain2_qty = 0
                            sold_out_qty = 0
                            cn_qty = 0
                            total_qty = 0

                            ' conn2 carries the sum queries while conn holds the row reader open.
                            If conn2.State <> ConnectionState.Open Then
                                conn2.Open()
                            End If

                            commandsql1 = ""
                            If commandsql1 = "" Then
                                commandsql1 &= " deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                commandsql1 &= " and deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If

                            If commandsql1 = "" Then
                                commandsql1 &= " status_actual_of_sales = '1'"
                            Else
                                commandsql1 &= " and status_actual_of_sales = '1'"
                            End If
                            If commandsql1 = "" Then
                                commandsql1 &= " warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "%'"
                            Else
                                commandsql1 &= " and warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "'"
                            End If

                            If commandsql1 <> "" Then
                                commandsql1 = " where a.nomor_sales_order = b.nomor and " & commandsql1
                            Else
                                commandsql1 = " where a.nomor_sales_order = b.nomor " & commandsql1
                            End If


                            Dim commandsql5 As String
                            commandsql5 = "select sum(quantity) as count_product from entry_actual_of_sales a, entry_actual_of_sales_item b " & commandsql1 & " and b.product_code = '" & MySqlHelper.EscapeString(product_code) & "' " & " group by b.product_code "
                            command_temp5 = New MySqlCommand(commandsql5, conn2)
                            reader_temp5 = command_temp5.ExecuteReader
                            While reader_temp5.Read = True
                                sold_out_qty = reader_temp5.GetString("count_product")
                            End While
                            reader_temp5.Close()
                            command_temp5.Dispose()


                            'halaman Credit Notes
                            commandsql1 = ""
                            If commandsql1 = "" Then
                                commandsql1 &= " credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                commandsql1 &= " and credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If

                            If commandsql1 = "" Then
                                commandsql1 &= " status = '1'"
                            Else
                                commandsql1 &= " and status = '1'"
                            End If
                            If commandsql1 = "" Then
                                commandsql1 &= " warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "%'"
                            Else
                                commandsql1 &= " and warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "'"
                            End If

                            If commandsql1 <> "" Then
                                commandsql1 = " where a.nomor = b.nomor and " & commandsql1
                            Else
                                commandsql1 = " where a.nomor = b.nomor " & commandsql1
                            End If


                            Dim commandsql6 As String
                            commandsql6 = "select sum(quantity) as count_product from entry_credit_notes a, entry_credit_notes_item b " & commandsql1 & " and b.product_code = '" & MySqlHelper.EscapeString(product_code) & "' " & " group by b.product_code "
                            command_temp5 = New MySqlCommand(commandsql6, conn2)
                            reader_temp5 = command_temp5.ExecuteReader
                            While reader_temp5.Read = True
                                cn_qty = reader_temp5.GetString("count_product")
                            End While
                            reader_temp5.Close()
                            command_temp5.Dispose()
                            'end credit notes 


                            commandsql1 = ""
                            If commandsql1 = "" Then
                                commandsql1 &= " document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                commandsql1 &= " and document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If

                            If commandsql1 = "" Then
                                commandsql1 &= " status = '1'"
                            Else
                                commandsql1 &= " and status = '1'"
                            End If
                            If commandsql1 = "" Then
                                commandsql1 &= " warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "%'"
                            Else
                                commandsql1 &= " and warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "'"
                            End If


                            If commandsql1 <> "" Then
                                commandsql1 = " where a.no_document = b.no_document and " & commandsql1
                            Else
                                commandsql1 = " where a.no_document = b.no_document " & commandsql1
                            End If

                            'pembelian dari pembelian 
                            Dim commandsql As String
                            commandsql = "select sum(quantity) as count_product from entry_inventory_transactions a, entry_inventory_transactions_item b " & commandsql1 & " and b.product_code = '" & MySqlHelper.EscapeString(product_code) & "' and type_of_document = 'pembelian' group by b.product_code "
                            command_temp5 = New MySqlCommand(commandsql, conn2)
                            reader_temp5 = command_temp5.ExecuteReader
                            While reader_temp5.Read = True
                                pembelian_qty = reader_temp5.GetString("count_product")
                            End While
                            reader_temp5.Close()
                            command_temp5.Dispose()
                            'end pembelian dari pembelian 

                            'retur pembelian dari pembelian 
                            commandsql1 = ""
                            If commandsql1 = "" Then
                                commandsql1 &= " document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                commandsql1 &= " and document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If

                            If commandsql1 = "" Then
                                commandsql1 &= " status = '1'"
                            Else
                                commandsql1 &= " and status = '1'"
                            End If
                            If commandsql1 = "" Then
                                commandsql1 &= " warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "%'"
                            Else
                                commandsql1 &= " and warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "'"
                            End If

                            If commandsql1 <> "" Then
                                commandsql1 = " where a.no_document = b.no_document and " & commandsql1
                            Else
                                commandsql1 = " where a.no_document = b.no_document " & commandsql1
                            End If

                            commandsql = "select sum(quantity) as count_product from entry_inventory_transactions a, entry_inventory_transactions_item b " & commandsql1 & " and b.product_code = '" & MySqlHelper.EscapeString(product_code) & "' and type_of_document = 'retur beli' group by b.product_code "
                            command_temp5 = New MySqlCommand(commandsql, conn2)
                            reader_temp5 = command_temp5.ExecuteReader
                            While reader_temp5.Read = True
                                retur_beli_qty = reader_temp5.GetString("count_product")
                            End While
                            reader_temp5.Close()
                            command_temp5.Dispose()
                            'retur pembelian dari pembelian 

                            'in barang lain2dari pembelian 
                            commandsql1 = ""
                            If commandsql1 = "" Then
                                commandsql1 &= " document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                commandsql1 &= " and document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If

                            If commandsql1 = "" Then
                                commandsql1 &= " status = '1'"
                            Else
                                commandsql1 &= " and status = '1'"
                            End If
                            If commandsql1 = "" Then
                                commandsql1 &= " warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "%'"
                            Else
                                commandsql1 &= " and warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "'"
                            End If

                            If commandsql1 <> "" Then
                                commandsql1 = " where a.no_document = b.no_document and " & commandsql1
                            Else
                                commandsql1 = " where a.no_document = b.no_document " & commandsql1
                            End If

                            commandsql = "select sum(quantity) as count_product from entry_inventory_transactions a, entry_inventory_transactions_item b " & commandsql1 & " and b.product_code = '" & MySqlHelper.EscapeString(product_code) & "' and type_of_document = 'In lain2' group by b.product_code "
                            command_temp5 = New MySqlCommand(commandsql, conn2)
                            reader_temp5 = command_temp5.ExecuteReader
                            While reader_temp5.Read = True
                                in_lain2_qty = reader_temp5.GetString("count_product")
                            End While
                            reader_temp5.Close()
                            command_temp5.Dispose()
                            'in barang lain2dari pembelian 

                            'out barang lain2dari pembelian 
                            commandsql1 = ""
                            If commandsql1 = "" Then
                                commandsql1 &= " document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            Else
                                commandsql1 &= " and document_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and document_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                            End If

                            If commandsql1 = "" Then
                                commandsql1 &= " status = '1'"
                            Else
                                commandsql1 &= " and status = '1'"
                            End If
                            If commandsql1 = "" Then
                                commandsql1 &= " warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "%'"
                            Else
                                commandsql1 &= " and warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "'"
                            End If

                            If commandsql1 <> "" Then
                                commandsql1 = " where a.no_document = b.no_document and " & commandsql1
                            Else
                                commandsql1 = " where a.no_document = b.no_document " & commandsql1
                            End If

                            commandsql = "select sum(quantity) as count_product from entry_inventory_transactions a, entry_inventory_transactions_item b " & commandsql1 & " and b.product_code = '" & MySqlHelper.EscapeString(product_code) & "' and type_of_document = 'Out lain2' group by b.product_code "
                            command_temp5 = New MySqlCommand(commandsql, conn2)
                            reader_temp5 = command_temp5.ExecuteReader
                            While reader_temp5.Read = True
                                out_lain2_qty = reader_temp5.GetString("count_product")
                            End While
                            reader_temp5.Close()
                            command_temp5.Dispose()
                            'out barang lain2dari pembelian 

                            commandsql = "select sum(qty_total) as count_product from inventory_product where warehouse_code = '" & MySqlHelper.EscapeString(warehouse_code) & "' and product_code = '" & MySqlHelper.EscapeString(product_code) & "' order by warehouse_code asc "
                            ' As on screen, Total is the stored qty_total and does not depend on
                            ' the period.
                            command_temp5 = New MySqlCommand(commandsql, conn2)
                            reader_temp5 = command_temp5.ExecuteReader
                            While reader_temp5.Read = True

                                total_qty = reader_temp5.GetString("count_product")

                            End While
                            reader_temp5.Close()
                            command_temp5.Dispose()

                            'menampilkan total 
                            item = ListView1.Items.Add(reader_product_code.GetString("warehouse_code"))
                            warehouse_code = warehouse_detail(reader_product_code.GetString("warehouse_code"))
                            item.SubItems.Add(Split(warehouse_code, "|")(1))
                            item.SubItems.Add(reader_product_code.GetString("product_code"))
                            warehouse_code = product_detail(reader_product_code.GetString("product_code"))
                            item.SubItems.Add(Split(warehouse_code, "|")(1))

                            item.SubItems.Add(pembelian_qty)
                            item.SubItems.Add(retur_beli_qty)
                            item.SubItems.Add(in_lain2_qty)
                            item.SubItems.Add(out_lain2_qty)
                            item.SubItems.Add(sold_out_qty)
                            item.SubItems.Add(cn_qty)
                            item.SubItems.Add(total_qty)

                            If iterasi Mod 2 = 0 Then
                                ListView1.Items(iterasi).BackColor = Color.FromArgb(223, 237, 254)
                            Else
                                ListView1.Items(iterasi).BackColor = Color.White
                            End If
                            iterasi = iterasi + 1

                            conn2.Close()
                        End While

                        ' The reader has to be closed before the truncate and the inserts below
                        ' can run on the same conn.
                        reader_product_code.Close()
                        command_product_code.Dispose()

                        ' The staging table is emptied and refilled only when the count was
                        ' non-zero. Otherwise it keeps the rows of the previous print, while the
                        ' report below still opens.
                        commandsql_cari = "truncate inventory_product_tampung"
                        command = New MySqlCommand(commandsql_cari, conn)
                        reader = command.ExecuteReader()
                        reader.Close()
                        command.Dispose()

                        Dim iterasi_tampung As Integer = 0
                        ' One insert per list row, using the displayed text. Item Text is
                        ' warehouse_code, SubItems(2) is product_code, SubItems(10) is qty_total,
                        ' and SubItems(4) to (9) are the six movement quantities. SubItems(0) is
                        ' the item text itself, which is why these indexes match the column
                        ' positions.
                        For iterasi_tampung = 0 To ListView1.Items.Count - 1
                            commandsql_cari = "insert into inventory_product_tampung (warehouse_code,product_code,qty_total,qty_pembelian,qty_retur_beli,qty_in_lain2,qty_out_lain2,qty_penjualan,qty_cn) values ('" & MySqlHelper.EscapeString(ListView1.Items(iterasi_tampung).Text) & "', '" & MySqlHelper.EscapeString(ListView1.Items(iterasi_tampung).SubItems(2).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(iterasi_tampung).SubItems(10).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(iterasi_tampung).SubItems(4).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(iterasi_tampung).SubItems(5).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(iterasi_tampung).SubItems(6).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(iterasi_tampung).SubItems(7).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(iterasi_tampung).SubItems(8).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(iterasi_tampung).SubItems(9).Text) & "')"
                            command = New MySqlCommand(commandsql_cari, conn)
                            reader = command.ExecuteReader()
                            reader.Close()
                            command.Dispose()
                        Next
                        ' conn is closed here only on the copy path; the count call already closed
                        ' it otherwise.
                        conn.Close()
                    End If
                    ' A Crystal Reports selection formula, where * matches any text and ? matches
                    ' one character. Quotes are doubled for the formula string. "|" is replaced by
                    ' ? because a literal "|" would split the Tag into extra fields.
                    qstring = "{inventory_product_tampung.warehouse_code} like '*" & TextBox33.Text.Replace("'", "''").Replace("|", "?") & "*' "
                    ' Tag fields: title, report file, filter, "4", and the two picker dates as
                    ' short date text. The period is sent even though the staged rows already
                    ' reflect it.
                    form_cetak.Tag = "Print Of Report Inventory Product|" & App_Path() & "report_inventory_product2_cetak.rpt|" & qstring & "|4|" & DateTimePicker1.Value.ToShortDateString & " - " & DateTimePicker2.Value.ToShortDateString
                    ' Shown modally, so autorisasi_user below runs only after the print form
                    ' closes.
                    form_cetak.ShowDialog()

                ElseIf DateTimePicker1.Checked = False And DateTimePicker2.Checked = False Then
                    'kondisi standart untuk menampilkan semua 
                    commandsql_umum = "select * from inventory_product where warehouse_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by warehouse_code, product_code asc "
                    ' Shows the first page and replaces the paging queries, as the undated branch
                    ' of cari_Click does.
                    commandsql1 = commandsql_umum & " limit " & limit_awal & "," & interval
                    If execute_commandsql(commandsql1, "select", "") = "done" Then
                        ' Set only when the listing returned "done". Otherwise qstring stays empty
                        ' and an empty filter field goes into the Tag.
                        qstring = "{inventory_product.warehouse_code} like '*" & TextBox33.Text.Replace("'", "''").Replace("|", "?") & "*' "
                    Else
                    End If

                    commandsql_umumqount = "select count(*) from inventory_product where warehouse_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by warehouse_code asc "
                    execute_commandsql(commandsql_umumqount, "navigasi", "")

                    ' This Tag uses the report file that reads inventory_product, with "1" as its
                    ' number field and nothing after it.
                    form_cetak.Tag = "Print Of Report Inventory Product|" & App_Path() & "report_inventory_product_cetak.rpt|" & qstring & "|1|"
                    form_cetak.ShowDialog()

                Else
                    'jika salah satu date checked nya tidak dipilih
                    MsgBox("Please Check Date Period", MsgBoxStyle.Information, "Information")
                    Exit Sub
                End If

            ' An empty combo text does nothing, and the handler still reaches autorisasi_user.
            Case ""
        End Select

        autorisasi_user()
    End Sub
    ''' <summary>
    ''' The header that currently carries the sort marker; Nothing until the first column click.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader

    ''' <summary>
    ''' Sorting is toggled with a marker in the header text: "&gt; " means ascending and "&lt; "
    ''' means descending. Clicking the marked column again flips its order. Clicking another column
    ''' strips the old marker and starts ascending. Example: the first click on Product Code gives
    ''' "&gt; Product Code", the second "&lt; Product Code", the third "&gt; Product Code" again.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        Dim new_sorting_column As ColumnHeader = ListView1.Columns(e.Column)
        Dim sort_order As SortOrder

        If m_SortingColumn Is Nothing Then
            sort_order = SortOrder.Ascending
        Else
            If new_sorting_column.Equals(m_SortingColumn) Then
                ' The marker on the current header records its present order, so "> " here means
                ' the next order is descending.
                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                sort_order = SortOrder.Ascending
            End If
            ' Removes the two-character marker from the previously sorted header. After
            ' DataGrid_datafield rebuilds the columns, this reference points at a removed header,
            ' so the new header starts unmarked and ascending.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If

        m_SortingColumn = new_sorting_column

        If sort_order = Windows.Forms.SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        ' ListViewComparer is given the clicked column index and the order. After the sort the
        ' rows have moved, so the stripes are recomputed.
        ListView1.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)
        ListView1.Sort()
        ListView1.BackColor = Color.White

        Dim iterasi As Integer = 0
        ' Restripes by the new positions: even indexes light blue, odd white.
        For iterasi = 0 To ListView1.Items.Count - 1
            If iterasi Mod 2 = 0 Then
                ListView1.Items(iterasi).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items(iterasi).BackColor = Color.White
            End If
        Next

    End Sub

    ''' <summary>
    ''' Recomputes column widths from ListView1's current width. The headers are recreated, so any
    ''' sort marker disappears while the rows keep their order.
    ''' </summary>
    Private Sub transaksi_inventory_product_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub


    ''' <summary>
    ''' Enter in the search box runs the undated paged search even when the date pickers are
    ''' checked. Unlike cari_Click, it orders by warehouse_code only. A typed apostrophe beeps and
    ''' e.KeyChar is overwritten instead of the quote being kept.
    ''' </summary>
    Private Sub TextBox33_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim commandsql As String
        ' Chr(13) is the Enter key.
        If e.KeyChar = Chr(13) Then
            Dim jumlah As String = ""
            conn.Close()
            ListView1.Clear()
            DataGrid_datafield()
            limit_awal = 0
            limit_akhir = interval
            Select Case ComboBox14.Text
                Case "Warehouse Code"
                    ' Replaces the paging queries, so the navigation buttons continue through this
                    ' filter.
                    commandsql_umum = "select * from inventory_product where warehouse_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%'   order by warehouse_code asc "
                    commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

                    If execute_commandsql(commandsql, "select", "") = "done" Then
                    Else
                    End If

                    ' The matching count, which navigasi uses to set the label and buttons for the
                    ' new first page.
                    commandsql_umumqount = "select count(*) from inventory_product where warehouse_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%'  order by warehouse_code asc "
                    execute_commandsql(commandsql_umumqount, "navigasi", "")


                Case ""
            End Select
            ' Reapplied after the rebuild, as in the search and print handlers.
            autorisasi_user()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub


End Class
