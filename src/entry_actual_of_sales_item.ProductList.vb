' Handles in-place editing of the sales-item grid ListView1 through the floating TextBox42 editor,
' which sits over one cell at a time; its column is found by comparing the editor's X position
' with the selected row's cell bounds. In the product column (0) and the term column (6), Enter
' looks the typed code up against the area's price list in MySQL and fills the row. A '?' key or a
' failed lookup opens a list_data pick dialog through product_list1 or term_list1. Each lookup
' reads the area code from ComboBox1.Tag and opens and closes the shared conn itself.
Imports MySql.Data.MySqlClient
Partial Public Class entry_actual_of_sales_item
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label155 As System.Windows.Forms.Label

    ''' <summary>
    ''' Reused by product_list1 and product_list_orig to hold the row currently being added to the
    ''' pick dialog's list.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' Holds the escaped count query that is rebuilt on every Enter in column 0 or 6, before the
    ''' matching detail query is run.
    ''' </summary>
    Dim commandsql_umumqount As String

    ''' <summary>
    ''' Routes each key typed in the cell editor according to the editor's current column. Every row
    ''' touched must have at least nine cells, since indexes up to 8 are read and written. Nothing
    ''' happens without a selected row, and a blank ComboBox1.Text stops all further handling with a
    ''' message, so a customer must be chosen before any lookup or filtering.
    ''' </summary>
    Private Sub TextBox42_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox42.KeyPress
        If ListView1.SelectedItems.Count = 0 Then Exit Sub

        If ComboBox1.Text = "" Then
            MsgBox("Please Fill customer code, before order product", MsgBoxStyle.Information, "Information")
            Exit Sub
        End If

        ' Enter first calls the LostFocus handler directly, before the lookups below; e is passed
        ' as Nothing, so that handler cannot rely on its event arguments.
        If e.KeyChar = Chr(13) Then
            TextBox42_LostFocus(sender, Nothing)
        End If
        ' The '?' is swallowed so it never reaches the text, and opens the pick dialog for the
        ' column under the editor; in other columns it only gets dropped.
        If e.KeyChar = "?"c Then
            e.KeyChar = Chr(0)

            ' Column 0 is matched with a 2-pixel offset from the row's left edge, while the other
            ' columns are matched on their cell's exact X.
            If TextBox42.Bounds.X = ListView1.SelectedItems(0).Bounds.X + 2 Then
                product_list1()
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                jumlah_subtotal()
                selCol = 0
            ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(6).Bounds.X Then
                term_list1()
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                jumlah_subtotal()
                selCol = 6
            End If
        End If

        If e.KeyChar = Chr(13) Then

            ' Product lookup: a count query with escaped literals decides whether the code exists
            ' for this area and is valid for sales, and only then is the parameterized detail
            ' query run.
            If TextBox42.Bounds.X = ListView1.SelectedItems(0).Bounds.X + 2 Then
                ' Mid(..., 1, Len - 6) drops the last six characters of ComboBox1.Tag; a
                ' 10-character tag yields its first 4, so the tag must be at least six characters
                ' long.
                commandsql_umumqount = "select count(*) from area c,price_list d,product e where d.price_list_number = c.price_list and " & _
                "e.product_code = d.product_code and c.area_code ='" & MySqlHelper.EscapeString(Mid(ComboBox1.Tag, 1, Len(ComboBox1.Tag) - 6)) & "' and d.product_code = '" & MySqlHelper.EscapeString(TextBox42.Text) & "' and d.valid_sales = 'Y'  "
                If Val(execute_commandsql(commandsql_umumqount, "count", "")) > 0 Then
                    ' conn is closed and reopened so the reader starts on a newly opened
                    ' connection, whether or not the count query left it open.
                    conn.Close()
                    conn.Open()
                    Dim sqlk As String = "select distinct e.product_code,e.product_name,e.unit,e.taxable_product,e.taxable_value from area c,price_list d,product e where d.price_list_number = c.price_list " & _
                        "and e.product_code = d.product_code and c.area_code = @area_code and d.product_code = @product_code and d.valid_sales = 'Y'  "
                    Dim cmd = New MySqlCommand(sqlk, conn)
                    cmd.Parameters.AddWithValue("@area_code", Mid(ComboBox1.Tag, 1, Len(ComboBox1.Tag) - 6))
                    cmd.Parameters.AddWithValue("@product_code", TextBox42.Text)
                    Dim reader As MySqlDataReader
                    reader = cmd.ExecuteReader
                    ' If several rows come back, each overwrites the same grid row, so the last
                    ' one read is kept.
                    While reader.Read
                        ' Choosing a product clears the Tag and the term, price and column 8
                        ' cells, so a term picked for the previous product never stays with the
                        ' new one; the term must be entered again in column 6.
                        ListView1.SelectedItems(0).Tag = ""
                        ListView1.SelectedItems(0).Text = reader.GetString("product_code")
                        ListView1.SelectedItems(0).SubItems.Item(1).Text = reader.GetString("product_name")

                        ListView1.SelectedItems(0).SubItems.Item(2).Text = ""
                        ListView1.SelectedItems(0).SubItems.Item(3).Text = ""
                        ListView1.SelectedItems(0).SubItems.Item(4).Text = reader.GetString("unit")
                        ' Column 5 gets the taxable value only when taxable_product is exactly
                        ' 'Y'; any other flag stores 0.
                        If reader.GetString("taxable_product") = "Y" Then
                            ListView1.SelectedItems(0).SubItems.Item(5).Text = reader.GetString("taxable_value")
                        Else
                            ListView1.SelectedItems(0).SubItems.Item(5).Text = "0"
                        End If
                        ListView1.SelectedItems(0).SubItems.Item(6).Text = ""
                        ListView1.SelectedItems(0).SubItems.Item(7).Text = "0"
                        ListView1.SelectedItems(0).SubItems.Item(8).Text = "0"

                        ' The editor is then moved onto column 2 of the same row by hit-testing
                        ' that cell's location, while selCol is left at 0.
                        Dim LocationW As Rectangle = Locate(ListView1.SelectedItems(0).Index, 2)
                        Dim htU As ListViewHitTestInfo = ListView1.HitTest(LocationW.X, LocationW.Y)
                        TextBox42.Left = ListView1.Left + htU.SubItem.Bounds.Left
                        TextBox42.Top = ListView1.Top + htU.SubItem.Bounds.Top
                        TextBox42.Width = htU.SubItem.Bounds.Width
                        TextBox42.Text = htU.SubItem.Text
                        TextBox42.Visible = True
                        TextBox42.Focus()
                        TextBox42.SelectAll()
                        selCol = 0
                    End While
                    reader.Close()
                    cmd.Dispose()
                    conn.Close()

                Else
                    ' Unknown code: the row's other cells and Tag are blanked, column 0 keeps the
                    ' typed text, and the product pick dialog opens so a valid product can be
                    ' chosen.
                    ListView1.SelectedItems(0).Tag = ""
                    ListView1.SelectedItems(0).SubItems.Item(1).Text = ""
                    ListView1.SelectedItems(0).SubItems.Item(2).Text = ""
                    ListView1.SelectedItems(0).SubItems.Item(3).Text = ""
                    ListView1.SelectedItems(0).SubItems.Item(4).Text = ""
                    ListView1.SelectedItems(0).SubItems.Item(5).Text = ""
                    ListView1.SelectedItems(0).SubItems.Item(6).Text = ""
                    ListView1.SelectedItems(0).SubItems.Item(7).Text = ""
                    ListView1.SelectedItems(0).SubItems.Item(8).Text = ""
                    jumlah_subtotal()
                    product_list1()
                    TextBox42.Visible = True
                    TextBox42.Focus()
                    TextBox42.SelectAll()
                    jumlah_subtotal()
                    selCol = 0
                End If
            ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(6).Bounds.X Then
                commandsql_umumqount = "select count(*) from area c,price_list d,product e,term f where d.price_list_number = c.price_list and f.term_code = d.term_code and e.product_code = d.product_code " & _
                    "and c.area_code = '" & MySqlHelper.EscapeString(Mid(ComboBox1.Tag, 1, Len(ComboBox1.Tag) - 6)) & "' and e.product_code = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).Text) & "' and f.term_code = '" & MySqlHelper.EscapeString(TextBox42.Text) & "'"
                If Val(execute_commandsql(commandsql_umumqount, "count", "")) > 0 Then
                    conn.Close()
                    conn.Open()
                    Dim SQL As String = "select c.area_code,d.price_list_number,d.term_code,f.term_name,f.installment,f.install_interval,f.interval_unit,d.price,d.category,e.type_product from area c,price_list d,product e,term f where d.price_list_number = c.price_list and f.term_code = d.term_code and e.product_code = d.product_code and c.area_code = @area_code and e.product_code = @product_code and f.term_code = @term_code"
                    Dim reader As MySqlDataReader
                    Dim cmd = New MySqlCommand(SQL, conn)
                    cmd.Parameters.AddWithValue("@area_code", Mid(ComboBox1.Tag, 1, Len(ComboBox1.Tag) - 6))
                    cmd.Parameters.AddWithValue("@product_code", ListView1.SelectedItems(0).Text)
                    cmd.Parameters.AddWithValue("@term_code", TextBox42.Text)
                    reader = cmd.ExecuteReader
                    While reader.Read
                        ' Tag keeps category, installment, install_interval and interval_unit
                        ' joined with '|', the same layout product_list_orig builds.
                        ListView1.SelectedItems(0).Tag = reader.GetString("category") & "|" & reader.GetString("installment") & "|" & reader.GetString("install_interval") & "|" & reader.GetString("interval_unit")
                        ListView1.SelectedItems(0).SubItems.Item(6).Text = TextBox42.Text
                        ListView1.SelectedItems(0).SubItems.Item(7).Text = format_currency(reader.GetString("price"))
                        ' Passes the row's cells 3 and 7 and its last cell index (8 for a
                        ' nine-cell row) to jumlah before the subtotal is refreshed.
                        jumlah(ListView1.SelectedItems(0).Index, 3, ListView1.SelectedItems(0).Index, 7, ListView1.SelectedItems(0).Index, ListView1.SelectedItems(0).SubItems.Count - 1, "quantity")
                        jumlah_subtotal()
                        ' After a successful term lookup the editor stays on column 6 of the same
                        ' row.
                        Dim LocationW As Rectangle = Locate(ListView1.SelectedItems(0).Index, 6)
                        Dim htU As ListViewHitTestInfo = ListView1.HitTest(LocationW.X, LocationW.Y)
                        TextBox42.Left = ListView1.Left + htU.SubItem.Bounds.Left
                        TextBox42.Top = ListView1.Top + htU.SubItem.Bounds.Top
                        TextBox42.Width = htU.SubItem.Bounds.Width
                        TextBox42.Text = htU.SubItem.Text
                        TextBox42.Visible = True
                        TextBox42.Focus()
                        TextBox42.SelectAll()
                        selCol = 6
                    End While
                    reader.Close()
                    cmd.Dispose()
                    conn.Close()
                Else
                    ' Unknown term: the Tag and the term and price cells are cleared, column 8 is
                    ' reset to 0, and the term pick dialog opens.
                    ListView1.SelectedItems(0).Tag = ""
                    ListView1.SelectedItems(0).SubItems.Item(6).Text = ""
                    ListView1.SelectedItems(0).SubItems.Item(7).Text = ""
                    ListView1.SelectedItems(0).SubItems.Item(8).Text = "0"

                    term_list1()
                    TextBox42.Visible = True
                    TextBox42.Focus()
                    TextBox42.SelectAll()
                    jumlah_subtotal()
                    selCol = 6
                End If
            Else
                ' Enter in any other column moves to column 0 of the next row. Enter on row 199 or
                ' beyond does nothing more, and for any lower row Items(selIndex + 1) must already
                ' exist.
                selIndex = ListView1.SelectedItems(0).Index
                If selIndex >= 199 Then
                    Exit Sub
                End If
                ListView1.Items(selIndex + 1).Selected = True
                ListView1.EnsureVisible(selIndex + 1)

                ' lvItem is found by hit-testing the selected row's left edge and top; the editor
                ' is then sized to column 0's width and placed 2 pixels in from the grid's left
                ' edge.
                lvItem = ListView1.GetItemAt(ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.Entire).X, ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)

                Dim cell As Rectangle = lvItem.Bounds
                cell.Width = ListView1.Columns.Item(0).Width
                cell.X = 2
                cell.Y = cell.Y + ListView1.Top
                cell.X = cell.X + ListView1.Left
                TextBox42.Bounds = cell
                TextBox42.Text = lvItem.Text
                TextBox42.Visible = True
                TextBox42.BringToFront()
                TextBox42.Focus()
                selCol = 0
            End If
        End If

        ' These checks use the editor's position after any Enter handling above, so they filter
        ' the column the editor now sits over. Only columns 3 and 7 restrict input, to digits,
        ' comma, period and backspace; any other key beeps and is dropped.
        If TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(2).Bounds.X Then
        ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(3).Bounds.X Then
            If ((e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> "," And e.KeyChar <> "." And e.KeyChar <> Chr(8)) Then
                Beep()
                e.KeyChar = Chr(0)
            End If

        ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(4).Bounds.X Then
        ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(5).Bounds.X Then

        ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(6).Bounds.X Then
        ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(7).Bounds.X Then
            If ((e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> "," And e.KeyChar <> "." And e.KeyChar <> Chr(8)) Then
                Beep()
                e.KeyChar = Chr(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the area's sales-valid products in a modal list_data dialog and copies the chosen one
    ''' into the selected grid row. conn is closed before the query and again before ShowDialog, so
    ''' it is not held open while the dialog waits. The Boolean result is never set, so the function
    ''' always returns False.
    ''' </summary>
    Public Function product_list1() As Boolean
        conn.Close()
        Dim f As New list_data
        f.Text = "Master Product"
        f.Label155.Text = "List Of Data"
        f.ListView1.Columns.Clear()
        f.ListView1.View = View.Details
        f.ListView1.GridLines = True
        f.ListView1.Scrollable = True
        f.ListView1.FullRowSelect = True

        ' Widths come from pengaturan1 with the same numbers that are stored in ListView1.Tag
        ' below, '30|70|0|0|0', so the unit and tax columns get pengaturan1(0).
        f.ListView1.Columns.Add("product Code", pengaturan1(30), HorizontalAlignment.Left)
        f.ListView1.Columns.Add("product Name", pengaturan1(70), HorizontalAlignment.Left)
        f.ListView1.Columns.Add("Unit", pengaturan1(0), HorizontalAlignment.Left)
        f.ListView1.Columns.Add("Taxable Product", pengaturan1(0), HorizontalAlignment.Left)
        f.ListView1.Columns.Add("Taxable Value", pengaturan1(0), HorizontalAlignment.Left)
        f.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        f.ListView1.Items.Clear()
        f.ListView1.Tag = "30|70|0|0|0"
        f.WindowState = FormWindowState.Normal
        f.StartPosition = FormStartPosition.CenterScreen
        conn.Open()

        Dim sql As String = "select distinct e.product_code,e.product_name,e.unit,e.taxable_product,e.taxable_value from area c,price_list d,product e where d.price_list_number = c.price_list " & _
            "and e.product_code = d.product_code and c.area_code = @area_code and d.valid_sales = 'Y' "

        Dim cmd = New MySqlCommand(sql, conn)
        cmd.Parameters.AddWithValue("@area_code", Mid(ComboBox1.Tag, 1, Len(ComboBox1.Tag) - 6))
        Dim reader As MySqlDataReader
        reader = cmd.ExecuteReader
        Dim a As Integer = 0
        While reader.Read
            item = f.ListView1.Items.Add(reader.GetString("product_code"))
            item.SubItems.Add(reader.GetString("product_name"))
            item.SubItems.Add(reader.GetString("unit"))
            item.SubItems.Add(reader.GetString("taxable_product"))
            item.SubItems.Add(reader.GetString("taxable_value"))
            ' The row's Tag keeps the product code, the query's first column.
            item.Tag = reader.GetString(0)
            ' Rows alternate colours by read order, even positions light blue and odd ones white;
            ' Items(a) is the row just added because the list was cleared above.
            If a Mod 2 = 0 Then
                f.ListView1.Items(a).BackColor = Color.FromArgb(223, 237, 254)
            Else
                f.ListView1.Items(a).BackColor = Color.White
            End If
            a += 1
        End While
        reader.Close()
        cmd.Dispose()
        ' The first row is preselected when any product came back; an empty result still opens an
        ' empty dialog.
        If f.ListView1.Items.Count <> 0 Then
            f.ListView1.Items(0).Selected = True
        End If
        conn.Close()
        f.ShowDialog()
        ' An empty f.value leaves the grid row unchanged. Otherwise its '|' fields are read in the
        ' order the columns were added: 0 code, 1 name, 2 unit, 3 taxable flag, 4 taxable value.
        If f.value <> "" Then
            TextBox42.Text = Split(f.value, "|")(0)

            ' As with a typed code, the Tag, term and price cells are reset, and column 5 takes
            ' the taxable value only when the flag is 'Y'.
            ListView1.SelectedItems(0).Tag = ""
            ListView1.SelectedItems(0).Text = Split(f.value, "|")(0)
            ListView1.SelectedItems(0).SubItems.Item(1).Text = Split(f.value, "|")(1)

            ListView1.SelectedItems(0).SubItems.Item(2).Text = ""
            ListView1.SelectedItems(0).SubItems.Item(3).Text = ""
            ListView1.SelectedItems(0).SubItems.Item(4).Text = Split(f.value, "|")(2)
            If Split(f.value, "|")(3) = "Y" Then
                ListView1.SelectedItems(0).SubItems.Item(5).Text = Split(f.value, "|")(4)
            Else
                ListView1.SelectedItems(0).SubItems.Item(5).Text = "0"
            End If
            ListView1.SelectedItems(0).SubItems.Item(6).Text = ""
            ListView1.SelectedItems(0).SubItems.Item(7).Text = "0"
            ListView1.SelectedItems(0).SubItems.Item(8).Text = "0"

        End If
        f.Dispose()
    End Function

    ''' <summary>
    ''' Builds a wider pick list with one row per price-list entry for the area, pairing each
    ''' product with a term, price and category, and without the valid_sales filter. It then fills
    ''' product, term and price into the grid row in one step. Like product_list1, it always returns
    ''' False.
    ''' </summary>
    Public Function product_list_orig() As Boolean
        conn.Close()
        Dim f As New list_data
        f.Text = "Master Product"
        f.Label155.Text = "List Of Data"
        f.ListView1.Columns.Clear()
        f.ListView1.View = View.Details
        f.ListView1.GridLines = True
        f.ListView1.Scrollable = True
        f.ListView1.FullRowSelect = True

        f.ListView1.Columns.Add("product Code", pengaturan1(10), HorizontalAlignment.Left)
        f.ListView1.Columns.Add("product Name", pengaturan1(20), HorizontalAlignment.Left)
        f.ListView1.Columns.Add("Price", pengaturan1(10), HorizontalAlignment.Left)
        f.ListView1.Columns.Add("Unit", pengaturan1(5), HorizontalAlignment.Left)
        f.ListView1.Columns.Add("Taxable Product", pengaturan1(5), HorizontalAlignment.Left)
        f.ListView1.Columns.Add("Taxable Value", pengaturan1(10), HorizontalAlignment.Left)
        f.ListView1.Columns.Add("Type Product", pengaturan1(10), HorizontalAlignment.Left)
        f.ListView1.Columns.Add("Term Code", pengaturan1(10), HorizontalAlignment.Left)
        f.ListView1.Columns.Add("Term Name", pengaturan1(10), HorizontalAlignment.Left)
        f.ListView1.Columns.Add("Installment", pengaturan1(0), HorizontalAlignment.Left)
        f.ListView1.Columns.Add("Install Interval", pengaturan1(0), HorizontalAlignment.Left)
        f.ListView1.Columns.Add("Interval Unit", pengaturan1(0), HorizontalAlignment.Left)
        f.ListView1.Columns.Add("Category", pengaturan1(10), HorizontalAlignment.Left)
        f.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        f.ListView1.Items.Clear()
        ' Tag repeats the pengaturan1 numbers of the 13 columns in order, with 0 for the three
        ' installment columns.
        f.ListView1.Tag = "10|20|10|5|5|10|10|10|10|0|0|0|10"
        f.WindowState = FormWindowState.Maximized
        conn.Open()

        Dim sql As String = "select c.area_code,d.price_list_number,d.term_code,f.term_name,f.installment,f.install_interval,f.interval_unit," & _
            "d.product_code,e.product_name,d.price,d.category,e.unit,e.taxable_product,e.taxable_value,e.type_product " & _
            "from area c,price_list d,product e,term f where d.price_list_number = c.price_list and f.term_code = d.term_code " & _
            "and e.product_code = d.product_code and c.area_code = @area_code "

        Dim cmd = New MySqlCommand(sql, conn)
        cmd.Parameters.AddWithValue("@area_code", Mid(ComboBox1.Tag, 1, Len(ComboBox1.Tag) - 6))
        Dim reader As MySqlDataReader
        reader = cmd.ExecuteReader
        Dim a As Integer = 0
        While reader.Read
            item = f.ListView1.Items.Add(reader.GetString("product_code"))
            item.SubItems.Add(reader.GetString("product_name"))
            item.SubItems.Add(format_currency(reader.GetString("price")))
            item.SubItems.Add(reader.GetString("unit"))
            item.SubItems.Add(reader.GetString("taxable_product"))
            item.SubItems.Add(reader.GetString("taxable_value"))
            item.SubItems.Add(reader.GetString("type_product"))
            item.SubItems.Add(reader.GetString("term_code"))
            item.SubItems.Add(reader.GetString("term_name"))
            item.SubItems.Add(reader.GetString("installment"))
            item.SubItems.Add(reader.GetString("install_interval"))
            item.SubItems.Add(reader.GetString("interval_unit"))
            ' Category codes 0 to 3 are shown as names and any other code as '-'; category_code
            ' turns the names back into codes when the row is copied into the grid.
            Select Case reader.GetString("category")
                Case "0"
                    item.SubItems.Add("Consumen")
                Case "1"
                    item.SubItems.Add("Coordinator")
                Case "2"
                    item.SubItems.Add("Dealer")
                Case "3"
                    item.SubItems.Add("Other")
                Case Else
                    item.SubItems.Add("-")
            End Select
            item.Tag = reader.GetString(0)
            If a Mod 2 = 0 Then
                f.ListView1.Items(a).BackColor = Color.FromArgb(223, 237, 254)
            Else
                f.ListView1.Items(a).BackColor = Color.White
            End If
            a += 1
        End While
        reader.Close()
        cmd.Dispose()
        If f.ListView1.Items.Count <> 0 Then
            f.ListView1.Items(0).Selected = True
        End If
        f.ShowDialog()
        ' f.value fields follow the 13-column order: 0 code, 1 name, 2 formatted price, 3 unit, 4
        ' taxable flag, 5 taxable value, 6 type, 7 term code, 8 term name, 9 installment, 10
        ' install interval, 11 interval unit, 12 category name.
        If f.value <> "" Then
            TextBox42.Text = Split(f.value, "|")(0)

            ' Builds the same category|installment|install_interval|interval_unit Tag as the
            ' column 6 Enter lookup, with the category name turned back into its code, so 'Dealer'
            ' becomes '2'.
            ListView1.SelectedItems(0).Tag = category_code(Split(f.value, "|")(12)) & "|" & Split(f.value, "|")(9) & "|" & Split(f.value, "|")(10) & "|" & Split(f.value, "|")(11)
            ListView1.SelectedItems(0).Text = Split(f.value, "|")(0)
            ListView1.SelectedItems(0).SubItems.Item(1).Text = Split(f.value, "|")(1)

            ListView1.SelectedItems(0).SubItems.Item(2).Text = ""
            ' Column 3 is preset to 1, and columns 7 and 8 both receive the formatted price, so
            ' the row is filled without a separate term lookup.
            ListView1.SelectedItems(0).SubItems.Item(3).Text = "1"
            ListView1.SelectedItems(0).SubItems.Item(4).Text = Split(f.value, "|")(3)
            If Split(f.value, "|")(4) = "Y" Then
                ListView1.SelectedItems(0).SubItems.Item(5).Text = Split(f.value, "|")(5)
            Else
                ListView1.SelectedItems(0).SubItems.Item(5).Text = "0"
            End If
            ListView1.SelectedItems(0).SubItems.Item(6).Text = Split(f.value, "|")(7)
            ListView1.SelectedItems(0).SubItems.Item(7).Text = Split(f.value, "|")(2)
            ListView1.SelectedItems(0).SubItems.Item(8).Text = Split(f.value, "|")(2)

        End If
    End Function

    ' Turns a category name shown in product_list_orig back into its category code.
    Private Function category_code(ByVal name As String) As String
        ' Only the four exact names are mapped; any other text, such as the '-' shown for unknown
        ' codes, is returned unchanged and ends up in the row's Tag as it is.
        Select Case name
            Case "Consumen"
                Return "0"
            Case "Coordinator"
                Return "1"
            Case "Dealer"
                Return "2"
            Case "Other"
                Return "3"
            Case Else
                Return name
        End Select
    End Function

End Class
