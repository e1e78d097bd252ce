' Shows the price_list rows for the product selected in entry_sales_order_item's grid, 100 at a
' time, in ListView1, and writes the chosen row back into that form. term_Load, the search handler
' and the four paging buttons each build a row query and a count query and store them in fields.
' Each query then goes to execute_commandsql, which calls konek_database before it runs and closes
' the connection afterwards. Paging state is kept in limit_awal, limit_akhir and jumlah_record,
' and the "navigasi" mode reads the count and those fields to set the range label and the button
' states, so it has to run after the offsets change. When Tag is "entry_sales_order", Enter or a
' double-click copies the term code and price into the other form's selected row and puts its
' TextBox42 over column 6.
Imports Scripting
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports System.Data.OleDb
Public Class term_list
    ''' <summary>
    ''' Holds the row most recently added by the select loop in execute_commandsql, and is reused on
    ''' every call.
    ''' </summary>
    Dim item As ListViewItem
    Dim button As Byte
    Dim button_foto As Byte
    Dim id As Integer
    'cek record kosong
    Dim cek_valid As Boolean
    'limit
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' Upper end of the current page as shown in the range label; term_Load and the search reset it
    ''' to interval before any query runs.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total row count, overwritten by each "count" or "navigasi" run; next1 and last1 read it, so
    ''' they depend on an earlier navigasi call.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size, used as the row count in each "limit offset,count" clause.
    ''' </summary>
    Dim interval As Integer = 100
    'command sql umum
    Dim commandsql_umum As String
    ''' <summary>
    ''' The row query (without LIMIT) and the count query for the current filter, kept so the paging
    ''' buttons can rerun the same search with new offsets.
    ''' </summary>
    Dim commandsql_umumqount As String

    ''' <summary>
    ''' Returns False when the file check fails, when the read text equals "rusak", or when
    ''' connect_database1 fails; otherwise returns True. The file is read again for each of the four
    ''' fields.
    ''' </summary>
    Public Function konek_database() As Boolean
        If connect.cek_file_koneksi("vndlnx.dll") Then
            Dim password, port, server, username As String
            If connect.baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' Fields 1 to 4 of the pipe-separated text are host, user, password and port.
                ' Field 0 is not read.
                server = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(4)
                If connect.connect_database1(server, username, password, port) Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            Return False
        End If
    End Function

    Public Function autorisasi_user() As Boolean
    End Function

    ''' <summary>
    ''' Builds "text|tag" for the selected row, where Tag holds the nomor column. Each pass of the
    ''' loop overwrites hasil, so with several rows selected the last one wins. With no selection it
    ''' selects and focuses the first row and returns that row. With an empty list it returns "|".
    ''' Example: a row with code T30 and tag 5 gives "T30|5".
    ''' </summary>
    Public Function term_selectitem() As String
        Dim hasil As String = "|"
        If ListView1.Items.Count <> 0 Then
            For i As Integer = 0 To ListView1.SelectedItems.Count - 1
                hasil = ListView1.SelectedItems(i).Text & "|" & ListView1.SelectedItems(i).Tag
            Next
            If ListView1.SelectedItems.Count = 0 Then
                ListView1.Items(0).Selected = True
                ListView1.Items(0).Focused = True
                ListView1.Select()
                hasil = ListView1.Items(0).Text & "|" & ListView1.Items(0).Tag
            End If
        End If
        Return hasil
    End Function

    ''' <summary>
    ''' Adds the three columns at 30, 50 and 20 percent of the current width. ListView1.Clear
    ''' removes the columns as well as the rows, so the code calls this after every Clear.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        Dim kolom As New ColumnHeader
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("Term Code", pengaturan(30), HorizontalAlignment.Left)
        ListView1.Columns.Add("Term Name", pengaturan(50), HorizontalAlignment.Left)
        ListView1.Columns.Add("Price", pengaturan(20), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Truncates toward zero after scaling. Example: width 615 at 30 percent gives 184.5, which
    ''' becomes 184.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return CInt(Int(ListView1.Width * persen / 100))
    End Function

    ''' <summary>
    ''' Returns "done", the count as Str text for "count", or "fail" when konek_database fails. Any
    ''' unexpected mode runs the command and throws away the results.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim cmd As MySqlCommand
        Dim baris As Integer
        Dim reader As MySqlDataReader
        Dim hasil As String = ""
        ' Opening a MySqlConnection that is already open throws, so the shared connection is
        ' closed before konek_database and Open.
        connect.conn.Close()
        If konek_database() Then
            connect.conn.Open()
            cmd = New MySqlCommand(commandsql, connect.conn)
            Select Case jenis_query
                Case "select"
                    ' Removes only the rows, so the columns from DataGrid_datafield stay in place.
                    ListView1.Items.Clear()
                    reader = cmd.ExecuteReader()
                    baris = 0
                    While reader.Read()
                        ' Reads the columns by name, so the query result must contain term_code,
                        ' term_name, price and nomor; select * from price_list supplies them.
                        item = ListView1.Items.Add(reader.GetString("term_code"))
                        item.SubItems.Add(reader.GetString("term_name"))
                        item.SubItems.Add(reader.GetString("price"))
                        item.Tag = reader.GetString("nomor")
                        ' The list was cleared and rows are appended in order, so Items(baris) is
                        ' the same row as item and the tag is set a second time.
                        ListView1.Items(baris).Tag = reader.GetString("nomor")
                        ' Stripes the rows: even indexes are light blue and odd indexes are white.
                        If baris Mod 2 = 0 Then
                            ListView1.Items(baris).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(baris).BackColor = Color.White
                        End If
                        baris = baris + 1
                    End While
                    reader.Close()
                    cmd.Dispose()
                    hasil = "done"
                Case "count"
                    jumlah_record = cmd.ExecuteScalar()
                    hasil = Str(jumlah_record)
                    cmd.Dispose()
                ' Sets the "from - to dari total" label and the button states from the fresh
                ' count. Example: 250 rows with limit_awal 100 and limit_akhir 200 reaches the
                ' last branch and enables all four buttons, and the label reads "101 - 200 dari
                ' 250".
                Case "navigasi"
                    jumlah_record = cmd.ExecuteScalar()
                    ' Covers an offset at or past the total, including the empty result: 0 rows at
                    ' offset 0 reads "0 - 0 dari 0" and disables every button.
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
                    cmd.Dispose()
                    hasil = "done"
                Case Else
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()
                    hasil = "done"
            End Select
            ' Both shared connections are closed after every query that managed to connect.
            connect.conn.Close()
            connect.conn2.Close()
        Else
            hasil = "fail"
        End If
        Return hasil
    End Function

    ''' <summary>
    ''' F3 opens the term form as a modal dialog. After it closes, the list is cleared, which
    ''' removes its columns, and term_Load rebuilds the columns and reloads the rows. The handler
    ''' fires only while KeyPreview is on, and the TextBox33 focus handlers turn KeyPreview on and
    ''' off.
    ''' </summary>
    Private Sub term_list_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then
            term.ShowDialog()
            ListView1.Clear()
            term_Load(Nothing, Nothing)
        End If
    End Sub

    Private Sub term_list_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        'bar bawah
        If e.KeyChar = Chr(27) Then
            Me.Close()
            'cari
        ElseIf e.KeyChar = Chr(6) Then
            ' Turning KeyPreview off stops keys typed in the search box from firing these form
            ' shortcuts.
            Me.KeyPreview = False
            Me.TextBox33.Focus()
            Me.TextBox33.SelectAll()
            'enter
        ElseIf e.KeyChar = Chr(13) Then
            ' With no rows or no selection, the form closes and the other form is left unchanged.
            If Me.ListView1.Items.Count = 0 Then
                Me.Close()
                Exit Sub
            End If
            If Me.ListView1.SelectedItems.Count = 0 Then
                Me.Close()
                Exit Sub
            End If
            ' Same write-back as ListView1_MouseDoubleClick, so change both together. The other
            ' form needs a selected row with at least eight subitems.
            If Me.Tag = "entry_sales_order" Then
                entry_sales_order_item.TextBox42.Text = ListView1.SelectedItems(0).Text
                ' Subitem 6 receives the term code and subitem 7 receives the price from column 2
                ' of this list.
                entry_sales_order_item.ListView1.SelectedItems(0).SubItems(6).Text = ListView1.SelectedItems(0).Text
                entry_sales_order_item.ListView1.SelectedItems(0).SubItems(7).Text = ListView1.SelectedItems(0).SubItems(2).Text
                Dim lRect As Rectangle
                Dim info As ListViewHitTestInfo
                ' Finds the label rectangle of subitem 6 and hit-tests its corner to get the
                ' subitem bounds, then places TextBox42 over that cell by offsetting from the
                ' ListView's own position.
                lRect = Locate(entry_sales_order_item.ListView1.SelectedItems(0).Index, 6)
                info = entry_sales_order_item.ListView1.HitTest(lRect.X, lRect.Y)
                ' set textbox position
                entry_sales_order_item.TextBox42.Left = entry_sales_order_item.ListView1.Left + info.SubItem.Bounds.Left
                entry_sales_order_item.TextBox42.Top = entry_sales_order_item.ListView1.Top + info.SubItem.Bounds.Top
                entry_sales_order_item.TextBox42.Width = info.SubItem.Bounds.Width
                ' set selected row text to  TextBox
                entry_sales_order_item.TextBox42.Text = info.SubItem.Text
                entry_sales_order_item.TextBox42.Visible = True
                entry_sales_order_item.TextBox42.Focus()
                entry_sales_order_item.TextBox42.SelectAll()
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets a fixed size, resets the search field, rebuilds the columns and goes back to the first
    ''' page before loading. Every branch reads entry_sales_order_item.ListView1.SelectedItems(0),
    ''' so that form must have a selected row when this one loads.
    ''' </summary>
    Private Sub term_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Height = 525
            .Width = 640
        End With
        'defaultkan pencarian
        ComboBox14.Text = "Term Code"
        button = 10
        Call DataGrid_datafield()
        limit_awal = 0
        limit_akhir = interval
        ' When Tag is "entry_sales_order", the list is first narrowed to the term code in
        ' TextBox42 for the product. If that count is zero, the Else branch lists all terms of the
        ' product. Example: a code with no price rows gives 0, so all of the product's terms are
        ' shown.
        If Me.Tag = "entry_sales_order" Then
            commandsql_umumqount = "select count(*) from price_list where term_code = '" & MySqlHelper.EscapeString(entry_sales_order_item.TextBox42.Text) & "' and product_code = '" & MySqlHelper.EscapeString(entry_sales_order_item.ListView1.SelectedItems(0).Text) & "'"
        Else
            commandsql_umumqount = "select count(*) from price_list where product_code = '" & MySqlHelper.EscapeString(entry_sales_order_item.ListView1.SelectedItems(0).Text) & "'"
        End If
        ' The count comes back through Str as text such as " 3", or "fail" without a connection,
        ' and Val turns it into a number for the comparison with zero.
        If Val(execute_commandsql(commandsql_umumqount, "count", "")) > 0 Then
            'query bawah grid
            If Me.Tag = "entry_sales_order" Then
                commandsql_umum = "select * from price_list where term_code = '" & MySqlHelper.EscapeString(entry_sales_order_item.TextBox42.Text) & "' and product_code = '" & MySqlHelper.EscapeString(entry_sales_order_item.ListView1.SelectedItems(0).Text) & "'"
            Else
                commandsql_umum = "select * from price_list where product_code = '" & MySqlHelper.EscapeString(entry_sales_order_item.ListView1.SelectedItems(0).Text) & "'"
            End If
            ' MySQL "limit offset,count": on the first load this is "limit 0,100", the first 100
            ' rows.
            Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql, "select", "") = "done" Then
                'rubah query atas
                If Me.Tag = "entry_sales_order" Then
                    commandsql_umumqount = "select count(*) from price_list where term_code = '" & MySqlHelper.EscapeString(entry_sales_order_item.TextBox42.Text) & "' and product_code = '" & MySqlHelper.EscapeString(entry_sales_order_item.ListView1.SelectedItems(0).Text) & "'"
                Else
                    commandsql_umumqount = "select count(*) from price_list where product_code = '" & MySqlHelper.EscapeString(entry_sales_order_item.ListView1.SelectedItems(0).Text) & "'"
                End If
                ' Runs after the rows are loaded so that the label and buttons match the page now
                ' on screen.
                execute_commandsql(commandsql_umumqount, "navigasi", "")
                Me.ListView1.Items(0).Selected = True
            Else
            End If
        Else
            'query bawah grid
            commandsql_umum = "select * from price_list where product_code = '" & MySqlHelper.EscapeString(entry_sales_order_item.ListView1.SelectedItems(0).Text) & "'"
            Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql, "select", "") = "done" Then
                'rubah query atas
                commandsql_umumqount = "select count(*) from price_list where product_code = '" & MySqlHelper.EscapeString(entry_sales_order_item.ListView1.SelectedItems(0).Text) & "'"
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Else
            End If
        End If
        ' A nonzero Integer count converts to True, so the first row is selected whenever rows
        ' exist.
        If Me.ListView1.Items.Count Then
            Me.ListView1.Items(0).Selected = True
        End If
    End Sub
    ''' <summary>
    ''' Goes back to offset 0. Here limit_akhir is the LIMIT count, and it was just set to interval,
    ''' so 100 rows load.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        'rubah query bawah
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        'tampilkan grid
        execute_commandsql(commandsql, "select", "")
        'rubah query atas
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Jumps to the start of the last block of 100 rows, or to 0 when the total is 100 or fewer.
    ''' The LIMIT count is the total, but MySQL returns only the rows that remain after the offset.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        If jumlah_record - interval > 0 Then
            ' Example: with 250 rows and interval 100 the offset is 249 - 49 = 200, and the label
            ' reads 201 - 250 dari 250.
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        'rubah query bawah
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        'tampilkan grid
        execute_commandsql(commandsql, "select", "")
        'rubah informasi
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Steps back one page and stops at 0. Example: offset 200 becomes 100, and limit_akhir becomes
    ''' 200.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        'rubah query bawah
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & interval
        'tampilkan grid
        execute_commandsql(commandsql, "select", "")
        'rubah informasi
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Moves forward a full page when one fits. Otherwise it sets limit_akhir to the total and
    ''' still advances the offset by 100. Example: 250 rows at offset 100 (limit_akhir 200): 300 is
    ''' over 250, so limit_akhir becomes 250 and the offset becomes 200.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        'rubah query bawah
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & interval
        'tampilkan grid
        execute_commandsql(commandsql, "select", "")
        'rubah informasi
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Searches the selected product's terms for a substring of the code or name, sorted by
    ''' term_name, starting on the first page. The input goes through MySqlHelper.EscapeString, and
    ''' TextBox33 also blocks apostrophes. If ComboBox14 holds any other text, no query runs and the
    ''' rebuilt grid stays empty.
    ''' </summary>
    Private Sub cari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cari.Click
        'close koneksi
        connect.conn.Close()
        'clear grid
        ListView1.Clear()
        'buat kolom baru
        DataGrid_datafield()
        'buat limit baru
        limit_awal = 0
        limit_akhir = interval
        Select Case ComboBox14.Text
            Case "Term Code"
                commandsql_umum = "select * from price_list where product_code = '" & MySqlHelper.EscapeString(entry_sales_order_item.ListView1.SelectedItems(0).Text) & "' and term_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by term_name asc "
                Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                End If
                commandsql_umumqount = "select count(*) from price_list where product_code = '" & MySqlHelper.EscapeString(entry_sales_order_item.ListView1.SelectedItems(0).Text) & "' and term_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by term_name asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case "Term Name"
                commandsql_umum = "select * from price_list where product_code = '" & MySqlHelper.EscapeString(entry_sales_order_item.ListView1.SelectedItems(0).Text) & "' and term_name like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by term_name asc "
                Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                End If
                commandsql_umumqount = "select count(*) from price_list where product_code = '" & MySqlHelper.EscapeString(entry_sales_order_item.ListView1.SelectedItems(0).Text) & "' and term_name like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by term_name asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case Else
        End Select
        ' Moves focus to the list so that Enter or a double-click can return the selection
        ' straight away.
        If Me.ListView1.Items.Count = 0 Then
            Me.ListView1.Focus()
        Else
            Me.ListView1.Items(0).Selected = True
            Me.ListView1.EnsureVisible(0)
            Me.ListView1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter on a selected row is passed to the double-click handler, which does not read its
    ''' sender or event arguments.
    ''' </summary>
    Private Sub ListView1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListView1.KeyPress
        If e.KeyChar = Chr(13) Then
            If Me.ListView1.Items.Count = 0 Then
                Exit Sub
            End If
            If Me.ListView1.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            ListView1_MouseDoubleClick(Nothing, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' With no rows or no selection, the form closes and is disposed. Otherwise the selection is
    ''' written back when Tag matches and the form closes.
    ''' </summary>
    Private Sub ListView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
        If Me.ListView1.Items.Count = 0 Then
            Me.Close() : Me.Dispose()
        Else
            If Me.ListView1.SelectedItems.Count = 0 Then
                Me.Close() : Me.Dispose()
            Else
                If Me.Tag = "entry_sales_order" Then
                    entry_sales_order_item.TextBox42.Text = ListView1.SelectedItems(0).Text
                    entry_sales_order_item.ListView1.SelectedItems(0).SubItems(6).Text = ListView1.SelectedItems(0).Text
                    entry_sales_order_item.ListView1.SelectedItems(0).SubItems(7).Text = ListView1.SelectedItems(0).SubItems(2).Text
                    Dim lRect As Rectangle
                    Dim info As ListViewHitTestInfo
                    lRect = Locate(entry_sales_order_item.ListView1.SelectedItems(0).Index, 6)
                    info = entry_sales_order_item.ListView1.HitTest(lRect.X, lRect.Y)
                    ' set textbox position
                    entry_sales_order_item.TextBox42.Left = entry_sales_order_item.ListView1.Left + info.SubItem.Bounds.Left
                    entry_sales_order_item.TextBox42.Top = entry_sales_order_item.ListView1.Top + info.SubItem.Bounds.Top
                    entry_sales_order_item.TextBox42.Width = info.SubItem.Bounds.Width
                    ' set selected row text to  TextBox
                    entry_sales_order_item.TextBox42.Text = info.SubItem.Text
                    entry_sales_order_item.TextBox42.Visible = True
                    entry_sales_order_item.TextBox42.Focus()
                    entry_sales_order_item.TextBox42.SelectAll()
                End If
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Asks LVFind.LVFindItem for the label rectangle of a subitem in the other form's list. For
    ''' any other Tag the function returns the default empty Rectangle.
    ''' </summary>
    Private Function Locate(ByVal itm As Integer, ByVal col As Integer) As Rectangle
        Dim lv As New LVFind.LVFindItem
        If Me.Tag = "entry_sales_order" Then
            Return lv.GetSubItemRect(entry_sales_order_item.ListView1, itm, col, LVFind.LVFindItem.LVIR_LABEL)
        End If
    End Function
    ''' <summary>
    ''' Paired with TextBox33_LostFocus, so that form shortcuts are off only while the search box
    ''' has focus.
    ''' </summary>
    Private Sub TextBox33_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox33.GotFocus
        Me.KeyPreview = False
    End Sub
    ''' <summary>
    ''' Enter runs the search. An apostrophe beeps and is dropped by replacing the key with Chr(0).
    ''' </summary>
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        If e.KeyChar = Chr(13) Then
            cari_Click(Nothing, Nothing)
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub TextBox33_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox33.LostFocus
        Me.KeyPreview = True
    End Sub
    ''' <summary>
    ''' Returns True (boxed as Object) when a row in the other form's list has text equal to
    ''' term_code. It returns False when no row matches, when the list is empty, or when Tag
    ''' differs, because markah starts as False.
    ''' </summary>
    Public Function pencarian_item(ByVal term_code As String) As Object
        Dim markah As Boolean
        Dim total_stock As Double = 0
        If Me.Tag = "entry_sales_order" Then
            For x As Integer = 0 To entry_sales_order_item.ListView1.Items.Count - 1
                If entry_sales_order_item.ListView1.Items(x).Text = term_code Then
                    markah = True
                    Exit For
                Else
                    markah = False
                End If
            Next
        End If
        Return markah
    End Function
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub TextBox33_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox33.TextChanged

    End Sub
End Class
