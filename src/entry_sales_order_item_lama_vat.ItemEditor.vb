' Edits the sales order line items shown in ListView1 by floating one editor over the current
' cell: TextBox42 for most columns and ComboBox4 for column 1. The class field selCol tracks which
' column the editor is on, and lvItem holds the row found by hit testing. When a product code or
' term code is typed, it is checked against the price list of the area taken from ComboBox1.Tag,
' and the term picker fills the row's term code, price and Tag. Each change to quantity or price
' recomputes the line total in the last column through jumlah, then the order subtotal, discount
' and net through jumlah_subtotal. Most handlers read ListView1.SelectedItems.Item(0), so they
' expect a row to be selected.
Imports MySql.Data.MySqlClient
Imports VB = Microsoft.VisualBasic
Imports CrystalDecisions.Shared
Partial Public Class entry_sales_order_item_lama_vat
    Inherits System.Windows.Forms.Form

#Region "LIST"
    ''' <summary>
    ''' Opens the term picker for the selected product in the selected area, then copies the chosen
    ''' term back into the selected row and recomputes its line total and the order totals.
    ''' </summary>
    Function term_list1() As Boolean
        ' The shared connection is closed first so that the Open call before the query starts from
        ' a closed state.
        conn.Close()

        Dim cmd As MySqlCommand
        Dim query_string As String
        Dim x As Integer
        Dim reader As MySqlDataReader

        Dim ld As New list_data

        ld.Text = "Master Term"
        ld.Label155.Text = "List Of Data"

        ld.ListView1.Columns.Clear()
        ld.ListView1.View = View.Details
        ld.ListView1.GridLines = True
        ld.ListView1.Scrollable = True
        ld.ListView1.FullRowSelect = True

        ' Widths come from pengaturan1. The Price column gets width setting 0, and the same widths
        ' are kept in the Tag below as a pipe-separated list.
        ld.ListView1.Columns.Add("Term Code", pengaturan1(15), HorizontalAlignment.Left)
        ld.ListView1.Columns.Add("Term Name", pengaturan1(35), HorizontalAlignment.Left)
        ld.ListView1.Columns.Add("Price", pengaturan1(0), HorizontalAlignment.Left)
        ld.ListView1.Columns.Add("Category", pengaturan1(15), HorizontalAlignment.Left)
        ld.ListView1.Columns.Add("installment", pengaturan1(10), HorizontalAlignment.Left)
        ld.ListView1.Columns.Add("install interval", pengaturan1(10), HorizontalAlignment.Left)
        ld.ListView1.Columns.Add("interval unit", pengaturan1(15), HorizontalAlignment.Left)

        ld.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

        ld.ListView1.Items.Clear()
        ld.ListView1.Tag = "15|35|0|15|10|10|15"

        conn.Open()
        query_string = "select c.area_code,d.price_list_number,d.term_code,f.term_name,f.installment,f.install_interval,f.interval_unit,d.price,d.category,e.type_product from area c,price_list d,product e,term f where d.price_list_number = c.price_list and f.term_code = d.term_code and e.product_code = d.product_code and c.area_code = @area_code and e.product_code = @product_code"

        cmd = New MySqlCommand(query_string, conn)
        ' The area code is ComboBox1.Tag minus its last six characters; a tag of 10 characters
        ' yields its first 4.
        cmd.Parameters.AddWithValue("@area_code", Mid(ComboBox1.Tag, 1, Len(ComboBox1.Tag) - 6))
        cmd.Parameters.AddWithValue("@product_code", ListView1.SelectedItems.Item(0).Text)
        reader = cmd.ExecuteReader()

        x = 0

        ' Each row gets the term code, name, formatted price, category label, installment count,
        ' interval and unit, in the column order added above.
        Do While reader.Read()
            item = ld.ListView1.Items.Add(reader.GetString("term_code"))
            item.SubItems.Add(reader.GetString("term_name"))
            item.SubItems.Add(format_currency(reader.GetString("price")))
            Dim str As String = reader.GetString("category")
            ' Category codes 0 to 3 map to fixed labels, and any other value shows "-".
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
            item.SubItems.Add(reader.GetString("installment"))
            item.SubItems.Add(reader.GetString("install_interval"))
            item.SubItems.Add(reader.GetString("interval_unit"))
            ' The row Tag is set to the area code, the first selected column, and the next line
            ' sets the same item's Tag to the area code by name.
            item.Tag = reader.GetString(0)
            ld.ListView1.Items.Item(x).Tag = reader.GetString("area_code")
            ' Even rows get the tinted background and odd rows white, giving alternating stripes.
            If x Mod 2 = 0 Then
                ld.ListView1.Items(x).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ld.ListView1.Items(x).BackColor = Color.White
            End If

            x = x + 1
        Loop

        reader.Close()
        cmd.Dispose()

        ' The first term is preselected so the dialog opens with a selection whenever the query
        ' returned rows.
        If Not ld.ListView1.Items.Count = 0 Then
            ld.ListView1.Items(0).Selected = True
        End If

        ld.ShowDialog()
        ' ld.value is read as pipe-separated fields. Field 0 is the term code, field 2 the price,
        ' and fields 3 to 6 are joined into the row Tag, so ComboBox4's drop-down later reads
        ' fields 5 and 6 as Tag positions 2 and 3.
        If Not ld.value = "" Then
            TextBox42.Text = Split(ld.value, "|")(0)
            ListView1.SelectedItems.Item(0).Tag = Split(ld.value, "|")(3) & "|" & Split(ld.value, "|")(4) & "|" & Split(ld.value, "|")(5) & "|" & Split(ld.value, "|")(6)
            ListView1.SelectedItems.Item(0).SubItems(6).Text = Split(ld.value, "|")(0)
            ListView1.SelectedItems.Item(0).SubItems(7).Text = Split(ld.value, "|")(2)
            ' Quantity in column 3 times price in column 7 goes into the row's last column before
            ' the order totals are refreshed.
            jumlah(ListView1.SelectedItems.Item(0).Index, 3, ListView1.SelectedItems.Item(0).Index, 7, ListView1.SelectedItems.Item(0).Index, ListView1.SelectedItems.Item(0).SubItems.Count - 1, "quantity")
            jumlah_subtotal()
        End If
    End Function
