' Edits sales order lines in place on ListView1 by laying TextBox42 or ComboBox4 over the chosen
' cell and writing what the user types back into that row. Product codes and term codes are
' checked against the area's price list. term_list1 fills a row's term, price and row Tag from a
' term picker dialog. Whenever a quantity, price or term changes, jumlah recomputes that row's
' amount and jumlah_subtotal recomputes the order totals. Column navigation depends on the shared
' selCol and lvItem fields, and every handler assumes ListView1 has a selected row.
Imports MySql.Data.MySqlClient
Partial Public Class entry_sales_order_item
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows a list_data dialog with the terms priced for the selected product in the current area.
    ''' The chosen term, price and category are copied into the selected row, and its amount and the
    ''' order totals are then recomputed. Returns no value on any path.
    ''' </summary>
    Public Function term_list1() As Boolean
        ' Closes the shared connection before reopening it below, so that an earlier open state
        ' cannot make Open fail.
        conn.Close()
        Dim command_sql_cari As MySqlCommand
        Dim query_cari As String
        Dim reader As MySqlDataReader
        Dim i As Integer

        Dim data_list As New list_data
        data_list.Text = "Master Term"
        data_list.Label155.Text = "List Of Data"
        data_list.ListView1.Columns.Clear()

        data_list.ListView1.View = View.Details
        data_list.ListView1.GridLines = True
        data_list.ListView1.Scrollable = True
        data_list.ListView1.FullRowSelect = True
        data_list.ListView1.Columns.Add("Term Code", pengaturan1(15), HorizontalAlignment.Left)
        data_list.ListView1.Columns.Add("Term Name", pengaturan1(35), HorizontalAlignment.Left)
        ' A width of pengaturan1(0) hides the Price column in the picker, but its text still comes
        ' back in the dialog's value string.
        data_list.ListView1.Columns.Add("Price", pengaturan1(0), HorizontalAlignment.Left)
        data_list.ListView1.Columns.Add("Category", pengaturan1(15), HorizontalAlignment.Left)
        data_list.ListView1.Columns.Add("installment", pengaturan1(10), HorizontalAlignment.Left)
        data_list.ListView1.Columns.Add("install interval", pengaturan1(10), HorizontalAlignment.Left)
        data_list.ListView1.Columns.Add("interval unit", pengaturan1(15), HorizontalAlignment.Left)
        data_list.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        data_list.ListView1.Items.Clear()
        ' These numbers are the same ones passed to pengaturan1 for each column above, kept in the
        ' same order.
        data_list.ListView1.Tag = "15|35|0|15|10|10|15"
        conn.Open()
        ' Joins area to its price list, the price list to term and product, and filters by the
        ' area code and product code. The result is every term priced for this product in this
        ' area.
        query_cari = "select c.area_code,d.price_list_number,d.term_code,f.term_name,f.installment,f.install_interval,f.interval_unit,d.price,d.category,e.type_product " & _
                     "from area c,price_list d,product e,term f " & _
                     "where d.price_list_number = c.price_list and f.term_code = d.term_code and " & _
                     "e.product_code = d.product_code and c.area_code = @area_code and e.product_code = @product_code"


        command_sql_cari = New MySqlCommand(query_cari, conn)
        ' The area code is TextBox2.Tag without its last six characters, so a 10-character tag
        ' gives its first 4.
        command_sql_cari.Parameters.AddWithValue("@area_code", Mid(TextBox2.Tag, 1, Len(TextBox2.Tag) - 6))
        command_sql_cari.Parameters.AddWithValue("@product_code", ListView1.SelectedItems(0).Text)
        reader = command_sql_cari.ExecuteReader
        i = 0
        Do While reader.Read
            item = data_list.ListView1.Items.Add(reader.GetString("term_code"))
            item.SubItems.Add(reader.GetString("term_name"))
            item.SubItems.Add(format_currency(reader.GetString("price")))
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
            item.SubItems.Add(reader.GetString("installment"))
            item.SubItems.Add(reader.GetString("install_interval"))
            item.SubItems.Add(reader.GetString("interval_unit"))
            item.Tag = reader.GetString(0)
            ' The row Tag carries the area code, overwriting the value set on the line above with
            ' the same column.
            data_list.ListView1.Items(i).Tag = reader.GetString("area_code")

            ' Alternates the row background: even indexes are tinted and odd indexes are white.
            If i Mod 2 = 0 Then
                data_list.ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                data_list.ListView1.Items(i).BackColor = Color.White
            End If
            i = i + 1
        Loop
        reader.Close()
        command_sql_cari.Dispose()
        ' Preselects the first term so the dialog opens with a selection when any rows matched.
        If data_list.ListView1.Items.Count <> 0 Then
            data_list.ListView1.Items(0).Selected = True
        End If
        data_list.ShowDialog()
        ' An empty value means the dialog was closed without a choice, and the row is left as it
        ' was.
        If data_list.value <> "" Then
            Dim jabatan As String
            jabatan = ""
            ' value is read by position in column order: 0 term code, 2 price, 3 category text,
            ' then 4-6 installment, install interval and interval unit.
            TextBox42.Text = Split(data_list.value, "|")(0)

            Select Case Split(data_list.value, "|")(3)
                Case "Consumen"
                    jabatan = "0"
                Case "Coordinator"
                    jabatan = "1"
                Case "Dealer"
                    jabatan = "2"
                Case "Other"
                    jabatan = "3"
                Case Else
                    jabatan = "-"
            End Select
            ' Row Tag layout from here on is "category|installment|install interval|interval
            ' unit". jumlah_subtotal reads fields 1 and 2, and ComboBox4_DropDown reads fields 2
            ' and 3.
            ListView1.SelectedItems(0).Tag = jabatan & "|" & Split(data_list.value, "|")(4) & "|" & Split(data_list.value, "|")(5) & "|" & Split(data_list.value, "|")(6)
            ListView1.SelectedItems(0).SubItems(6).Text = Split(data_list.value, "|")(0)
            ListView1.SelectedItems(0).SubItems(7).Text = Split(data_list.value, "|")(2)
            ' Amount (last subitem) = quantity (column 3) × price (column 7) for the same row.
            jumlah(ListView1.SelectedItems(0).Index, 3, ListView1.SelectedItems(0).Index, 7, ListView1.SelectedItems(0).Index, ListView1.SelectedItems(0).SubItems.Count - 1, "quantity")
            jumlah_subtotal()
        End If

    End Function
    Private Sub combobox4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.Leave

    End Sub


    ''' <summary>
    ''' Fills the dropdown from the selected row's Tag fields 2 and 3. This needs a Tag in
    ''' term_list1's four-field layout, because a blank Tag has no index 2.
    ''' </summary>
    Private Sub ComboBox4_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.DropDown
        ComboBox4.Items.Clear()
        ComboBox4.Items.Add(Split(ListView1.SelectedItems(0).Tag, "|")(2))
        ComboBox4.Items.Add(Split(ListView1.SelectedItems(0).Tag, "|")(3))
    End Sub

    ''' <summary>
    ''' Left and Right move the overlay editor one column across the selected row, with selCol
    ''' tracking the current column. Column 1 uses the combo box, and every other column uses
    ''' TextBox42.
    ''' </summary>
    Private Sub ComboBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox4.KeyDown

        If e.KeyCode = Keys.Left Then
            ' An X of 2 is the position checked for the product-code column, so Left stops there.
            If TextBox42.Bounds.X = 2 Then
                Exit Sub
            End If

            ' Locate gives a point inside the target cell, and HitTest turns that point into the
            ' subitem whose bounds the editor copies.
            Dim cellRect As Rectangle = Locate(ListView1.SelectedItems(0).Index, selCol - 1)
            Dim hti As ListViewHitTestInfo = ListView1.HitTest(cellRect.X, cellRect.Y)
            If selCol - 1 = 1 Then
                ComboBox4.Left = ListView1.Left + hti.SubItem.Bounds.Left
                ComboBox4.Top = ListView1.Top + hti.SubItem.Bounds.Top
                ComboBox4.Width = hti.SubItem.Bounds.Width
                ComboBox4.Text = hti.SubItem.Text
                ComboBox4.Visible = True
                ComboBox4.BringToFront()
                ComboBox4.Focus()
            Else
                If selCol - 1 = 0 Then
                    ' Column 0 is sized from the whole row's bounds and the first column's width,
                    ' not from the subitem's bounds.
                    lvItem = ListView1.GetItemAt(ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.Entire).X, ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)

                    cellRect = lvItem.Bounds
                    cellRect.Width = ListView1.Columns(0).Width
                    cellRect.X = 2
                    cellRect.Y += ListView1.Top
                    cellRect.X += ListView1.Left
                    TextBox42.Bounds = cellRect
                    TextBox42.Text = lvItem.Text
                    TextBox42.Visible = True
                    TextBox42.BringToFront()
                    TextBox42.Focus()
                Else
                    TextBox42.Left = ListView1.Left + hti.SubItem.Bounds.Left
                    TextBox42.Top = ListView1.Top + hti.SubItem.Bounds.Top
                    TextBox42.Width = hti.SubItem.Bounds.Width
                    TextBox42.Text = hti.SubItem.Text
                    TextBox42.Visible = True
                    TextBox42.Focus()
                    TextBox42.SelectAll()
                End If
            End If
            selCol = selCol - 1
        ElseIf e.KeyCode = Keys.Right Then
            ' Right stops once the editor already sits over the last subitem, which holds the
            ' amount.
            If TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(ListView1.SelectedItems(0).SubItems.Count - 1).Bounds.X Then
                Exit Sub
            End If

            Dim cellRect As Rectangle = Locate(ListView1.SelectedItems(0).Index, selCol + 1)
            Dim hti As ListViewHitTestInfo = ListView1.HitTest(cellRect.X, cellRect.Y)

            If selCol + 1 = 1 Then

                ComboBox4.Left = ListView1.Left + hti.SubItem.Bounds.Left
                ComboBox4.Top = ListView1.Top + hti.SubItem.Bounds.Top
                ComboBox4.Width = hti.SubItem.Bounds.Width
                ComboBox4.Text = hti.SubItem.Text
                ComboBox4.Visible = True
                ComboBox4.BringToFront()
                ComboBox4.Focus()
            Else
                TextBox42.Left = ListView1.Left + hti.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + hti.SubItem.Bounds.Top
                TextBox42.Width = hti.SubItem.Bounds.Width
                TextBox42.Text = hti.SubItem.Text
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
            End If
            selCol = selCol + 1
        End If
    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        ' Enter commits the combo text to column 1, then moves to column 0 of the next row so
        ' entry can continue row by row.
        If e.KeyChar = Chr(13) Then
            TextBox42_LostFocus(sender, Nothing)
        End If
        If e.KeyChar = Chr(13) Then
            ListView1.SelectedItems(0).SubItems(1).Text = ComboBox4.Text
            Dim baris As Integer = ListView1.SelectedItems(0).Index
            ' Advancing is refused from row index 199 onward, because Items(baris + 1) must exist.
            If baris >= 199 Then
                Exit Sub
            Else
                ListView1.Items(baris + 1).Selected = True
                ListView1.EnsureVisible(baris + 1)
                lvItem = ListView1.GetItemAt(ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.Entire).X, ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)
                Dim cellRect As Rectangle = lvItem.Bounds
                cellRect.Width = ListView1.Columns(0).Width
                cellRect.X = 2
                cellRect.Y += ListView1.Top
                cellRect.X += ListView1.Left
                TextBox42.Bounds = cellRect
                TextBox42.Text = lvItem.Text
                TextBox42.Visible = True
                TextBox42.BringToFront()
                TextBox42.Focus()
                ' Resets column tracking to match the editor's new place in the product-code
                ' column.
                selCol = 0
            End If
        End If
    End Sub

    Private Sub TextBox42_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox42.LostFocus
    End Sub

    Private Sub ComboBox4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.LostFocus
        ListView1.Scrollable = True
        ComboBox4.Visible = False
        ' The text is written back only when the combo's X lines up with the row's X plus 2.
        ' Otherwise it is just hidden.
        If ComboBox4.Bounds.X = ListView1.SelectedItems(0).Bounds.X + 2 Then
            ListView1.SelectedItems(0).Text = ComboBox4.Text
        End If
    End Sub

    ''' <summary>
    ''' Only the "quantity" mode is handled, and it multiplies two cells into a third. The dots are
    ''' stripped first because Val stops at a second dot: Val("1.200.000") would be 1.2. Example: 3
    ''' × "250.000" gives 750000, which is then passed through format_currency.
    ''' </summary>
    Function jumlah(ByVal bar1 As Integer, ByVal col1 As Integer, ByVal bar2 As Integer, ByVal col2 As Integer, ByVal hasilbar As Integer, ByVal hasilcol As Integer, ByVal fungsi As String)
        Select Case fungsi
            Case "quantity"
                ' A zero product is written as a plain 0 rather than formatted.
                If ((Val(Replace(ListView1.Items(bar1).SubItems(col1).Text, ".", ""))) * (Val(Replace(ListView1.Items(bar2).SubItems(col2).Text, ".", "")))) = 0 Then
                    ListView1.Items(hasilbar).SubItems(hasilcol).Text = 0
                Else
                    ListView1.Items(hasilbar).SubItems(hasilcol).Text = format_currency(Format((Val(Replace(ListView1.Items(bar1).SubItems(col1).Text, ".", ""))) * (Val(Replace(ListView1.Items(bar2).SubItems(col2).Text, ".", ""))), "#.#"))
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Sums every row's amount into TextBox3. It applies the discount percentage from TextBox4 to
    ''' each row and splits the discounted amounts by the row Tag's installment fields. The discount
    ''' amount goes into TextBox5 and the net total into TextBox8. Returns the undiscounted
    ''' subtotal.
    ''' </summary>
    Function jumlah_subtotal()
        Dim subtotal_ada_ppn As Double
        Dim subtotal As Double = 0
        Dim subtotal_ppn As Double = 0
        Dim subtotal_stdk_ppn As Double = 0
        Dim total_discount As Double = 0
        Dim nilai_item As Double = 0

        For i = 0 To ListView1.Items.Count - 1
            ' Rows whose amount is blank or zero are left out of every total.
            If ListView1.Items(i).SubItems(ListView1.Items(i).SubItems.Count - 1).Text = "" Or
                Val(ListView1.Items(i).SubItems(ListView1.Items(i).SubItems.Count - 1).Text) = 0 Then Continue For
            total_discount = Val(Replace(TextBox4.Text, ".", ""))


            subtotal += Val(Replace(ListView1.Items(i).SubItems(ListView1.Items(i).SubItems.Count - 1).Text, ".", ""))
            nilai_item = Val(Replace(ListView1.Items(i).SubItems(ListView1.Items(i).SubItems.Count - 1).Text, ".", ""))
            ' Tag fields 1 and 2 are installment and install interval. When both are "1", the full
            ' discounted amount goes into TextBox6's sum. Otherwise that sum gets the amount
            ' divided by the installment count. Example: 1.200.000 with 10% discount is 1080000,
            ' and over 12 installments it adds 90000.
            If Split(ListView1.Items(i).Tag, "|")(1) = "1" And Split(ListView1.Items(i).Tag, "|")(2) = "1" Then
                subtotal_ppn += Math.Round(nilai_item - (total_discount / 100 * nilai_item))
                subtotal_ada_ppn += Math.Round(nilai_item - (total_discount / 100 * nilai_item))
            Else
                subtotal_stdk_ppn += Math.Round(nilai_item - (total_discount / 100 * nilai_item))
                subtotal_ada_ppn += Math.Round((nilai_item - (total_discount / 100 * nilai_item)) / Val(Split(ListView1.Items(i).Tag, "|")(1)))
            End If


        Next
        ' Format "#.#" leaves zero as a blank string, so the checks below put "0" back into any
        ' blank total box.
        TextBox3.Text = format_currency(Format(subtotal, "#.#"))
        TextBox6.Text = format_currency(Format(subtotal_ada_ppn, "#.#"))


        If TextBox4.Text <> "" Or TextBox4.Text <> "0" Then
            ' Discount amount = subtotal × percentage / 100, rounded. Example: 1.500.000 at 10
            ' gives 150000.
            TextBox5.Text = format_currency(Math.Round(Val(Replace(TextBox3.Text, ".", "")) * Val(Replace(TextBox4.Text, ".", "")) / 100))
        Else
            TextBox4.Text = "0"
            TextBox5.Text = "0"
        End If

        ' Net total = subtotal minus discount amount. Changing it also refreshes Label12 through
        ' TextBox8_TextChanged.
        TextBox8.Text = format_currency(Format((Val(Replace(TextBox3.Text, ".", ""))) - (Val(Replace(TextBox5.Text, ".", ""))), "#.#"))
        If TextBox5.Text = "" Then
            TextBox5.Text = "0"
        End If
        If TextBox8.Text = "" Then
            TextBox8.Text = "0"
        End If

        If TextBox6.Text = "" Then
            TextBox6.Text = "0"
        End If
        If TextBox3.Text = "" Then
            TextBox3.Text = "0"
        End If
        If TextBox4.Text = "" Then
            TextBox4.Text = "0"
        End If
        Return subtotal
    End Function

    ''' <summary>
    ''' Runs on every keystroke in the overlay editor. The editor's X position tells which column is
    ''' being edited, and the typed text is applied to that column of the selected row. Nothing
    ''' happens while TextBox2 is blank.
    ''' </summary>
    Private Sub TextBox42_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox42.TextChanged

        If TextBox2.Text = "" Then
            Exit Sub
        End If
        If Me.TextBox42.Bounds.X = 2 Then
            ' The row already has a description, so changing its product code has to clear or
            ' validate the row.
            If ListView1.SelectedItems(0).SubItems(1).Text <> "" Then
                ' Clearing the code blanks every cell and the Tag of the row and refreshes the
                ' totals.
                If TextBox42.Text = "" Then
                    ListView1.SelectedItems(0).Tag = ""
                    ListView1.SelectedItems(0).Text = TextBox42.Text
                    ListView1.SelectedItems(0).SubItems(1).Text = ""
                    ListView1.SelectedItems(0).SubItems(2).Text = ""
                    ListView1.SelectedItems(0).SubItems(3).Text = ""
                    ListView1.SelectedItems(0).SubItems(4).Text = ""
                    ListView1.SelectedItems(0).SubItems(5).Text = ""
                    ListView1.SelectedItems(0).SubItems(6).Text = ""
                    ListView1.SelectedItems(0).SubItems(7).Text = ""
                    ListView1.SelectedItems(0).SubItems(8).Text = ""
                    jumlah_subtotal()
                    Exit Sub
                End If
                If TextBox42.Text = ListView1.SelectedItems(0).Text Then
                    Exit Sub
                End If
                ' Counts price-list rows for this product in the area that are marked valid_sales
                ' 'Y'. Both values are escaped before being placed in the SQL text.
                commandsql_umumqount = "select count(*) from area c,price_list d,product e where d.price_list_number = c.price_list and e.product_code = d.product_code and c.area_code ='" & MySqlHelper.EscapeString(Mid(TextBox2.Tag, 1, Len(TextBox2.Tag) - 6)) & "' and d.product_code = '" & MySqlHelper.EscapeString(TextBox42.Text) & "' and d.valid_sales = 'Y' "
                ' An unknown product keeps the typed code but loses its description, term, price
                ' and amount.
                If Val(execute_commandsql(commandsql_umumqount, "count", "")) = 0 Then
                    ListView1.SelectedItems(0).Tag = ""
                    ListView1.SelectedItems(0).Text = TextBox42.Text
                    ListView1.SelectedItems(0).SubItems(1).Text = ""
                    ListView1.SelectedItems(0).SubItems(2).Text = ""
                    ListView1.SelectedItems(0).SubItems(3).Text = ""
                    ListView1.SelectedItems(0).SubItems(4).Text = ""
                    ListView1.SelectedItems(0).SubItems(5).Text = ""
                    ListView1.SelectedItems(0).SubItems(6).Text = ""
                    ListView1.SelectedItems(0).SubItems(7).Text = ""
                    ListView1.SelectedItems(0).SubItems(8).Text = ""
                    jumlah_subtotal()
                End If
            Else
                ' A row without a description just takes the typed code, and its Tag is reset.
                ListView1.SelectedItems(0).Text = TextBox42.Text
                ListView1.SelectedItems(0).Tag = ""
            End If


        ElseIf Me.TextBox42.Bounds.X = Me.ListView1.SelectedItems(0).SubItems(3).Bounds.X Then

            ' Editing the quantity recomputes this row's amount and then all totals.
            ListView1.SelectedItems(0).SubItems(3).Text = TextBox42.Text
            jumlah(ListView1.SelectedItems(0).Index, 3, ListView1.SelectedItems(0).Index, 7, ListView1.SelectedItems(0).Index, ListView1.SelectedItems(0).SubItems.Count - 1, "quantity")
            Me.jumlah_subtotal()
        ElseIf Me.TextBox42.Bounds.X = Me.ListView1.SelectedItems(0).SubItems(2).Bounds.X Then
            ListView1.SelectedItems(0).SubItems(2).Text = TextBox42.Text

        ElseIf Me.TextBox42.Bounds.X = Me.ListView1.SelectedItems(0).SubItems(6).Bounds.X Then
            ' Clearing the term removes the term code and price and sets the amount to "0".
            If TextBox42.Text = "" Then
                ListView1.SelectedItems(0).Tag = ""
                ListView1.SelectedItems(0).SubItems(6).Text = ""
                ListView1.SelectedItems(0).SubItems(7).Text = ""
                ListView1.SelectedItems(0).SubItems(8).Text = "0"
                jumlah_subtotal()
                Exit Sub
            End If

            If TextBox42.Text = ListView1.SelectedItems(0).SubItems(6).Text Then
                Exit Sub
            End If
            ' Checks that the typed term is priced for this row's product in the area, using the
            ' same joins as term_list1.
            commandsql_umumqount = "select count(*) " & _
                "from area c,price_list d,product e,term f " & _
                "where d.price_list_number = c.price_list and f.term_code = d.term_code and " & _
                "e.product_code = d.product_code and c.area_code = '" & MySqlHelper.EscapeString(Mid(TextBox2.Tag, 1, Len(TextBox2.Tag) - 6)) & "' and e.product_code = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).Text) & "' and f.term_code = '" & MySqlHelper.EscapeString(TextBox42.Text) & "'"

            ' An unknown term is kept as typed, while the price, Tag and amount are cleared.
            If Val(execute_commandsql(commandsql_umumqount, "count", "")) = 0 Then
                ListView1.SelectedItems(0).Tag = ""
                ListView1.SelectedItems(0).SubItems(6).Text = TextBox42.Text
                ListView1.SelectedItems(0).SubItems(7).Text = ""
                ListView1.SelectedItems(0).SubItems(8).Text = "0"
                jumlah_subtotal()
            End If

        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        ' Only digits and Backspace are accepted, so the discount percentage is always a whole
        ' number. Other keys beep and are dropped.
        If (((e.KeyChar < "0") Or (e.KeyChar > "9")) And (e.KeyChar <> Chr(8))) Then
            Beep()
            e.KeyChar = Nothing
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        ' Mirrors the net total into Label12 with the "###,##0" pattern, which shows 0 instead of
        ' blank.
        Label12.Text = format_currency(Format(Val(Replace(TextBox8.Text, ".", "")), "###,##0"))
    End Sub

    ''' <summary>
    ''' Looks for another row whose code matches TextBox42. If one is found, its quantity goes up by
    ''' one, its amount and the totals are recomputed, and True is returned. If none matches, or the
    ''' list is empty, it returns False.
    ''' </summary>
    Public Function pencarian_item(ByVal kode_barang As String)
        Dim cek_item As Boolean
        Dim c As Double = 0

        For i = 0 To ListView1.Items.Count - 1
            ' The selected row is skipped so that the row being typed into is not counted as a
            ' duplicate of itself.
            If ListView1.Items(i).Text = TextBox42.Text And i <> ListView1.SelectedItems(0).Index Then
                ListView1.Items(i).SubItems(3).Text = CDbl(ListView1.Items(i).SubItems(3).Text) + 1
                ' The amount column index is taken from the selected row's subitem count, which
                ' assumes all rows have the same columns.
                jumlah(i, 3, i, 7, i, ListView1.SelectedItems(0).SubItems.Count - 1, "quantity")
                jumlah_subtotal()
                cek_item = True
                Exit For
            End If
            cek_item = False
        Next
        Return cek_item
    End Function

End Class
