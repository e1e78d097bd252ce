' Handles product and payment-term entry on an order grid, ListView1, edited through a floating
' text box, TextBox42, that is moved over the active cell. The key-press handler works out which
' column is being edited from the box's X position. A '?' opens a picker dialog, Enter checks the
' typed product or term code against the price list of the area taken from ComboBox1.Tag and fills
' the row, and other keys are filtered for the numeric columns. product_list1 and
' product_list_orig fill a list_data dialog from MySQL and copy the picked pipe-separated value
' back into the selected row, all over the shared connect.conn.
Imports MySql.Data.MySqlClient

Partial Public Class entry_sales_order_item_lama_vat
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label155 As System.Windows.Forms.Label

    ''' <summary>
    ''' Row most recently added to a picker dialog's list; shared by both picker functions and
    ''' reassigned for every reader row.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' SQL text of the count query built by the key-press handler, kept at form level and
    ''' overwritten on each Enter in the product or term column.
    ''' </summary>
    Dim commandsql_umumqount As String

    ''' <summary>
    ''' Edits run only on a selected row with a customer chosen. Enter first runs the lost-focus
    ''' handler, then validates the cell, and finally the keystroke is filtered by column. Every
    ''' branch reads ListView1.SelectedItems(0), so the guard on the selection count must stay
    ''' first.
    ''' </summary>
    Private Sub TextBox42_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox42.KeyPress
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' The customer combo is required because every query below takes its area code from
        ' ComboBox1.Tag.
        If ComboBox1.Text = "" Then
            MsgBox("Please Fill customer code, before order product", MsgBoxStyle.Information, "Information")
        Else
            ' Enter triggers the lost-focus handler with no event arguments before the lookup
            ' further down, so that handler runs first on every Enter.
            If e.KeyChar = Chr(13) Then
                TextBox42_LostFocus(sender, Nothing)
            End If
            ' A '?' opens a picker for the column under the editor: product list in column 0, term
            ' list in column 6. The editor is then re-shown and focused, and totals are
            ' recomputed.
            If e.KeyChar = "?" Then
                e.KeyChar = ""
                ' The column is found by comparing X coordinates. The editor placed over column 0
                ' sits at X = 2 plus the list's Left (see the next-row branch below), while column
                ' 6 is matched against that cell's own bounds.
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

            ' Enter in column 0 validates a product code, Enter in column 6 validates a term code,
            ' and Enter anywhere else moves the editor to column 0 of the next row.
            If e.KeyChar = Chr(13) Then
                If TextBox42.Bounds.X = ListView1.SelectedItems(0).Bounds.X + 2 Then
                    ' Counts price-list rows for the typed product in the customer's area. The
                    ' area code is ComboBox1.Tag without its last six characters: a 10-character
                    ' Tag gives its first 4. A Tag shorter than six characters makes the Mid
                    ' length negative, and Mid raises an exception.
                    commandsql_umumqount = "select count(*) from area c,price_list d,product e where d.price_list_number = c.price_list and e.product_code = d.product_code and c.area_code ='" & Mid(ComboBox1.Tag, 1, Len(ComboBox1.Tag) - 6) & "' and d.product_code = '" & MySqlHelper.EscapeString(TextBox42.Text) & "' "
                    If Val(execute_commandsql(commandsql_umumqount, "count", "")) > 0 Then
                        ' The shared connection is closed and reopened so the reader below starts
                        ' on an open connection whatever state the count query left it in.
                        connect.conn.Close()
                        connect.conn.Open()

                        Dim sqlx As String = "select distinct e.product_code,e.product_name,e.unit,e.taxable_product,e.taxable_value from area c,price_list d,product e where d.price_list_number = c.price_list and e.product_code = d.product_code and c.area_code ='" & Mid(ComboBox1.Tag, 1, Len(ComboBox1.Tag) - 6) & "' and d.product_code = @product_code "
                        Dim cmd As MySqlCommand = New MySqlCommand(sqlx, connect.conn)
                        cmd.Parameters.AddWithValue("@product_code", TextBox42.Text)
                        Dim reader As MySqlDataReader
                        reader = cmd.ExecuteReader()
                        ' The select is distinct on product fields, so one row is normal. If
                        ' several rows come back, each overwrites the same cells and the last one
                        ' wins.
                        While reader.Read
                            ' Choosing a product clears the row's Tag, term and price cells, so
                            ' term data from a previous product can't survive. The term must then
                            ' be entered again in column 6.
                            ListView1.SelectedItems(0).Tag = ""
                            ListView1.SelectedItems(0).Text = reader.GetString("product_code")
                            ListView1.SelectedItems(0).SubItems(1).Text = reader.GetString("product_name")
                            ListView1.SelectedItems(0).SubItems(2).Text = ""
                            ListView1.SelectedItems(0).SubItems(3).Text = ""
                            ListView1.SelectedItems(0).SubItems(4).Text = reader.GetString("unit")

                            ' A taxable value is shown only when the product is flagged "Y"; any
                            ' other flag gives a tax of "0".
                            If reader.GetString("taxable_product") = "Y" Then
                                ListView1.SelectedItems(0).SubItems(5).Text = reader.GetString("taxable_value")
                            Else
                                ListView1.SelectedItems(0).SubItems(5).Text = "0"
                            End If
                            ListView1.SelectedItems(0).SubItems(6).Text = ""
                            ListView1.SelectedItems(0).SubItems(7).Text = "0"
                            ListView1.SelectedItems(0).SubItems(8).Text = "0"

                            ' Moves the editor onto the cell Locate returns for column 2 of this
                            ' row. The hit-test supplies the subitem bounds, which are offset by
                            ' the list's Left and Top because the box lives on the form, not
                            ' inside the list.
                            Dim subItemRect As Rectangle = Locate(ListView1.SelectedItems(0).Index, 2)
                            Dim selectedSubItem As ListViewHitTestInfo = ListView1.HitTest(subItemRect.X, subItemRect.Y)
                            TextBox42.Left = ListView1.Left + selectedSubItem.SubItem.Bounds.Left
                            TextBox42.Top = ListView1.Top + selectedSubItem.SubItem.Bounds.Top
                            TextBox42.Width = selectedSubItem.SubItem.Bounds.Width
                            TextBox42.Text = selectedSubItem.SubItem.Text
                            TextBox42.Visible = True
                            TextBox42.Focus()
                            TextBox42.SelectAll()
                            selCol = 0
                        End While
                        reader.Close()
                        cmd.Dispose()
                        connect.conn.Close()
                    Else
                        ' An unknown product code keeps the typed code in the row's Text, blanks
                        ' every other cell, and opens the product picker. Totals are recomputed
                        ' before and after the picker, so they reflect both the cleared row and
                        ' whatever was picked.
                        ListView1.SelectedItems(0).Tag = ""
                        ListView1.SelectedItems(0).SubItems(1).Text = ""
                        ListView1.SelectedItems(0).SubItems(2).Text = ""
                        ListView1.SelectedItems(0).SubItems(3).Text = ""
                        ListView1.SelectedItems(0).SubItems(4).Text = ""
                        ListView1.SelectedItems(0).SubItems(5).Text = ""
                        ListView1.SelectedItems(0).SubItems(6).Text = ""
                        ListView1.SelectedItems(0).SubItems(7).Text = ""
                        ListView1.SelectedItems(0).SubItems(8).Text = ""
                        jumlah_subtotal()

                        product_list1()
                        TextBox42.Visible = True
                        TextBox42.Focus()
                        TextBox42.SelectAll()
                        jumlah_subtotal()

                        selCol = 0
                    End If

                ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(6).Bounds.X Then
                    ' A term is checked against the row's product code (its Text) and the typed
                    ' term code, within the same area price list, so the product must be entered
                    ' before the term.
                    commandsql_umumqount = "select count(*) from area c,price_list d,product e,term f where d.price_list_number = c.price_list and f.term_code = d.term_code and e.product_code = d.product_code and c.area_code = '" & Mid(ComboBox1.Tag, 1, Len(ComboBox1.Tag) - 6) & "' and e.product_code = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).Text) & "' and f.term_code = '" & MySqlHelper.EscapeString(TextBox42.Text) & "'"
                    If Val(execute_commandsql(commandsql_umumqount, "count", "")) > 0 Then
                        connect.conn.Close()
                        connect.conn.Open()

                        Dim sqlx As String = "select c.area_code,d.price_list_number,d.term_code,f.term_name,f.installment,f.install_interval,f.interval_unit,d.price,d.category,e.type_product from area c,price_list d,product e,term f where d.price_list_number = c.price_list and f.term_code = d.term_code and e.product_code = d.product_code and c.area_code = '" & Mid(ComboBox1.Tag, 1, Len(ComboBox1.Tag) - 6) & "' and e.product_code = @product_code and f.term_code = @term_code"
                        Dim cmd As MySqlCommand = New MySqlCommand(sqlx, connect.conn)
                        cmd.Parameters.AddWithValue("@product_code", ListView1.SelectedItems(0).Text)
                        cmd.Parameters.AddWithValue("@term_code", TextBox42.Text)
                        Dim reader As MySqlDataReader
                        reader = cmd.ExecuteReader()
                        While reader.Read
                            ' Row Tag holds "category|installment|install_interval|interval_unit".
                            ' For example, category 2 with 12 installments at interval 1 gives
                            ' "2|12|1|" followed by the unit.
                            ListView1.SelectedItems(0).Tag = reader.GetString("category") & "|" & reader.GetString("installment") & "|" & reader.GetString("install_interval") & "|" & reader.GetString("interval_unit")
                            ListView1.SelectedItems(0).SubItems(6).Text = TextBox42.Text
                            ' The price goes into column 7. jumlah then receives this row with
                            ' columns 3 and 7, the last subitem index (8 for a nine-cell row) and
                            ' the label "quantity", after which the subtotal is refreshed.
                            ListView1.SelectedItems(0).SubItems(7).Text = format_currency(reader.GetString("price"))
                            jumlah(ListView1.SelectedItems(0).Index, 3, ListView1.SelectedItems(0).Index, 7, ListView1.SelectedItems(0).Index, ListView1.SelectedItems(0).SubItems.Count - 1, "quantity")
                            jumlah_subtotal()

                            Dim subItemRect As Rectangle = Locate(ListView1.SelectedItems(0).Index, 6)
                            Dim selectedSubItem As ListViewHitTestInfo = ListView1.HitTest(subItemRect.X, subItemRect.Y)
                            TextBox42.Left = ListView1.Left + selectedSubItem.SubItem.Bounds.Left
                            TextBox42.Top = ListView1.Top + selectedSubItem.SubItem.Bounds.Top
                            TextBox42.Width = selectedSubItem.SubItem.Bounds.Width
                            TextBox42.Text = selectedSubItem.SubItem.Text
                            TextBox42.Visible = True
                            TextBox42.Focus()
                            TextBox42.SelectAll()
                            selCol = 6
                        End While
                        reader.Close()
                        cmd.Dispose()
                        connect.conn.Close()
                    Else
                        ' An invalid term clears the row Tag, the term and the price, sets column
                        ' 8 to "0", and opens the term picker.
                        ListView1.SelectedItems(0).Tag = ""
                        ListView1.SelectedItems(0).SubItems(6).Text = ""
                        ListView1.SelectedItems(0).SubItems(7).Text = ""
                        ListView1.SelectedItems(0).SubItems(8).Text = "0"

                        term_list1()

                        TextBox42.Visible = True
                        TextBox42.Focus()
                        TextBox42.SelectAll()
                        jumlah_subtotal()

                        selCol = 6
                    End If
                Else
                    ' Rows up to index 199 are navigated. On row 198, Enter moves to 199; on row
                    ' 199 it does nothing, so Items(selIndex + 1) is never read past that index.
                    selIndex = ListView1.SelectedItems(0).Index

                    If selIndex >= 199 Then
                        Exit Sub
                    Else
                        ListView1.Items(selIndex + 1).Selected = True
                        ListView1.EnsureVisible(selIndex + 1)
                        ' The newly selected row is looked up again by hit-testing its own bounds,
                        ' so lvItem is the row the editor will cover.
                        lvItem = ListView1.GetItemAt(ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.Entire).X, ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)
                        Dim bounds As Rectangle = lvItem.Bounds
                        ' Editor geometry for column 0 of the new row: column 0's width, X fixed
                        ' at 2, and both coordinates shifted by the list's position on the form.
                        bounds.Width = ListView1.Columns(0).Width
                        bounds.X = 2
                        bounds.Y = bounds.Y + ListView1.Top
                        bounds.X = bounds.X + ListView1.Left
                        TextBox42.Bounds = bounds
                        TextBox42.Text = lvItem.Text
                        TextBox42.Visible = True
                        TextBox42.BringToFront()
                        TextBox42.Focus()
                        selCol = 0
                    End If
                End If
            End If
            ' Keystroke filter by edited column. Only columns 3 and 7 are restricted: they take
            ' digits, comma, period and backspace, and anything else beeps and is discarded.
            ' Columns 2, 4, 5 and 6 pass every key.
            If TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(2).Bounds.X Then
            ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(3).Bounds.X Then
                If ((e.KeyChar < "0") Or (e.KeyChar > "9")) And (e.KeyChar <> ",") And (e.KeyChar <> ".") And (e.KeyChar <> Chr(8)) Then
                    Beep()
                    e.KeyChar = ""
                End If
            ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(4).Bounds.X Then
            ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(5).Bounds.X Then
            ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(6).Bounds.X Then
            ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(7).Bounds.X Then
                If ((e.KeyChar < "0") Or (e.KeyChar > "9")) And (e.KeyChar <> ",") And (e.KeyChar <> ".") And (e.KeyChar <> Chr(8)) Then
                    Beep()
                    e.KeyChar = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows a list_data dialog of distinct products priced in the customer's area and, when one is
    ''' picked, writes it into the selected order row. That resets the row's Tag, term and price
    ''' just as a valid typed product does.
    ''' </summary>
    Function product_list1() As Boolean
        ' Closed first so the Open below starts from a closed connection, since opening an already
        ' open MySqlConnection raises an exception.
        connect.conn.Close()

        Dim list_data1 As New list_data()

        list_data1.Text = "Master Product"
        list_data1.Label155.Text = "List Of Data"
        list_data1.ListView1.Columns.Clear()
        list_data1.ListView1.View = View.Details
        list_data1.ListView1.GridLines = True
        list_data1.ListView1.Scrollable = True
        list_data1.ListView1.FullRowSelect = True
        ' Column widths come from pengaturan1; the dialog's list Tag repeats the same numbers in
        ' column order.
        list_data1.ListView1.Columns.Add("product Code", pengaturan1(30), HorizontalAlignment.Left)
        list_data1.ListView1.Columns.Add("product Name", pengaturan1(70), HorizontalAlignment.Left)
        list_data1.ListView1.Columns.Add("Unit", pengaturan1(0), HorizontalAlignment.Left)
        list_data1.ListView1.Columns.Add("Taxable Product", pengaturan1(0), HorizontalAlignment.Left)
        list_data1.ListView1.Columns.Add("Taxable Value", pengaturan1(0), HorizontalAlignment.Left)

        list_data1.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        list_data1.ListView1.Items.Clear()
        list_data1.ListView1.Tag = "30|70|0|0|0"

        list_data1.WindowState = FormWindowState.Normal
        list_data1.StartPosition = FormStartPosition.CenterScreen
        connect.conn.Open()

        Dim sqlx As String = "select distinct e.product_code,e.product_name,e.unit,e.taxable_product,e.taxable_value from area c,price_list d,product e where d.price_list_number = c.price_list and e.product_code = d.product_code and c.area_code ='" & Mid(ComboBox1.Tag, 1, Len(ComboBox1.Tag) - 6) & "' "
        Dim cmd As MySqlCommand = New MySqlCommand(sqlx, connect.conn)
        Dim reader As MySqlDataReader
        reader = cmd.ExecuteReader()
        Dim x As Integer = 0
        While reader.Read
            item = list_data1.ListView1.Items.Add(reader.GetString("product_code"))
            item.SubItems.Add(reader.GetString("product_name"))
            item.SubItems.Add(reader.GetString("unit"))
            item.SubItems.Add(reader.GetString("taxable_product"))
            item.SubItems.Add(reader.GetString("taxable_value"))
            ' The item Tag is column 0 of the query, the product code.
            item.Tag = reader.GetString(0)
            ' Alternating row colours: even indices light blue (223, 237, 254), odd indices white.
            ' x tracks the index of the item just added.
            If (x Mod 2 = 0) Then
                list_data1.ListView1.Items(x).BackColor = Color.FromArgb(223, 237, 254)
            Else
                list_data1.ListView1.Items(x).BackColor = Color.White
            End If
            x = x + 1
        End While
        reader.Close()
        cmd.Dispose()

        ' The first row is preselected only when the query returned rows, so an empty list opens
        ' with nothing selected.
        If list_data1.ListView1.Items.Count <> 0 Then
            list_data1.ListView1.Items(0).Selected = True
        End If
        ' The connection is closed before the modal dialog opens, so it isn't held open while the
        ' user browses.
        connect.conn.Close()

        list_data1.ShowDialog()

        ' An empty value means nothing was picked, and the row is left untouched. Otherwise the
        ' pipe-separated fields are read as 0 code, 1 name, 2 unit, 3 taxable flag and 4 taxable
        ' value, the same order as the dialog columns added above.
        If list_data1.value <> "" Then
            TextBox42.Text = Split(list_data1.value, "|")(0)
            ListView1.SelectedItems(0).Tag = ""
            ListView1.SelectedItems(0).Text = Split(list_data1.value, "|")(0)
            ListView1.SelectedItems(0).SubItems(1).Text = Split(list_data1.value, "|")(1)
            ListView1.SelectedItems(0).SubItems(2).Text = ""
            ListView1.SelectedItems(0).SubItems(3).Text = ""
            ListView1.SelectedItems(0).SubItems(4).Text = Split(list_data1.value, "|")(2)

            If Split(list_data1.value, "|")(3) = "Y" Then
                ListView1.SelectedItems(0).SubItems(5).Text = Split(list_data1.value, "|")(4)
            Else
                ListView1.SelectedItems(0).SubItems(5).Text = "0"
            End If
            ListView1.SelectedItems(0).SubItems(6).Text = ""
            ListView1.SelectedItems(0).SubItems(7).Text = "0"
            ListView1.SelectedItems(0).SubItems(8).Text = "0"
        End If
        ' Disposed only after value has been read, because the row update depends on it.
        list_data1.Dispose()
    End Function


    ''' <summary>
    ''' Lists every area price-list entry with its product, price, term and category in a maximized
    ''' list_data dialog. On a pick it fills the whole row at once: product, quantity "1", term,
    ''' price, and a Tag in the same four-field layout the term lookup builds.
    ''' </summary>
    Function product_list_orig() As Boolean
        connect.conn.Close()

        Dim list_data1 As New list_data()

        list_data1.Text = "Master Product"
        list_data1.Label155.Text = "List Of Data"
        list_data1.ListView1.Columns.Clear()
        list_data1.ListView1.View = View.Details
        list_data1.ListView1.GridLines = True
        list_data1.ListView1.Scrollable = True
        list_data1.ListView1.FullRowSelect = True
        list_data1.ListView1.Columns.Add("product Code", pengaturan1(10), HorizontalAlignment.Left)
        list_data1.ListView1.Columns.Add("product Name", pengaturan1(20), HorizontalAlignment.Left)
        list_data1.ListView1.Columns.Add("Price", pengaturan1(10), HorizontalAlignment.Left)
        list_data1.ListView1.Columns.Add("Unit", pengaturan1(5), HorizontalAlignment.Left)
        list_data1.ListView1.Columns.Add("Taxable Product", pengaturan1(5), HorizontalAlignment.Left)
        list_data1.ListView1.Columns.Add("Taxable Value", pengaturan1(10), HorizontalAlignment.Left)
        list_data1.ListView1.Columns.Add("Type Product", pengaturan1(10), HorizontalAlignment.Left)
        list_data1.ListView1.Columns.Add("Term Code", pengaturan1(10), HorizontalAlignment.Left)
        list_data1.ListView1.Columns.Add("Term Name", pengaturan1(10), HorizontalAlignment.Left)
        list_data1.ListView1.Columns.Add("Installment", pengaturan1(0), HorizontalAlignment.Left)
        list_data1.ListView1.Columns.Add("Install Interval", pengaturan1(0), HorizontalAlignment.Left)
        list_data1.ListView1.Columns.Add("Interval Unit", pengaturan1(0), HorizontalAlignment.Left)
        list_data1.ListView1.Columns.Add("Category", pengaturan1(10), HorizontalAlignment.Left)

        list_data1.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        list_data1.ListView1.Items.Clear()
        ' Dialog list Tag repeats the width numbers passed to pengaturan1, in column order.
        list_data1.ListView1.Tag = "10|20|10|5|5|10|10|10|10|0|0|0|10"

        list_data1.WindowState = FormWindowState.Maximized
        connect.conn.Open()

        ' One dialog row per price-list entry, so a product with several terms or categories
        ' appears once for each combination.
        Dim sqlx As String = "select c.area_code,d.price_list_number,d.term_code,f.term_name,f.installment,f.install_interval,f.interval_unit,d.product_code,e.product_name,d.price,d.category,e.unit,e.taxable_product,e.taxable_value,e.type_product from area c,price_list d,product e,term f where d.price_list_number = c.price_list and f.term_code = d.term_code and e.product_code = d.product_code and c.area_code = '" & Mid(ComboBox1.Tag, 1, Len(ComboBox1.Tag) - 6) & "' "
        Dim cmd As MySqlCommand = New MySqlCommand(sqlx, connect.conn)
        Dim reader As MySqlDataReader
        reader = cmd.ExecuteReader()
        Dim x As Integer = 0
        While reader.Read
            item = list_data1.ListView1.Items.Add(reader.GetString("product_code"))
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

            ' Category codes 0 to 3 are shown as Consumen, Coordinator, Dealer and Other, and any
            ' other code as "-". The row Tag built below therefore carries this display text, not
            ' the raw code.
            Dim str = reader.GetString("category")
            Select Case str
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

            ' Item Tag is column 0 of this query, the area code, not the product code.
            item.Tag = reader.GetString(0)
            If (x Mod 2 = 0) Then
                list_data1.ListView1.Items(x).BackColor = Color.FromArgb(223, 237, 254)
            Else
                list_data1.ListView1.Items(x).BackColor = Color.White
            End If
            x = x + 1
        End While
        reader.Close()
        cmd.Dispose()

        If list_data1.ListView1.Items.Count <> 0 Then
            list_data1.ListView1.Items(0).Selected = True
        End If

        list_data1.ShowDialog()

        ' Fields are read by index: 0 code, 1 name, 2 price, 3 unit, 4 taxable flag, 5 taxable
        ' value, 7 term code, 9 to 11 installment fields, 12 category. The Tag is assembled as
        ' category, installment, interval, unit to match the term lookup's format.
        If list_data1.value <> "" Then
            TextBox42.Text = Split(list_data1.value, "|")(0)
            ListView1.SelectedItems(0).Tag = Split(list_data1.value, "|")(12) & "|" & Split(list_data1.value, "|")(9) & "|" & Split(list_data1.value, "|")(10) & "|" & Split(list_data1.value, "|")(11)
            ListView1.SelectedItems(0).Text = Split(list_data1.value, "|")(0)
            ListView1.SelectedItems(0).SubItems(1).Text = Split(list_data1.value, "|")(1)
            ListView1.SelectedItems(0).SubItems(2).Text = ""
            ' Quantity starts at "1", and both price columns 7 and 8 receive the listed price.
            ' With quantity 1 the two are equal until the quantity is edited.
            ListView1.SelectedItems(0).SubItems(3).Text = "1"
            ListView1.SelectedItems(0).SubItems(4).Text = Split(list_data1.value, "|")(3)
            If Split(list_data1.value, "|")(4) = "Y" Then
                ListView1.SelectedItems(0).SubItems(5).Text = Split(list_data1.value, "|")(5)
            Else
                ListView1.SelectedItems(0).SubItems(5).Text = "0"
            End If
            ListView1.SelectedItems(0).SubItems(6).Text = Split(list_data1.value, "|")(7)
            ListView1.SelectedItems(0).SubItems(7).Text = Split(list_data1.value, "|")(2)
            ListView1.SelectedItems(0).SubItems(8).Text = Split(list_data1.value, "|")(2)
        End If
    End Function
End Class
