' Edits the product lines of a sales order inside ListView1, using TextBox42 as a floating cell
' editor; the editor's horizontal position tells the code which column is being edited. Typing a
' product code in column 0 or a term code in column 6 and pressing Enter checks the code against
' the price list for the area code taken from TextBox2.Tag, then fills the rest of the row. Typing
' "?" opens a lookup dialog instead. The lookups build a list_data form, show it modally and copy
' its pipe-delimited value back into the selected row. Every query uses the shared conn, which
' each step closes and reopens, and jumlah and jumlah_subtotal are called after a row changes.
Imports MySql.Data.MySqlClient
Partial Public Class entry_sales_order_item
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label155 As System.Windows.Forms.Label

    ''' <summary>
    ''' Shared row variable reused by the lookup functions while they add rows to the dialog's list;
    ''' it only ever points at the most recently added row.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' Holds the text of the count query that runs before each detailed lookup in the key handler.
    ''' </summary>
    Dim commandsql_umumqount As String

    ''' <summary>
    ''' Handles every key typed into the cell editor, in a fixed order. The guards come first, and
    ''' Enter is passed to the LostFocus handler. Next, "?" and Enter act on the column found from
    ''' the editor's position. The per-column character filter runs last, so it still sees the key
    ''' after the earlier branches have run.
    ''' </summary>
    Private Sub TextBox42_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox42.KeyPress
        ' With no selected row, every later SelectedItems(0) access would fail, so the key is
        ' ignored.
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        ' The area code used by every query is cut from TextBox2.Tag, so nothing can be looked up
        ' before a customer code is entered.
        If TextBox2.Text = "" Then
            MsgBox("Please Fill customer code, before order product", vbInformation, "Information")
            Exit Sub
        End If
        ' Enter first runs the LostFocus handler and then carries on to the lookup branch further
        ' down.
        If e.KeyChar = Chr(13) Then TextBox42_LostFocus(sender, Nothing)

        ' A question mark is swallowed rather than typed, and it opens the list for the column
        ' being edited.
        If e.KeyChar = "?" Then
            e.KeyChar = ""
            ' Column 0 is recognised when the editor sits two pixels right of the row's X, which
            ' matches cell.X = 2 set when moving to the next row. Column 6 is recognised by
            ' matching that cell's X exactly. In any other column the question mark does nothing.
            If TextBox42.Bounds.X = ListView1.SelectedItems(0).Bounds.X + 2 Then
                Call product_list1()
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                Call jumlah_subtotal()
                selCol = 0
            ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(6).Bounds.X Then
                Call term_list1()
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                Call jumlah_subtotal()
                selCol = 6
            End If
        End If
        ' On Enter, text typed in column 0 or column 6 is validated. Enter in any other column
        ' moves the editor down to column 0 of the next row.
        If e.KeyChar = Chr(13) Then
            'Change Item Selected
            If TextBox42.Bounds.X = ListView1.SelectedItems(0).Bounds.X + 2 Then
                'Product
                commandsql_umumqount = "select count(*) from area c,price_list d,product e where d.price_list_number = c.price_list and e.product_code = d.product_code and c.area_code ='" & MySqlHelper.EscapeString(Mid(TextBox2.Tag, 1, Len(TextBox2.Tag) - 6)) & "' and d.product_code = '" & MySqlHelper.EscapeString(TextBox42.Text) & "'  and d.valid_sales = 'Y' "
                ' A count query built from escaped values runs first, and only price-list rows
                ' with valid_sales 'Y' count. Only when at least one match exists does the
                ' parameterised query below fill the row. The area code is TextBox2.Tag without
                ' its last six characters, so a Tag of 10 characters gives a 4-character area
                ' code.
                If Val(execute_commandsql(commandsql_umumqount, "count", "")) > 0 Then
                    ' The shared connection is closed and reopened so the reader below runs on a
                    ' newly opened connection.
                    conn.Close()
                    conn.Open()
                    Dim commandsql As String = "select distinct e.product_code,e.product_name,e.unit,e.taxable_product,e.taxable_value from area c,price_list d,product e where d.price_list_number = c.price_list and e.product_code = d.product_code and c.area_code =@area_code and d.product_code = @product_code  and d.valid_sales = 'Y' "
                    Dim cmd As MySqlCommand = New MySqlCommand(commandsql, conn)
                    ' Uses the same area-code rule as the count query; the product code is the raw
                    ' editor text.
                    cmd.Parameters.AddWithValue("@area_code", Mid(TextBox2.Tag, 1, Len(TextBox2.Tag) - 6))
                    cmd.Parameters.AddWithValue("@product_code", TextBox42.Text)
                    Dim r As MySqlDataReader = cmd.ExecuteReader()
                    ' DISTINCT collapses several price-list rows for one product into a single
                    ' result. Filling the row clears columns 2, 3 and 6 and the Tag that carries
                    ' term data. It sets columns 7 and 8 to "0" and puts the taxable value in
                    ' column 5 only for products flagged "Y".
                    While r.Read
                        ListView1.SelectedItems(0).Tag = ""
                        ListView1.SelectedItems(0).Text = r.GetString("product_code")
                        ListView1.SelectedItems(0).SubItems(1).Text = r.GetString("product_name")
                        ListView1.SelectedItems(0).SubItems(2).Text = ""
                        ListView1.SelectedItems(0).SubItems(3).Text = ""
                        ListView1.SelectedItems(0).SubItems(4).Text = r.GetString("unit")
                        If r.GetString("taxable_product") = "Y" Then
                            ListView1.SelectedItems(0).SubItems(5).Text = r.GetString("taxable_value")
                        Else
                            ListView1.SelectedItems(0).SubItems(5).Text = "0"
                        End If
                        ListView1.SelectedItems(0).SubItems(6).Text = ""
                        ListView1.SelectedItems(0).SubItems(7).Text = "0"
                        ListView1.SelectedItems(0).SubItems(8).Text = "0"
                        ' After filling, the editor moves onto column 2 of the same row and shows
                        ' that cell's now-empty text; selCol stays at 0.
                        Dim subItemRect As Rectangle = Locate(ListView1.SelectedItems(0).Index, 2)
                        Dim selctedSubItme As ListViewHitTestInfo = Me.ListView1.HitTest(subItemRect.X, subItemRect.Y)
                        TextBox42.Left = ListView1.Left + selctedSubItme.SubItem.Bounds.Left
                        TextBox42.Top = ListView1.Top + selctedSubItme.SubItem.Bounds.Top
                        TextBox42.Width = selctedSubItme.SubItem.Bounds.Width
                        TextBox42.Text = selctedSubItme.SubItem.Text
                        TextBox42.Visible = True
                        TextBox42.Focus()
                        TextBox42.SelectAll()
                        selCol = 0
                    End While
                    r.Close()
                    cmd.Dispose()
                    conn.Close()
                Else
                    ' For an unknown product, columns 1 to 8 and the Tag are cleared, but column 0
                    ' keeps the typed text. The product list then opens so a valid code can be
                    ' picked. jumlah_subtotal runs both before and after the dialog, so it sees
                    ' first the cleared row and then the picked one.
                    ListView1.SelectedItems(0).Tag = ""
                    ListView1.SelectedItems(0).SubItems(1).Text = ""
                    ListView1.SelectedItems(0).SubItems(2).Text = ""
                    ListView1.SelectedItems(0).SubItems(3).Text = ""
                    ListView1.SelectedItems(0).SubItems(4).Text = ""
                    ListView1.SelectedItems(0).SubItems(5).Text = ""
                    ListView1.SelectedItems(0).SubItems(6).Text = ""
                    ListView1.SelectedItems(0).SubItems(7).Text = ""
                    ListView1.SelectedItems(0).SubItems(8).Text = ""
                    Call jumlah_subtotal()
                    Call product_list1()
                    TextBox42.Visible = True
                    TextBox42.Focus()
                    TextBox42.SelectAll()
                    Call jumlah_subtotal()
                    selCol = 0
                End If
            ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(6).Bounds.X Then
                'Term
                commandsql_umumqount = "select count(*) from area c,price_list d,product e,term f where d.price_list_number = c.price_list and f.term_code = d.term_code and e.product_code = d.product_code and c.area_code = '" & MySqlHelper.EscapeString(Mid(TextBox2.Tag, 1, Len(TextBox2.Tag) - 6)) & "' and e.product_code = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).Text) & "' and f.term_code = '" & MySqlHelper.EscapeString(TextBox42.Text) & "'"
                ' The term must exist in the area's price list for the product already in column
                ' 0; the product code comes from the row, not from the editor.
                If Val(execute_commandsql(commandsql_umumqount, "count", "")) > 0 Then
                    conn.Close()
                    conn.Open()
                    Dim commandsql As String = "select c.area_code,d.price_list_number,d.term_code,f.term_name,f.installment,f.install_interval,f.interval_unit,d.price,d.category,e.type_product from area c,price_list d,product e,term f where d.price_list_number = c.price_list and f.term_code = d.term_code and e.product_code = d.product_code and c.area_code = @area_code and e.product_code = @product_code and f.term_code = @term_code"
                    Dim cmd As MySqlCommand = New MySqlCommand(commandsql, conn)
                    cmd.Parameters.AddWithValue("@area_code", Mid(TextBox2.Tag, 1, Len(TextBox2.Tag) - 6))
                    cmd.Parameters.AddWithValue("@product_code", ListView1.SelectedItems(0).Text)
                    cmd.Parameters.AddWithValue("@term_code", TextBox42.Text)
                    Dim r As MySqlDataReader = cmd.ExecuteReader()
                    While r.Read
                        ' The row Tag stores four pipe-separated fields in the order category,
                        ' installment, install_interval, interval_unit. The product branch and
                        ' product_list1 reset this Tag to an empty string.
                        ListView1.SelectedItems(0).Tag = r.GetString("category") & "|" & r.GetString("installment") & "|" & r.GetString("install_interval") & "|" & r.GetString("interval_unit")
                        ListView1.SelectedItems(0).SubItems(6).Text = TextBox42.Text
                        ' The price goes into column 7 through format_currency. jumlah is then
                        ' called with this row's columns 3 and 7, its last subitem index and
                        ' "quantity".
                        ListView1.SelectedItems(0).SubItems(7).Text = format_currency(r.GetString("price"))
                        Call jumlah(ListView1.SelectedItems(0).Index, 3, ListView1.SelectedItems(0).Index, 7, ListView1.SelectedItems(0).Index, ListView1.SelectedItems(0).SubItems.Count - 1, "quantity")
                        Call jumlah_subtotal()
                        ' The editor returns to column 6 showing the accepted term code, ready for
                        ' another change.
                        Dim subItemRect As Rectangle = Locate(ListView1.SelectedItems(0).Index, 6)
                        Dim selctedSubItme As ListViewHitTestInfo = Me.ListView1.HitTest(subItemRect.X, subItemRect.Y)
                        TextBox42.Left = ListView1.Left + selctedSubItme.SubItem.Bounds.Left
                        TextBox42.Top = ListView1.Top + selctedSubItme.SubItem.Bounds.Top
                        TextBox42.Width = selctedSubItme.SubItem.Bounds.Width
                        TextBox42.Text = selctedSubItme.SubItem.Text
                        TextBox42.Visible = True
                        TextBox42.Focus()
                        TextBox42.SelectAll()
                        selCol = 6
                    End While
                    r.Close()
                    cmd.Dispose()
                    conn.Close()
                Else
                    ' For an unknown term, the term, price and Tag are cleared and column 8 is
                    ' reset to "0", while the product columns stay. The term list then opens.
                    ListView1.SelectedItems(0).Tag = ""
                    ListView1.SelectedItems(0).SubItems(6).Text = ""
                    ListView1.SelectedItems(0).SubItems(7).Text = ""
                    ListView1.SelectedItems(0).SubItems(8).Text = "0"
                    Call term_list1()
                    TextBox42.Visible = True
                    TextBox42.Focus()
                    TextBox42.SelectAll()
                    Call jumlah_subtotal()
                    selCol = 6
                End If
            Else
                ' Enter outside columns 0 and 6 moves to the next row, but it stops at row index
                ' 99 or beyond. The next-row access below needs the list to hold a row after the
                ' current one.
                selIndex = ListView1.SelectedItems(0).Index
                If selIndex >= 99 Then
                    Exit Sub
                Else
                    ListView1.Items(selIndex + 1).Selected = True
                    ListView1.EnsureVisible(selIndex + 1)
                    ' The next row is fetched by hit-testing its own bounds. The editor is then
                    ' sized to column 0's width and shifted by the list's position on the form.
                    lvItem = ListView1.GetItemAt(ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.Entire).X, ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)
                    Dim cell As Rectangle = lvItem.Bounds
                    cell.Width = ListView1.Columns(0).Width
                    ' X = 2 is what the "+ 2" test in the "?" and Enter branches looks for, so
                    ' changing one means changing the other.
                    cell.X = 2
                    cell.Y += ListView1.Top
                    cell.X += ListView1.Left
                    TextBox42.Bounds = cell
                    TextBox42.Text = lvItem.Text
                    TextBox42.Visible = True
                    TextBox42.BringToFront()
                    TextBox42.Focus()
                    selCol = 0
                End If
            End If
        End If
        ' The character filter works by column. Column 3 accepts only digits and Backspace, column
        ' 7 also accepts comma and period, and every other column lets keys through. A rejected
        ' key beeps and is cleared.
        If TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(2).Bounds.X Then
        ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(3).Bounds.X Then
            If (e.KeyChar < "0" Or e.KeyChar > "9") And (Not e.KeyChar = vbBack) Then
                Beep()
                e.KeyChar = ""
            End If
        ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(4).Bounds.X Then
        ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(5).Bounds.X Then
        ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(6).Bounds.X Then
        ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(7).Bounds.X Then
            If (e.KeyChar < "0" Or e.KeyChar > "9") And (Not e.KeyChar = ",") And (Not e.KeyChar = ".") And (Not e.KeyChar = vbBack) Then
                Beep()
                e.KeyChar = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the products available in the customer's area, one row per product with valid_sales
    ''' 'Y', and copies the chosen one into the selected row. The selection comes back through
    ''' list_data1.value as pipe-separated fields, read by position in the order the columns are
    ''' added here. Nothing in the row changes when that value is empty.
    ''' </summary>
    Function product_list1() As Boolean
        ' The shared connection is closed first, because opening a MySqlConnection that is already
        ' open throws.
        conn.Close()
        Dim list_data1 As New list_data
        list_data1.Text = "Master Product"
        list_data1.Label155.Text = "List Of Data"
        list_data1.ListView1.Columns.Clear()
        list_data1.ListView1.View = View.Details
        list_data1.ListView1.GridLines = True
        list_data1.ListView1.Scrollable = True
        list_data1.ListView1.FullRowSelect = True
        list_data1.ListView1.Columns.Add("product Code", pengaturan1(30), HorizontalAlignment.Left)
        list_data1.ListView1.Columns.Add("product Name", pengaturan1(70), HorizontalAlignment.Left)
        list_data1.ListView1.Columns.Add("Unit", pengaturan1(0), HorizontalAlignment.Left)
        list_data1.ListView1.Columns.Add("Taxable Product", pengaturan1(0), HorizontalAlignment.Left)
        list_data1.ListView1.Columns.Add("Taxable Value", pengaturan1(0), HorizontalAlignment.Left)
        list_data1.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        list_data1.ListView1.Items.Clear()
        ' The Tag repeats the width arguments given to pengaturan1, in column order and separated
        ' by pipes.
        list_data1.ListView1.Tag = "30|70|0|0|0"
        list_data1.WindowState = FormWindowState.Normal
        list_data1.StartPosition = FormStartPosition.CenterScreen
        conn.Open()
        Dim commandsql As String = "select distinct e.product_code,e.product_name,e.unit,e.taxable_product,e.taxable_value from area c,price_list d,product e where d.price_list_number = c.price_list and e.product_code = d.product_code and c.area_code =@area_code and d.valid_sales = 'Y' "
        Dim cmd As MySqlCommand = New MySqlCommand(commandsql, conn)
        cmd.Parameters.AddWithValue("@area_code", Mid(TextBox2.Tag, 1, Len(TextBox2.Tag) - 6))
        Dim r As MySqlDataReader = cmd.ExecuteReader()
        Dim ia As Integer
        ia = 0
        While r.Read
            item = list_data1.ListView1.Items.Add(r.GetString("product_code"))
            item.SubItems.Add(r.GetString("product_name"))
            item.SubItems.Add(r.GetString("unit"))
            item.SubItems.Add(r.GetString("taxable_product"))
            item.SubItems.Add(r.GetString("taxable_value"))
            ' The item Tag holds field 0 of the query, the product code.
            item.Tag = r.GetString(0)
            ' Rows are banded: even indexes are light blue and odd ones white. ia equals the new
            ' item's index because the list was cleared above and items are appended in order.
            If ia Mod 2 = 0 Then
                list_data1.ListView1.Items(ia).BackColor = Color.FromArgb(223, 237, 254)
            Else
                list_data1.ListView1.Items(ia).BackColor = Color.White
            End If
            ia += 1
        End While
        r.Close()
        cmd.Dispose()
        ' Preselects the first row so the dialog opens with a choice already made; an empty result
        ' leaves nothing selected.
        If Not list_data1.ListView1.Items.Count = 0 Then
            list_data1.ListView1.Items(0).Selected = True
        End If
        ' The connection is closed before the modal dialog, so it is not held open while the user
        ' chooses.
        conn.Close()
        list_data1.ShowDialog()
        ' Take a value of "P01|Soap|PCS|Y|10" as an example. It puts P01 in column 0 and in the
        ' editor, Soap in column 1, PCS in column 4 and 10 in column 5; with "N" instead of "Y",
        ' column 5 gets "0". As in the Enter path, the Tag and columns 2, 3 and 6 are emptied, and
        ' columns 7 and 8 are set to "0".
        If Not list_data1.value = "" Then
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
        list_data1.Dispose()
    End Function

    ''' <summary>
    ''' Lists every price-list entry for the area, one row per product and term with its price. It
    ''' then fills the whole row from the chosen entry, term and price included. Unlike
    ''' product_list1, it applies no valid_sales filter, shows thirteen columns in a maximized
    ''' dialog and sets column 3 to "1".
    ''' </summary>
    Function product_list_orig() As Boolean
        conn.Close()
        Dim list_data1 As New list_data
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
        list_data1.ListView1.Tag = "10|20|10|5|5|10|10|10|10|0|0|0|10"
        list_data1.WindowState = FormWindowState.Maximized
        conn.Open()
        ' Joining term gives one row per product and term combination; there is no DISTINCT here.
        Dim commandsql As String = "select c.area_code,d.price_list_number,d.term_code,f.term_name,f.installment,f.install_interval,f.interval_unit,d.product_code,e.product_name,d.price,d.category,e.unit,e.taxable_product,e.taxable_value,e.type_product from area c,price_list d,product e,term f where d.price_list_number = c.price_list and f.term_code = d.term_code and e.product_code = d.product_code and c.area_code = @area_code "
        Dim cmd As MySqlCommand = New MySqlCommand(commandsql, conn)
        cmd.Parameters.AddWithValue("@area_code", Mid(TextBox2.Tag, 1, Len(TextBox2.Tag) - 6))
        Dim r As MySqlDataReader = cmd.ExecuteReader()
        Dim ia As Integer
        ia = 0
        While r.Read
            item = list_data1.ListView1.Items.Add(r.GetString("product_code"))
            item.SubItems.Add(r.GetString("product_name"))
            item.SubItems.Add(format_currency(r.GetString("price")))
            item.SubItems.Add(r.GetString("unit"))
            item.SubItems.Add(r.GetString("taxable_product"))
            item.SubItems.Add(r.GetString("taxable_value"))
            item.SubItems.Add(r.GetString("type_product"))
            item.SubItems.Add(r.GetString("term_code"))
            item.SubItems.Add(r.GetString("term_name"))
            item.SubItems.Add(r.GetString("installment"))
            item.SubItems.Add(r.GetString("install_interval"))
            item.SubItems.Add(r.GetString("interval_unit"))
            ' The numeric category code is shown as a label, and codes outside 0 to 3 become "-".
            Select Case r.GetString("category")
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
            ' Field 0 of this query is c.area_code, so here the item Tag holds the area rather
            ' than the product code.
            item.Tag = r.GetString(0)
            If ia Mod 2 = 0 Then
                list_data1.ListView1.Items(ia).BackColor = Color.FromArgb(223, 237, 254)
            Else
                list_data1.ListView1.Items(ia).BackColor = Color.White
            End If
            ia += 1
        End While
        r.Close()
        cmd.Dispose()
        If Not list_data1.ListView1.Items.Count = 0 Then
            list_data1.ListView1.Items(0).Selected = True
        End If
        list_data1.ShowDialog()
        ' Fields are read in the column order above: 0 code, 1 name, 2 formatted price, 3 unit, 4
        ' taxable flag, 5 taxable value, 7 term code, 9 to 11 installment fields, 12 category
        ' label.
        If Not list_data1.value = "" Then
            TextBox42.Text = Split(list_data1.value, "|")(0)
            ' The row Tag gets the same four-field layout as the term lookup. Its first field,
            ' though, is the category label such as "Dealer", not the numeric code that the term
            ' lookup stores.
            ListView1.SelectedItems(0).Tag = Split(list_data1.value, "|")(12) & "|" & Split(list_data1.value, "|")(9) & "|" & Split(list_data1.value, "|")(10) & "|" & Split(list_data1.value, "|")(11)
            ListView1.SelectedItems(0).Text = Split(list_data1.value, "|")(0)
            ListView1.SelectedItems(0).SubItems(1).Text = Split(list_data1.value, "|")(1)
            ListView1.SelectedItems(0).SubItems(2).Text = ""
            ListView1.SelectedItems(0).SubItems(3).Text = "1"
            ListView1.SelectedItems(0).SubItems(4).Text = Split(list_data1.value, "|")(3)
            If Split(list_data1.value, "|")(4) = "Y" Then
                ListView1.SelectedItems(0).SubItems(5).Text = Split(list_data1.value, "|")(5)
            Else
                ListView1.SelectedItems(0).SubItems(5).Text = "0"
            End If
            ListView1.SelectedItems(0).SubItems(6).Text = Split(list_data1.value, "|")(7)
            ' Columns 7 and 8 both receive the formatted price from field 2, and jumlah is not
            ' called on this path.
            ListView1.SelectedItems(0).SubItems(7).Text = Split(list_data1.value, "|")(2)
            ListView1.SelectedItems(0).SubItems(8).Text = Split(list_data1.value, "|")(2)
        End If
    End Function
End Class
