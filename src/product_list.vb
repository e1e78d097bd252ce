' Shows the product table in a paged, searchable list. When the form's Tag is "entry_sales_order",
' it copies the chosen product into the selected row of entry_sales_order_item.ListView1. All
' database work goes through execute_commandsql, which reconnects through konek_database and binds
' the shared search pattern nilai_cari as @nilai_cari. It then fills ListView1, returns a row
' count, or sets the navigation label and buttons. Paging state lives in limit_awal, limit_akhir,
' interval and jumlah_record. The load, search and navigation handlers first set commandsql_umum
' and commandsql_umumqount, then run "select" and then "navigasi", so the label describes the rows
' just shown.
Imports MySql.Data.MySqlClient
Public Class product_list
    ''' <summary>
    ''' Holds the row most recently added while execute_commandsql fills ListView1; it is reused for
    ''' every row of the select branch.
    ''' </summary>
    Private item As ListViewItem
    Private button As Byte
    Private button_foto As Byte
    Private id As Integer
    Private cek_valid As Boolean
    ''' <summary>
    ''' Zero-based offset of the first row on the page shown; it becomes the first LIMIT argument.
    ''' </summary>
    Private limit_awal As Integer = 0
    ''' <summary>
    ''' One-based number of the last row of the current page: the offset plus interval, or the total
    ''' on the final page. It feeds the navigation label and the paging arithmetic. first1 and last1
    ''' also use it as the LIMIT row count.
    ''' </summary>
    Private limit_akhir As Integer = 1
    ''' <summary>
    ''' Total rows from the latest "count" or "navigasi" call; next1 and last1 read it to stop at
    ''' the end.
    ''' </summary>
    Private jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size: the step used by previous1 and next1, and the LIMIT count used by load, search,
    ''' previous and next.
    ''' </summary>
    Private interval As Integer = 100
    ''' <summary>
    ''' Row query without LIMIT; the handlers append " limit offset,count", so the text must end
    ''' where a LIMIT clause may follow.
    ''' </summary>
    Private commandsql_umum As String
    ''' <summary>
    ''' Count query paired with commandsql_umum; it needs the same WHERE filter, or jumlah_record
    ''' will not match the pages.
    ''' </summary>
    Private commandsql_umumqount As String
    Private nilai_cari As String = ""
    ''' <summary>
    ''' Returns True only when the connection file exists, its reader does not report "rusak", and
    ''' connect.connect_database1 accepts the four fields taken from it.
    ''' </summary>
    Public Function konek_database() As Boolean
        'fungsi untuk melakukan koneksi database
        'cek file koneksi
        If connect.cek_file_koneksi("vndlnx.dll") = True Then

            Dim server, password, port, username As String
            If connect.baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' The connection text is split on "|". Fields 1 to 4 are server, user, password
                ' and port, and field 0 is not used here. Each field reads the file again.
                server = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(4)
            End If

            If connect.connect_database1(server, username, password, port) = True Then
                Return True
            Else
                Return False
            End If
        Else
            Return False

        End If
    End Function
    Public Function autorisasi_user() As Boolean

    End Function
    ''' <summary>
    ''' Returns "code|nomor" for a chosen row, where the part after the bar is the row Tag filled
    ''' from the nomor column. An empty list returns just "|".
    ''' </summary>
    Public Function product_selectitem() As String
        Dim produk_tambah As String = "|"
        If ListView1.Items.Count <> 0 Then
            ' Each pass overwrites produk_tambah, so with several rows selected only the last
            ' selected row is returned.
            For i = 0 To ListView1.SelectedItems.Count - 1
                produk_tambah = ListView1.SelectedItems(i).Text & "|" & ListView1.SelectedItems(i).Tag
            Next
            ' With rows present but none selected, the first row is selected and focused and
            ' returned, so callers always get a product while the list has one.
            If ListView1.SelectedItems.Count = 0 Then
                ListView1.Items(0).Selected = True
                ListView1.Items(0).Focused = True
                ListView1.Select()
                produk_tambah = ListView1.Items(0).Text & "|" & ListView1.Items(0).Tag
            End If
        End If
        Return produk_tambah

    End Function
    ''' <summary>
    ''' Rebuilds the nine headers. Their order must match the SubItems added in execute_commandsql
    ''' and the indexes read back by the hand-over code (4 unit, 5 taxable flag, 6 taxable value).
    ''' The percentages passed to pengaturan add up to 100: 10 + 20 + 7 × 10.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        'fungsi yang berisikan pengeturan gridview (datafield) /////////

        'pengaturan header gridview
        ListView1.Columns.Clear()
        ListView1.View = View.Details ' tampilan berupa tabel
        ListView1.GridLines = True ' garis antar kolom
        ListView1.Scrollable = True ' scroolbar
        ListView1.FullRowSelect = True
        ' formating kolom
        ListView1.Columns.Add("product Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("product Name", pengaturan(20), HorizontalAlignment.Left)
        ListView1.Columns.Add("Top Shortname", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Low Shortname", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Unit", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Taxable Product", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Taxable Value", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Type Product", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Notes", pengaturan(10), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable


    End Function
    ''' <summary>
    ''' Turns a percentage into pixels of the current list width, truncated by Int; a list 600
    ''' pixels wide gives 600 × 20 / 100 = 120 for the name column. Widths are set once, when the
    ''' columns are added.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        'fungsi untuk menentukan lebar kolom
        Return Int(ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' Runs one command and returns "done", the count as text for "count", or "fail" when
    ''' konek_database returns False. jenis_query chooses the mode: "select" refills ListView1,
    ''' "count" stores and returns the total, "navigasi" stores the total and updates the label and
    ''' buttons, and any other text only executes the command.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        'fungsi yang berisikan fungsi execute command sql

        Dim hasil As String = ""

        ' Closing first lets the Open below run even when an earlier call left connect.conn open;
        ' an ADO.NET connection that is already open cannot be opened again.
        connect.conn.Close()
        Dim command As MySqlCommand
        Dim reader As MySqlDataReader
        Dim baris As Integer

        'connect database 
        If konek_database() = True Then
            connect.conn.Open()
            'buat command sql
            command = New MySqlCommand(commandsql, connect.conn)
            ' Every command receives @nilai_cari, so filtered and unfiltered query texts share
            ' this one path; the value is whatever load or search set last.
            command.Parameters.AddWithValue("@nilai_cari", nilai_cari)
            'cek jenis query 1=query select 2=query total 3=query navigasi 4= query insert update delete
            Select Case jenis_query
                Case "select"


                    '1. query select untuk menampilkan data
                    ListView1.Items.Clear()
                    reader = command.ExecuteReader

                    ' baris indexes the item just added, which works because the list was cleared
                    ' before reading, so item indexes start at 0.
                    baris = 0
                    While reader.Read

                        ' membuat kontrusi listview
                        item = ListView1.Items.Add(reader.GetString("product_code"))
                        item.SubItems.Add(reader.GetString("product_name"))
                        item.SubItems.Add(reader.GetString("top_shortname"))
                        item.SubItems.Add(reader.GetString("low_shortname"))
                        item.SubItems.Add(reader.GetString("unit"))
                        item.SubItems.Add(reader.GetString("taxable_product"))
                        item.SubItems.Add(reader.GetString("taxable_value"))
                        item.SubItems.Add(reader.GetString("type_product"))
                        item.SubItems.Add(reader.GetString("note"))

                        ' The nomor value is kept only in the Tag, not as a visible column;
                        ' product_selectitem returns it after the code.
                        item.Tag = reader.GetString("nomor")
                        ListView1.Items(baris).Tag = reader.GetString("nomor")
                        ' mengatur warna listview
                        If baris Mod 2 = 0 Then
                            ListView1.Items(baris).BackColor = System.Drawing.Color.FromArgb(223, 237, 254)

                        Else
                            ListView1.Items(baris).BackColor = System.Drawing.Color.White

                        End If

                        baris = baris + 1
                    End While
                    reader.Close()
                    command.Dispose()
                    hasil = "done"
                Case "count"
                    '2. query total untuk menampilkan jumlah record
                    jumlah_record = command.ExecuteScalar
                    hasil = Str(jumlah_record)
                    command.Dispose()

                ' Writes "first - last dari total" into ToolStripLabel4 and enables first1,
                ' previous1, next1 and last1 by comparing the fresh total with limit_awal,
                ' limit_akhir and interval.
                Case "navigasi"
                    '2. query navigasi untuk menampilkan jumlah record
                    jumlah_record = command.ExecuteScalar
                    ' navigasi next dan previous 

                    If jumlah_record <= limit_awal Then

                        ToolStripLabel4.Text = CStr(jumlah_record) & " - " & CStr(jumlah_record) & " dari " & CStr(jumlah_record)
                        ' mengatur enabled dan disable pada navigasi next dan previous pada toolstrip:
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False

                    ElseIf jumlah_record <= interval Then

                        ToolStripLabel4.Text = CStr(limit_awal + 1) & " - " & CStr(jumlah_record) & " dari " & CStr(jumlah_record)
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False

                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then

                        ToolStripLabel4.Text = CStr(limit_awal + 1) & " - " & CStr(jumlah_record) & " dari " & CStr(jumlah_record)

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

                        ToolStripLabel4.Text = CStr(limit_awal + 1) & " - " & CStr(limit_akhir) & " dari " & CStr(jumlah_record)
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
                    hasil = "done"
                Case Else
                    ' Any other mode executes the command and closes the reader without reading
                    ' rows.
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()
                    hasil = "done"
            End Select

            ' Both shared connections are closed after every call, and the next call reopens
            ' connect.conn.
            connect.conn.Close()
            connect.conn2.Close()
        Else
            hasil = "fail"
        End If

        Return hasil
    End Function
    ''' <summary>
    ''' F3 opens the product form modally, then reruns product_Load after it closes, so the list is
    ''' refetched from the first page.
    ''' </summary>
    Private Sub product_list_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            product.ShowDialog()
            product_Load(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Esc closes the form; character 6 (Ctrl+F) moves to the search box; Enter hands the selected
    ''' product over and closes.
    ''' </summary>
    Private Sub product_list_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(27) Then
            Me.Close()
        ElseIf e.KeyChar = Chr(6) Then
            ' KeyPreview is switched off so keys typed in the search box, Enter included, reach
            ' TextBox33_KeyPress instead of this handler; TextBox33_LostFocus switches it back on.
            KeyPreview = False
            TextBox33.Focus()
            TextBox33.SelectAll()
        ElseIf e.KeyChar = Chr(13) Then
            ' Marking Enter handled stops it from also reaching ListView1_KeyPress, which would
            ' run the same hand-over a second time.
            e.Handled = True
            'ENTER
            If ListView1.Items.Count = 0 Then Me.Close() : Me.Dispose() : Exit Sub
            If ListView1.SelectedItems.Count = 0 Then Me.Close() : Me.Dispose() : Exit Sub
            ' The block below performs the same steps as ListView1_MouseDoubleClick.
            If Me.Tag = "entry_sales_order" Then
                If pencarian_item(ListView1.SelectedItems(0).Text) = False Then
                    entry_sales_order_item.TextBox42.Text = ListView1.SelectedItems(0).SubItems(1).Text
                    entry_sales_order_item.ListView1.SelectedItems(0).Tag = ListView1.SelectedItems(0).Text
                    entry_sales_order_item.ListView1.SelectedItems(0).Text = ListView1.SelectedItems(0).Text
                    entry_sales_order_item.ListView1.SelectedItems(0).SubItems(1).Text = ListView1.SelectedItems(0).SubItems(1).Text
                    entry_sales_order_item.ListView1.SelectedItems(0).SubItems(2).Text = ""
                    entry_sales_order_item.ListView1.SelectedItems(0).SubItems(3).Text = ""
                    entry_sales_order_item.ListView1.SelectedItems(0).SubItems(4).Text = ListView1.SelectedItems(0).SubItems(4).Text
                    'total :
                    If ListView1.SelectedItems(0).SubItems(5).Text = "Y" Then
                        entry_sales_order_item.ListView1.SelectedItems(0).SubItems(5).Text = ListView1.SelectedItems(0).SubItems(6).Text
                    Else
                        entry_sales_order_item.ListView1.SelectedItems(0).SubItems(5).Text = "0"
                    End If
                    entry_sales_order_item.ListView1.SelectedItems(0).SubItems(6).Text = ""
                    entry_sales_order_item.ListView1.SelectedItems(0).SubItems(7).Text = "0"
                    entry_sales_order_item.ListView1.SelectedItems(0).SubItems(8).Text = "0"

                    Dim r As Rectangle = Locate(entry_sales_order_item.ListView1.SelectedItems(0).Index, 2)
                    Dim info As ListViewHitTestInfo = entry_sales_order_item.ListView1.HitTest(r.X, r.Y)
                    entry_sales_order_item.TextBox42.Left = entry_sales_order_item.ListView1.Left + info.SubItem.Bounds.Left
                    entry_sales_order_item.TextBox42.Top = entry_sales_order_item.ListView1.Top + info.SubItem.Bounds.Top
                    entry_sales_order_item.TextBox42.Width = info.SubItem.Bounds.Width
                    entry_sales_order_item.TextBox42.Text = info.SubItem.Text
                    entry_sales_order_item.TextBox42.Visible = True
                    entry_sales_order_item.TextBox42.Focus()
                    entry_sales_order_item.TextBox42.SelectAll()
                End If

            End If

            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Resets size, columns and paging to the first page. It then chooses the filter: from
    ''' entry_sales_order, codes containing the text already in entry_sales_order_item.TextBox42;
    ''' otherwise all products. It runs count, select and navigasi in that order.
    ''' </summary>
    Private Sub product_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With Me
            .Height = 525
            .Width = 640
        End With

        ComboBox14.Text = "Product Code"
        button = 10 'variable upatau entry
        DataGrid_datafield()
        ' penambahan kode dengan limit 
        limit_awal = 0
        limit_akhir = interval
        If Me.Tag = "entry_sales_order" Then
            ' With "AB" in TextBox42, nilai_cari becomes "%AB%", which matches any code containing
            ' AB.
            nilai_cari = "%" & entry_sales_order_item.TextBox42.Text & "%"
            commandsql_umumqount = "select count(*) from product where product_code like @nilai_cari order by product_name asc"
        Else
            commandsql_umumqount = "select count(*) from product"
        End If

        ' The count comes back as text such as " 12", which Val converts to a number for this
        ' comparison.
        If Val(execute_commandsql(commandsql_umumqount, "count", "")) > 0 Then

            If Me.Tag = "entry_sales_order" Then
                commandsql_umum = "select * from product where product_code like @nilai_cari order by product_name asc"
            Else
                commandsql_umum = "select * from product order by product_name asc"
            End If
            ' With limit_awal 0 and interval 100 this appends " limit 0,100", the first page.
            Dim commandsql = commandsql_umum & " limit " & CStr(limit_awal) & "," & CStr(interval)
            If execute_commandsql(commandsql, "select", "") = "done" Then
                If Me.Tag = "entry_sales_order" Then
                    commandsql_umumqount = "select count(*) from product  where product_code like @nilai_cari order by product_name asc"
                Else
                    commandsql_umumqount = "select count(*) from product"
                End If

                execute_commandsql(commandsql_umumqount, "navigasi", "")
                ListView1.Items(0).Selected = True

            Else
            End If
        Else
            ' A zero count switches to the unfiltered query. Later paging then lists all products,
            ' because commandsql_umum no longer refers to @nilai_cari.
            commandsql_umum = "select * from product order by product_name asc"
            Dim commandsql = commandsql_umum & " limit " & CStr(limit_awal) & "," & CStr(interval)
            If execute_commandsql(commandsql, "select", "") = "done" Then
                commandsql_umumqount = "select count(*) from product order by product_name asc"
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Else
            End If
        End If
        ' Selects the first row whenever any exist, which also covers the unfiltered branch above.
        If ListView1.Items.Count <> 0 Then ListView1.Items(0).Selected = True
    End Sub

    ''' <summary>
    ''' Goes back to offset 0. limit_akhir, now equal to interval, is the LIMIT count here, giving "
    ''' limit 0,100".
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        Dim commandsql As String
        commandsql = commandsql_umum & " limit " & CStr(limit_awal) & "," & CStr(limit_akhir)
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Jumps to the page holding the final row. limit_akhir is set to the total and also used as
    ''' the LIMIT count: 250 rows give " limit 200,250", which returns rows 201 to 250.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        If jumlah_record - interval > 0 Then
            ' Offset of the last page: 250 rows give 249 - 49 = 200.
            limit_awal = (jumlah_record - 1) - (jumlah_record - 1) Mod interval
        Else
            ' When the total is not above interval, every row fits on the first page.
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        Dim commandsql As String
        commandsql = commandsql_umum & " limit " & CStr(limit_awal) & "," & CStr(limit_akhir)
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Steps back one page and clamps at the first page. From offset 200 with interval 100, it goes
    ''' to offset 100 with limit_akhir 200.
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

        commandsql = commandsql_umum & " limit " & CStr(limit_awal) & "," & CStr(interval)
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps forward one page. When a full page does not fit, limit_akhir is capped at the total
    ''' while the offset still advances by interval: 250 rows from offset 100 give offset 200 and
    ''' limit_akhir 250. The LIMIT count here is interval.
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

        commandsql = commandsql_umum & " limit " & CStr(limit_awal) & "," & CStr(interval)

        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Restarts at the first page. The search box text becomes a contains-pattern on the column
    ''' named in ComboBox14, then select and navigasi run. Any other ComboBox14 text leaves only the
    ''' headers and keeps the earlier commandsql_umum for paging.
    ''' </summary>
    Private Sub cari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cari.Click


        limit_awal = 0
        limit_akhir = interval
        connect.conn.Close()
        ' Clear removes the columns as well as the rows, so DataGrid_datafield must rebuild the
        ' headers before any rows are added.
        ListView1.Clear()
        DataGrid_datafield()
        nilai_cari = "%" & TextBox33.Text & "%"

        Select Case ComboBox14.Text

            Case "Product Code"

                commandsql_umum = "select * from product where product_code like @nilai_cari order by product_name asc "


                Dim commandsql = commandsql_umum & " limit " & CStr(limit_awal) & "," & CStr(interval)
                If execute_commandsql(commandsql, "select", "") = "done" Then

                End If
                commandsql_umumqount = "select count(*) from product where product_code like @nilai_cari order by product_name asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Case "Product Name"

                commandsql_umum = "select * from product where product_name like @nilai_cari order by product_name asc "


                Dim commandsql = commandsql_umum & " limit " & CStr(limit_awal) & "," & CStr(interval)
                If execute_commandsql(commandsql, "select", "") = "done" Then

                End If
                commandsql_umumqount = "select count(*) from product where product_name like @nilai_cari order by product_name asc "


                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case Else


        End Select
        ' Focus moves to the list so Enter and the arrow keys act on the results; when rows exist,
        ' the first is selected and scrolled into view.
        If ListView1.Items.Count = 0 Then
            ListView1.Focus()
        Else
            ListView1.Items(0).Selected = True
            ListView1.EnsureVisible(0)
            ListView1.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Enter runs the double-click hand-over only when a row is selected; otherwise the form stays
    ''' open, unlike a double click.
    ''' </summary>
    Private Sub ListView1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListView1.KeyPress

        If e.KeyChar = Chr(13) Then
            'ENTER
            If ListView1.Items.Count = 0 Then
                Exit Sub
            ElseIf ListView1.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            ListView1_MouseDoubleClick(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' When opened from entry_sales_order, copies the chosen product into the selected row of
    ''' entry_sales_order_item.ListView1, unless pencarian_item finds the code already listed and
    ''' bumps that row's quantity instead. It then places TextBox42 over column 2 of the target row.
    ''' e is not read, so ListView1_KeyPress can pass Nothing.
    ''' </summary>
    Private Sub ListView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
        If ListView1.Items.Count = 0 Then Me.Close() : Me.Dispose() : Exit Sub
        If ListView1.SelectedItems.Count = 0 Then Me.Close() : Me.Dispose() : Exit Sub
        If Me.Tag = "entry_sales_order" Then
            If pencarian_item(ListView1.SelectedItems(0).Text) = False Then
                ' The target list needs a selected row with at least nine subitems, or these index
                ' reads throw.
                entry_sales_order_item.TextBox42.Text = ListView1.SelectedItems(0).SubItems(1).Text
                entry_sales_order_item.ListView1.SelectedItems(0).Tag = ListView1.SelectedItems(0).Text
                entry_sales_order_item.ListView1.SelectedItems(0).Text = ListView1.SelectedItems(0).Text
                entry_sales_order_item.ListView1.SelectedItems(0).SubItems(1).Text = ListView1.SelectedItems(0).SubItems(1).Text
                entry_sales_order_item.ListView1.SelectedItems(0).SubItems(2).Text = ""
                entry_sales_order_item.ListView1.SelectedItems(0).SubItems(3).Text = ""
                entry_sales_order_item.ListView1.SelectedItems(0).SubItems(4).Text = ListView1.SelectedItems(0).SubItems(4).Text
                'total :
                If ListView1.SelectedItems(0).SubItems(5).Text = "Y" Then
                    entry_sales_order_item.ListView1.SelectedItems(0).SubItems(5).Text = ListView1.SelectedItems(0).SubItems(6).Text
                Else
                    entry_sales_order_item.ListView1.SelectedItems(0).SubItems(5).Text = "0"
                End If
                entry_sales_order_item.ListView1.SelectedItems(0).SubItems(6).Text = ""
                entry_sales_order_item.ListView1.SelectedItems(0).SubItems(7).Text = "0"
                entry_sales_order_item.ListView1.SelectedItems(0).SubItems(8).Text = "0"

                ' Locate gives the rectangle of column 2 in the target row. Hit-testing its corner
                ' finds that subitem, whose bounds, shifted by the list's Left and Top, place
                ' TextBox42 over the cell.
                Dim r As Rectangle = Locate(entry_sales_order_item.ListView1.SelectedItems(0).Index, 2)
                Dim info As ListViewHitTestInfo = entry_sales_order_item.ListView1.HitTest(r.X, r.Y)
                entry_sales_order_item.TextBox42.Left = entry_sales_order_item.ListView1.Left + info.SubItem.Bounds.Left
                entry_sales_order_item.TextBox42.Top = entry_sales_order_item.ListView1.Top + info.SubItem.Bounds.Top
                entry_sales_order_item.TextBox42.Width = info.SubItem.Bounds.Width
                entry_sales_order_item.TextBox42.Text = info.SubItem.Text
                entry_sales_order_item.TextBox42.Visible = True
                entry_sales_order_item.TextBox42.Focus()
                entry_sales_order_item.TextBox42.SelectAll()
            End If

        End If

        ' The form closes whether or not a product was handed over.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns the label rectangle of subitem col in row itm of entry_sales_order_item.ListView1
    ''' through LVFind.LVFindItem.GetSubItemRect. When not opened from entry_sales_order, it returns
    ''' the default, empty Rectangle.
    ''' </summary>
    Private Function Locate(ByVal itm As Integer, ByVal col As Integer) As System.Drawing.Rectangle
        Dim gsi As New LVFind.LVFindItem

        If Me.Tag = "entry_sales_order" Then
            Return gsi.GetSubItemRect(entry_sales_order_item.ListView1, itm, col, LVFind.LVFindItem.LVIR_LABEL)
        End If

    End Function

    ''' <summary>
    ''' While the search box has focus, form-level key handling stays off, so Esc and Enter typed
    ''' there are not taken by product_list_KeyPress.
    ''' </summary>
    Private Sub TextBox33_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox33.GotFocus
        KeyPreview = False
    End Sub

    ''' <summary>
    ''' Enter in the search box runs the same search as the Cari button.
    ''' </summary>
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        If e.KeyChar = Chr(13) Then
            cari_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub TextBox33_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox33.LostFocus
        KeyPreview = True
    End Sub

    ''' <summary>
    ''' Looks for product_code in the rows of entry_sales_order_item.ListView1. On the first match
    ''' it adds 1 to the quantity in column 3, sets the last column to quantity times column 7, and
    ''' returns True. No match, or a form not opened from entry_sales_order, returns False.
    ''' </summary>
    Public Function pencarian_item(ByVal product_code As String)
        Dim hasil As Boolean
        If Me.Tag = "entry_sales_order" Then
            For i = 0 To entry_sales_order_item.ListView1.Items.Count - 1
                If entry_sales_order_item.ListView1.Items(i).Text = product_code Then
                    ' Val reads an empty quantity as 0, so a blank cell becomes 1.
                    entry_sales_order_item.ListView1.Items(i).SubItems(3).Text = Val(entry_sales_order_item.ListView1.Items(i).SubItems(3).Text) + 1
                    ' Format with "#.#" keeps at most one decimal place: a quantity of 3 with 12.5
                    ' in column 7 gives "37.5".
                    entry_sales_order_item.ListView1.Items(i).SubItems(entry_sales_order_item.ListView1.Items(i).SubItems.Count - 1).Text = Format(Val(entry_sales_order_item.ListView1.Items(i).SubItems(3).Text) * Val(entry_sales_order_item.ListView1.Items(i).SubItems(7).Text), "#.#")
                    Return True

                Else
                    hasil = False

                End If

            Next
        End If
        Return hasil
    End Function

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub TextBox33_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox33.TextChanged

    End Sub
End Class