#End Region

    ''' <summary>
    ''' The drop-down is rebuilt each time from positions 2 and 3 of the selected row's
    ''' pipe-separated Tag, which term_list1 fills. A row whose Tag has fewer parts makes Split's
    ''' index fail.
    ''' </summary>
    Private Sub ComboBox4_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.DropDown
        ComboBox4.Items.Clear()
        ComboBox4.Items.Add(Split(ListView1.SelectedItems.Item(0).Tag, "|")(2))
        ComboBox4.Items.Add(Split(ListView1.SelectedItems.Item(0).Tag, "|")(3))
    End Sub

    ''' <summary>
    ''' Left and Right arrows move the editor one column across the selected row and update selCol
    ''' only after the move.
    ''' </summary>
    Private Sub ComboBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox4.KeyDown
        Dim pointReferensi As Rectangle
        Dim lihatSubItem As ListViewHitTestInfo
        If e.KeyCode = Keys.Left Then
            ' An editor X of 2 is how this code recognises the editor sitting on the first column,
            ' so Left stops there.
            If TextBox42.Bounds.X = 2 Then
                Exit Sub
            Else
                ' The rectangle from Locate for the neighbouring cell is hit-tested to get the sub
                ' item whose bounds and text the editor takes over.
                pointReferensi = Locate(ListView1.SelectedItems.Item(0).Index, selCol - 1)
                Dim myHitTest As ListViewHitTestInfo = ListView1.HitTest(pointReferensi.X, pointReferensi.Y)
                ' Column 1 is edited with ComboBox4, column 0 with TextBox42 placed at the row's
                ' left edge, and any other column with TextBox42 over the sub item.
                If selCol - 1 = 1 Then
                    ComboBox4.Left = ListView1.Left + myHitTest.SubItem.Bounds.Left
                    ComboBox4.Top = ListView1.Top + myHitTest.SubItem.Bounds.Top
                    ComboBox4.Width = myHitTest.SubItem.Bounds.Width
                    ComboBox4.Text = myHitTest.SubItem.Text
                    ComboBox4.Visible = True
                    ComboBox4.BringToFront()
                    ComboBox4.Focus()
                ElseIf selCol - 1 = 0 Then
                    lvItem = ListView1.GetItemAt(ListView1.SelectedItems.Item(0).GetBounds(ItemBoundsPortion.Entire).X, ListView1.SelectedItems.Item(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)
                    pointReferensi = lvItem.Bounds
                    ' The editor spans column 0's width and is offset by the list's own position,
                    ' because sub item bounds are relative to ListView1 and the editor is placed
                    ' on the form.
                    pointReferensi.Width = ListView1.Columns(0).Width
                    pointReferensi.X = 2
                    pointReferensi.Y = pointReferensi.Y + ListView1.Top
                    pointReferensi.X = pointReferensi.X + ListView1.Left
                    TextBox42.Bounds = pointReferensi
                    TextBox42.Text = lvItem.Text
                    TextBox42.Visible = True
                    TextBox42.BringToFront()
                    TextBox42.Focus()
                Else
                    TextBox42.Left = ListView1.Left + myHitTest.SubItem.Bounds.Left
                    TextBox42.Top = ListView1.Top + myHitTest.SubItem.Bounds.Top
                    TextBox42.Width = myHitTest.SubItem.Bounds.Width
                    TextBox42.Text = myHitTest.SubItem.Text
                    TextBox42.Visible = True
                    TextBox42.Focus()
                    TextBox42.SelectAll()
                End If
                selCol -= 1
            End If
        ElseIf e.KeyCode = Keys.Right Then
            ' Right stops when TextBox42 already sits at the X of the row's last sub item.
            If TextBox42.Bounds.X = ListView1.SelectedItems.Item(0).SubItems(ListView1.SelectedItems.Item(0).SubItems.Count - 1).Bounds.X Then
                Exit Sub
            Else
                pointReferensi = Locate(ListView1.SelectedItems.Item(0).Index, selCol + 1)
                lihatSubItem = ListView1.HitTest(pointReferensi.X, pointReferensi.Y)
                If selCol + 1 = 1 Then
                    ComboBox4.Left = ListView1.Left + lihatSubItem.SubItem.Bounds.Left
                    ComboBox4.Top = ListView1.Top + lihatSubItem.SubItem.Bounds.Top
                    ComboBox4.Width = lihatSubItem.SubItem.Bounds.Width
                    ComboBox4.Text = lihatSubItem.SubItem.Text
                    ComboBox4.Visible = True
                    ComboBox4.BringToFront()
                    ComboBox4.Focus()
                Else
                    TextBox42.Left = ListView1.Left + lihatSubItem.SubItem.Bounds.Left
                    TextBox42.Top = ListView1.Top + lihatSubItem.SubItem.Bounds.Top
                    TextBox42.Width = lihatSubItem.SubItem.Bounds.Width
                    TextBox42.Text = lihatSubItem.SubItem.Text
                    TextBox42.Visible = True
                    TextBox42.Focus()
                    TextBox42.SelectAll()
                End If
                selCol += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter commits the combo text to column 1, moves the selection to the next row, and reopens
    ''' TextBox42 on that row's first column.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        Dim pointReferensi As Rectangle
        Dim lihatindex As Integer
        If ListView1.SelectedItems.Count = 0 Then Exit Sub

        If e.KeyChar = Chr(13) Then
            TextBox42_LostFocus(sender, Nothing)
        End If
        If e.KeyChar = Chr(13) Then
            ListView1.SelectedItems.Item(0).SubItems(1).Text = ComboBox4.Text
            lihatindex = ListView1.SelectedItems.Item(0).Index
            ' Rows at index 199 or beyond do not advance, so Enter there only commits the text.
            If lihatindex >= 199 Then Exit Sub
            ListView1.Items(lihatindex + 1).Selected = True
            ListView1.EnsureVisible(lihatindex + 1)
            lvItem = ListView1.GetItemAt(ListView1.SelectedItems.Item(0).GetBounds(ItemBoundsPortion.Entire).X, ListView1.SelectedItems.Item(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)
            pointReferensi = lvItem.Bounds
            pointReferensi.Width = ListView1.Columns(0).Width
            pointReferensi.X = 2
            pointReferensi.Y = pointReferensi.Y + ListView1.Top
            pointReferensi.X = pointReferensi.X + ListView1.Left
            TextBox42.Bounds = pointReferensi
            TextBox42.Text = lvItem.Text
            TextBox42.Visible = True
            TextBox42.BringToFront()
            TextBox42.Focus()
            ' The editor is now on column 0, so selCol is reset to match.
            selCol = 0
        End If
    End Sub

    Private Sub combobox4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.Leave
    End Sub

    Private Sub TextBox42_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox42.LostFocus

    End Sub
    ''' <summary>
    ''' Hiding the combo restores scrolling, and its text is written to the row's first column only
    ''' when the combo sits at the row's X plus 2.
    ''' </summary>
    Private Sub ComboBox4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.LostFocus
        ListView1.Scrollable = True
        ComboBox4.Visible = False
        If ComboBox4.Bounds.X = ListView1.SelectedItems.Item(0).Bounds.X + 2 Then
            ListView1.SelectedItems.Item(0).Text = ComboBox4.Text
        End If
    End Sub
    ''' <summary>
    ''' Computes one cell from two others. For "quantity" it multiplies cell (bar1, col1) by cell
    ''' (bar2, col2) and writes the formatted product to (hasilbar, hasilcol). Any other fungsi
    ''' leaves the list unchanged, and the function returns True either way.
    ''' </summary>
    Function jumlah(ByVal bar1 As Integer, ByVal col1 As Integer, ByVal bar2 As Integer, ByVal col2 As Integer, ByVal hasilbar As Integer, ByVal hasilcol As Integer, ByVal fungsi As String)
        Select Case fungsi
            Case "quantity"
                ' Dots are removed before Val because they are treated as thousands separators. A
                ' quantity of "2" and a price of "1.500.000" give 2 × 1500000 = 3000000 before
                ' format_currency.
                ListView1.Items.Item(hasilbar).SubItems.Item(hasilcol).Text = format_currency(Format(Val(Replace(ListView1.Items.Item(bar1).SubItems.Item(col1).Text, ".", "")) * Val(Replace(ListView1.Items.Item(bar2).SubItems.Item(col2).Text, ".", "")), "#.#"))
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Sums the last column of every row into TextBox3. TextBox4 is taken as a percentage of that
    ''' sum for TextBox5, and TextBox8 is the sum minus TextBox5. The function returns the raw sum.
    ''' </summary>
    Function jumlah_subtotal()
        Dim total As Double = 0
        For ii As Integer = 0 To ListView1.Items.Count - 1
            ' Rows whose total is empty, or whose leading number is 0, are skipped.
            ' Val("1.500.000") reads 1.5, so formatted totals still count.
            If ListView1.Items.Item(ii).SubItems.Item(ListView1.Items.Item(ii).SubItems.Count - 1).Text = "" Or Val(ListView1.Items.Item(ii).SubItems.Item(ListView1.Items.Item(ii).SubItems.Count - 1).Text) = 0 Then
            Else
                total = total + Val(Replace(ListView1.Items.Item(ii).SubItems.Item(ListView1.Items.Item(ii).SubItems.Count - 1).Text, ".", ""))
            End If
        Next
        TextBox3.Text = format_currency(Format(total, "#.#"))
        If Not TextBox4.Text = "" Or Not TextBox4.Text = "0" Then
            ' With a subtotal of 3000000 and TextBox4 at 10, this gives 300000, and the net in
            ' TextBox8 becomes 2700000.
            TextBox5.Text = format_currency(Val(Replace(TextBox3.Text, ".", "")) * Val(Replace(TextBox4.Text, ".", "")) / 100)
        Else
            TextBox4.Text = "0"
            TextBox5.Text = "0"
        End If
        TextBox8.Text = format_currency(Format(Val(Replace(TextBox3.Text, ".", "")) - Val(Replace(TextBox5.Text, ".", "")), "#.#"))
        ' Empty results are shown as "0" so the next Replace and Val pass reads a number.
        If TextBox5.Text = "" Then TextBox5.Text = "0"
        If TextBox8.Text = "" Then TextBox8.Text = "0"


        If TextBox3.Text = "" Then TextBox3.Text = "0"
        If TextBox4.Text = "" Then TextBox4.Text = "0"

        Return total
    End Function

    ''' <summary>
    ''' Applies TextBox42's text to whichever cell the editor covers, found by comparing the
    ''' editor's X with each column's X. Product and term codes are validated against the area's
    ''' price list.
    ''' </summary>
    Private Sub TextBox42_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox42.TextChanged
        ' Without an area selected nothing is applied, since every lookup needs the area code from
        ' ComboBox1.Tag.
        If ComboBox1.Text = "" Then Exit Sub
        If TextBox42.Bounds.X = 2 Then

            ' The row counts as filled when column 1 has text. An empty product code on a filled
            ' row clears every cell and the Tag.
            If Not ListView1.SelectedItems.Item(0).SubItems(1).Text = "" Then
                If TextBox42.Text = "" Then
                    ListView1.SelectedItems.Item(0).Tag = ""
                    ListView1.SelectedItems.Item(0).Text = TextBox42.Text
                    ListView1.SelectedItems.Item(0).SubItems(1).Text = ""
                    ListView1.SelectedItems.Item(0).SubItems(2).Text = ""
                    ListView1.SelectedItems.Item(0).SubItems(3).Text = ""
                    ListView1.SelectedItems.Item(0).SubItems(4).Text = ""
                    ListView1.SelectedItems.Item(0).SubItems(5).Text = ""
                    ListView1.SelectedItems.Item(0).SubItems(6).Text = ""
                    ListView1.SelectedItems.Item(0).SubItems(7).Text = ""
                    ListView1.SelectedItems.Item(0).SubItems(8).Text = ""
                    jumlah_subtotal()
                    Exit Sub
                End If
                ' Retyping the code the row already holds changes nothing.
                If TextBox42.Text = ListView1.SelectedItems.Item(0).Text Then Exit Sub
                ' Values are passed through MySqlHelper.EscapeString before being placed inside
                ' the quoted literals.
                commandsql_umumqount = "select count(*) from area c,price_list d,product e where d.price_list_number = c.price_list and e.product_code = d.product_code and c.area_code ='" + MySqlHelper.EscapeString(Mid(ComboBox1.Tag, 1, Len(ComboBox1.Tag) - 6)) + "' and d.product_code = '" + MySqlHelper.EscapeString(TextBox42.Text) + "' "
                ' A count of zero means the product is not on the area's price list, so the typed
                ' code is kept and the rest of the row is emptied. Any other count leaves the row
                ' as it is.
                If CDbl(execute_commandsql(commandsql_umumqount, "count", "")) = 0 Then
                    ListView1.SelectedItems.Item(0).Tag = ""
                    ListView1.SelectedItems.Item(0).Text = TextBox42.Text
                    ListView1.SelectedItems.Item(0).SubItems(1).Text = ""
                    ListView1.SelectedItems.Item(0).SubItems(2).Text = ""
                    ListView1.SelectedItems.Item(0).SubItems(3).Text = ""
                    ListView1.SelectedItems.Item(0).SubItems(4).Text = ""
                    ListView1.SelectedItems.Item(0).SubItems(5).Text = ""
                    ListView1.SelectedItems.Item(0).SubItems(6).Text = ""
                    ListView1.SelectedItems.Item(0).SubItems(7).Text = ""
                    ListView1.SelectedItems.Item(0).SubItems(8).Text = ""
                    jumlah_subtotal()
                End If
            Else
                ' On an empty row the typed code is copied and the Tag cleared without a lookup.
                ListView1.SelectedItems.Item(0).Text = TextBox42.Text
                ListView1.SelectedItems.Item(0).Tag = ""
            End If

        ElseIf TextBox42.Bounds.X = ListView1.SelectedItems.Item(0).SubItems(3).Bounds.X Then
            ' Column 3 is the quantity, so each keystroke recomputes the line total and the order
            ' totals.
            ListView1.SelectedItems.Item(0).SubItems(3).Text = TextBox42.Text
            jumlah(ListView1.SelectedItems.Item(0).Index, 3, ListView1.SelectedItems.Item(0).Index, 7, ListView1.SelectedItems.Item(0).Index, ListView1.SelectedItems.Item(0).SubItems.Count - 1, "quantity")
            jumlah_subtotal()
        ElseIf TextBox42.Bounds.X = ListView1.SelectedItems.Item(0).SubItems(2).Bounds.X Then
            ListView1.SelectedItems.Item(0).SubItems(2).Text = TextBox42.Text
        ElseIf TextBox42.Bounds.X = ListView1.SelectedItems.Item(0).SubItems(6).Bounds.X Then
            ' Clearing the term code also clears the price and sets column 8 to "0", so the
            ' subtotal drops this row.
            If TextBox42.Text = "" Then
                ListView1.SelectedItems.Item(0).Tag = ""
                ListView1.SelectedItems.Item(0).SubItems(6).Text = ""
                ListView1.SelectedItems.Item(0).SubItems(7).Text = ""
                ListView1.SelectedItems.Item(0).SubItems(8).Text = "0"
                jumlah_subtotal()
                Exit Sub
            End If
            If TextBox42.Text = ListView1.SelectedItems.Item(0).SubItems(6).Text Then Exit Sub
            ' The lookup matches area, product and term together, using the product code from the
            ' row's first column.
            commandsql_umumqount = "select c.area_code,d.price_list_number,d.term_code,f.term_name,f.installment,f.install_interval,f.interval_unit,d.price,d.category,e.type_product from area c,price_list d,product e,term f where d.price_list_number = c.price_list and f.term_code = d.term_code and e.product_code = d.product_code and c.area_code = '" + MySqlHelper.EscapeString(Mid(ComboBox1.Tag, 1, Len(ComboBox1.Tag) - 6)) + "' and e.product_code = '" + MySqlHelper.EscapeString(ListView1.SelectedItems.Item(0).Text) + "' and f.term_code = '" + MySqlHelper.EscapeString(TextBox42.Text) + "'"
            ' A zero result keeps the typed term code but blanks the price and sets column 8 to
            ' "0".
            If CDbl(execute_commandsql(commandsql_umumqount, "count", "")) = 0 Then
                ListView1.SelectedItems.Item(0).Tag = ""
                ListView1.SelectedItems.Item(0).SubItems(6).Text = TextBox42.Text
                ListView1.SelectedItems.Item(0).SubItems(7).Text = ""
                ListView1.SelectedItems.Item(0).SubItems(8).Text = "0"
                jumlah_subtotal()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Accepts only digits 0 to 9 and Backspace, and other keys beep and are dropped. This keeps
    ''' the percentage field numeric for jumlah_subtotal.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        If (e.KeyChar < Chr(48) Or e.KeyChar > Chr(57)) And e.KeyChar <> vbBack Then
            Beep()
            e.KeyChar = ""
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the net total into Label12, stripping dots before reformatting with grouping.
    ''' </summary>
    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        Label12.Text = format_currency(Format(Val(Replace(TextBox8.Text, ".", "")), "###,##0"))
    End Sub

    ''' <summary>
    ''' Looks for another row whose code equals TextBox42's text, and on the first match raises that
    ''' row's quantity by one and recomputes its total and the order totals.
    ''' </summary>
    Function pencarian_item(ByVal kode_barang As String)
        Dim subtotal As Double = 0

        For aa = 0 To ListView1.Items.Count - 1
            If ListView1.Items.Item(aa).Text = TextBox42.Text And Not aa = ListView1.SelectedItems.Item(0).Index Then
                ' The quantity text is added to 1 numerically, so "2" becomes 3.
                ListView1.Items.Item(aa).SubItems.Item(3).Text = ListView1.Items.Item(aa).SubItems.Item(3).Text + 1
                ' The result column index comes from the selected row's sub item count, not from
                ' row aa's own count.
                jumlah(aa, 3, aa, 7, aa, ListView1.SelectedItems.Item(0).SubItems.Count - 1, "quantity")
                jumlah_subtotal()
                Return True
            End If

        Next

        ' False means no other row carries the code.
        Return False

    End Function


End Class
