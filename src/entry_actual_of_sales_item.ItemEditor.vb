' Edits a grid of sales lines in ListView1 through two floating editors, TextBox42 and ComboBox4,
' which are moved over the current cell, and keeps line totals and order totals in step with the
' edits. The editor's Bounds.X tells the handlers which column is being edited, while selCol,
' lvItem and ListView1.SelectedItems(0) carry the current cell between handlers. term_list1 looks
' up the terms for the selected row's product in the area taken from ComboBox1.Tag, lets the user
' pick one in a list_data dialog, and stores the pick in the row's cells and Tag. Each row Tag
' holds "category code|installment|install interval|interval unit"; jumlah fills a row's last
' column from quantity times price, and jumlah_subtotal then folds every row's last column into
' TextBox3, TextBox5, TextBox6 and TextBox8.
Imports MySql.Data.MySqlClient

Partial Public Class entry_actual_of_sales_item
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs a selected row in ListView1, whose text is used as the product code; the chosen term's
    ''' code, price and Tag fields are written back into that same row.
    ''' </summary>
    Function term_list1() As Boolean
        ' The connection is closed first so that the Open below does not fail when an earlier call
        ' left it open.
        conn.Close()
        Dim cmdum As MySqlCommand
        Dim strsqlum As String
        Dim icount As Integer
        Dim rs5 As MySqlDataReader
        Dim data_list As New list_data

        With data_list
            .Text = "Master Term"
            .Label155.Text = "List Of Data"


            .ListView1.Columns.Clear()
            .ListView1.View = View.Details
            .ListView1.GridLines = True
            .ListView1.Scrollable = True
            .ListView1.FullRowSelect = True
            .ListView1.Columns.Add("Term Code", pengaturan1(15), HorizontalAlignment.Left)
            .ListView1.Columns.Add("Term Name", pengaturan1(35), HorizontalAlignment.Left)
            .ListView1.Columns.Add("Price", pengaturan1(0), HorizontalAlignment.Left)
            .ListView1.Columns.Add("Category", pengaturan1(15), HorizontalAlignment.Left)
            .ListView1.Columns.Add("installment", pengaturan1(10), HorizontalAlignment.Left)
            .ListView1.Columns.Add("install interval", pengaturan1(10), HorizontalAlignment.Left)
            .ListView1.Columns.Add("interval unit", pengaturan1(15), HorizontalAlignment.Left)
            .ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
            .ListView1.Items.Clear()
            ' The Tag repeats, column by column, the numbers passed to pengaturan1 above.
            .ListView1.Tag = "15|35|0|15|10|10|15"
        End With

        conn.Open()
        ' Joins the area to its price list, and the price list to its term and product, so each
        ' returned row is one term priced for this product in this area.
        strsqlum = "select c.area_code,d.price_list_number,d.term_code,f.term_name,f.installment,f.install_interval,f.interval_unit," & _
                    "d.price,d.category,e.type_product " & _
                    "from area c,price_list d,product e,term f " & _
                    "where d.price_list_number = c.price_list and f.term_code = d.term_code " & _
                    "and e.product_code = d.product_code " & _
                    "and c.area_code = @area_code " & _
                    "and e.product_code = @product_code"

        cmdum = New MySqlCommand(strsqlum, conn)
        ' The area code is ComboBox1.Tag without its last six characters.
        cmdum.Parameters.AddWithValue("@area_code", Mid(ComboBox1.Tag, 1, Len(ComboBox1.Tag) - 6))
        cmdum.Parameters.AddWithValue("@product_code", ListView1.SelectedItems(0).Text)
        rs5 = cmdum.ExecuteReader
        icount = 0
        While rs5.Read

            item = data_list.ListView1.Items.Add(rs5.GetString("term_code"))
            item.SubItems.Add(rs5.GetString("term_name"))
            item.SubItems.Add(format_currency(rs5.GetString("price")))
            ' Stored category codes "0" to "3" are shown by name; any other value shows "-".
            Select Case rs5.GetString("category")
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
            item.SubItems.Add(rs5.GetString("installment"))
            item.SubItems.Add(rs5.GetString("install_interval"))
            item.SubItems.Add(rs5.GetString("interval_unit"))
            item.Tag = rs5.GetString(0)

            ' icount matches the index of the item just added, so Items(icount) is that item, and
            ' its Tag ends up holding the area code.
            data_list.ListView1.Items(icount).Tag = rs5.GetString("area_code")
            ' Even rows get a light blue back colour and odd rows white, which stripes the list.
            If icount Mod 2 = 0 Then
                data_list.ListView1.Items(icount).BackColor = Color.FromArgb(223, 237, 254)
            Else
                data_list.ListView1.Items(icount).BackColor = Color.White
            End If
            icount = icount + 1
        End While
        rs5.Close()
        cmdum.Dispose()
        ' Preselecting the first row opens the dialog with a choice already highlighted; an empty
        ' result opens it with nothing selected.
        If data_list.ListView1.Items.Count <> 0 Then
            data_list.ListView1.Items(0).Selected = True
        End If
        data_list.ShowDialog()


        ' When value is empty the row is left unchanged. The code reads value as the chosen row's
        ' columns joined by "|" in the order the columns were added, so index 0 is the term code,
        ' 2 the price, 3 the category name and 4 to 6 the installment fields.
        If data_list.value <> "" Then
            Dim temp_value As String = ""
            TextBox42.Text = Split(data_list.value, "|")(0)
            ' Reverses the name mapping above, turning the category name back into its code for
            ' the row Tag; for example "Dealer" becomes "2".
            Select Case Split(data_list.value, "|")(3)
                Case "Consumen"
                    temp_value = "0"
                Case "Coordinator"
                    temp_value = "1"
                Case "Dealer"
                    temp_value = "2"
                Case "Other"
                    temp_value = "3"
                Case Else
                    temp_value = "-"
            End Select
            ' Builds the row Tag read by jumlah_subtotal and ComboBox4_DropDown; Dealer with
            ' installment 12 and interval 1 gives "2|12|1|" followed by the interval unit.
            ListView1.SelectedItems(0).Tag = temp_value & "|" & Split(data_list.value, "|")(4) & "|" & Split(data_list.value, "|")(5) & "|" & Split(data_list.value, "|")(6)

            ' Column 6 takes the term code and column 7 the price, which jumlah multiplies by the
            ' quantity in column 3.
            ListView1.SelectedItems(0).SubItems(6).Text = Split(data_list.value, "|")(0)
            ListView1.SelectedItems(0).SubItems(7).Text = Split(data_list.value, "|")(2)
            ' Recomputes this row's last column as quantity times the new price, then the order
            ' totals.
            jumlah(ListView1.SelectedItems(0).Index, 3, ListView1.SelectedItems(0).Index, 7, ListView1.SelectedItems(0).Index, ListView1.SelectedItems(0).SubItems.Count - 1, "quantity")
            jumlah_subtotal()
        End If
    End Function
    ''' <summary>
    ''' The list offers the row's install interval and interval unit, fields 2 and 3 of its Tag, and
    ''' is rebuilt on each drop-down so it reflects the currently selected row.
    ''' </summary>
    Private Sub ComboBox4_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.DropDown
        ComboBox4.Items.Clear()

        ComboBox4.Items.Add(Split(ListView1.SelectedItems(0).Tag, "|")(2))
        ComboBox4.Items.Add(Split(ListView1.SelectedItems(0).Tag, "|")(3))


    End Sub
    ''' <summary>
    ''' Left and Right arrows move the editing cell along the selected row; selCol holds the current
    ''' column, column 1 is edited with ComboBox4 and every other column with TextBox42.
    ''' </summary>
    Private Sub ComboBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox4.KeyDown

        If e.KeyCode = Keys.Left Then
            ' A Bounds.X of 2 is taken as the editor sitting on the first column, so Left does
            ' nothing there.
            If TextBox42.Bounds.X = 2 Then
                Exit Sub
            End If
            Dim rec As Rectangle
            ' Locate supplies a point inside the target cell, and HitTest turns it into that
            ' subitem so the editor can take its bounds, offset by the list's position on the
            ' form.
            rec = Locate(ListView1.SelectedItems(0).Index, selCol - 1)
            Dim lstvi As ListViewHitTestInfo
            lstvi = ListView1.HitTest(rec.X, rec.Y)
            If selCol - 1 = 1 Then
                ComboBox4.Left = ListView1.Left + lstvi.SubItem.Bounds.Left
                ComboBox4.Top = ListView1.Top + lstvi.SubItem.Bounds.Top
                ComboBox4.Width = lstvi.SubItem.Bounds.Width
                ComboBox4.Text = lstvi.SubItem.Text
                ComboBox4.Visible = True
                ComboBox4.BringToFront()
                ComboBox4.Focus()

            ElseIf selCol - 1 = 0 Then

                lvItem = ListView1.GetItemAt(ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.Entire).X, ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)

                rec = lvItem.Bounds
                ' The first column is placed from the item bounds narrowed to the width of column
                ' 0, because a ListView item's bounds cover the whole row.
                rec.Width = ListView1.Columns(0).Width
                rec.X = 2
                rec.Y = rec.Y + ListView1.Top
                rec.X = rec.X + ListView1.Left
                TextBox42.Bounds = rec
                TextBox42.Text = lvItem.Text
                TextBox42.Visible = True
                TextBox42.BringToFront()
                TextBox42.Focus()
            Else
                TextBox42.Left = ListView1.Left + lstvi.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + lstvi.SubItem.Bounds.Top
                TextBox42.Width = lstvi.SubItem.Bounds.Width
                TextBox42.Text = lstvi.SubItem.Text
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
            End If
            selCol = selCol - 1
        ElseIf e.KeyCode = Keys.Right Then
            ' Right stops when the editor already sits at the X of the row's last subitem.
            If TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(ListView1.SelectedItems(0).SubItems.Count - 1).Bounds.X Then
                Exit Sub
            End If
            Dim rec As Rectangle
            rec = Locate(ListView1.SelectedItems(0).Index, selCol + 1)
            Dim lstvi As ListViewHitTestInfo
            lstvi = ListView1.HitTest(rec.X, rec.Y)
            If selCol + 1 = 1 Then
                ComboBox4.Left = ListView1.Left + lstvi.SubItem.Bounds.Left
                ComboBox4.Top = ListView1.Top + lstvi.SubItem.Bounds.Top
                ComboBox4.Width = lstvi.SubItem.Bounds.Width
                ComboBox4.Text = lstvi.SubItem.Text
                ComboBox4.Visible = True
                ComboBox4.BringToFront()
                ComboBox4.Focus()
            Else
                TextBox42.Left = ListView1.Left + lstvi.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + lstvi.SubItem.Bounds.Top
                TextBox42.Width = lstvi.SubItem.Bounds.Width
                TextBox42.Text = lstvi.SubItem.Text
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
            End If
            selCol = selCol + 1
        End If
    End Sub

    ''' <summary>
    ''' Enter commits the combo text into column 1 and moves editing to column 0 of the next row.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            TextBox42_LostFocus(sender, Nothing)
        End If
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            ListView1.SelectedItems(0).SubItems(1).Text = ComboBox4.Text
            Dim Indeks As Integer = ListView1.SelectedItems(0).Index
            ' From row index 199 onward, Enter stops after writing the cell and does not move
            ' down.
            If Indeks >= 199 Then Exit Sub
            ListView1.Items(Indeks + 1).Selected = True
            ListView1.EnsureVisible(Indeks + 1)
            ' EnsureVisible has scrolled the new row into view, so its bounds here are on screen
            ' and the editor lands on it.
            lvItem = ListView1.GetItemAt(ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.Entire).X, ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)

            Dim rec As Rectangle


            rec = lvItem.Bounds
            rec.Width = ListView1.Columns(0).Width
            rec.X = 2
            rec.Y = rec.Y + ListView1.Top
            rec.X = rec.X + ListView1.Left
            TextBox42.Bounds = rec
            TextBox42.Text = lvItem.Text
            TextBox42.Visible = True
            TextBox42.BringToFront()
            TextBox42.Focus()
            ' selCol is reset to 0 so the next arrow key moves relative to the first column.
            selCol = 0
        End If
    End Sub
    Private Sub combobox4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.Leave
    End Sub
    Private Sub TextBox42_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox42.LostFocus
    End Sub
    ''' <summary>
    ''' Hides the combo and restores scrolling; its text is copied into the row's first cell only
    ''' when the combo sits 2 pixels right of the row's left edge.
    ''' </summary>
    Private Sub ComboBox4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.LostFocus
        ListView1.Scrollable = True
        ComboBox4.Visible = False
        If ComboBox4.Bounds.X = ListView1.SelectedItems(0).Bounds.X + 2 Then
            ListView1.SelectedItems(0).Text = ComboBox4.Text
        End If
    End Sub
    ''' <summary>
    ''' Only fungsi "quantity" does anything: the result cell (hasilbar, hasilcol) gets cell (bar1,
    ''' col1) times cell (bar2, col2), and the return value is always True.
    ''' </summary>
    Public Function jumlah(ByVal bar1 As Integer, ByVal col1 As Integer, ByVal bar2 As Integer, ByVal col2 As Integer, ByVal hasilbar As Integer, ByVal hasilcol As Integer, ByVal fungsi As String)
        Select Case fungsi
            Case "quantity"
                ' Dots are removed before Val so that dot-grouped text reads as a whole number; a
                ' product of zero, including one from an empty or non-numeric cell, writes "0".
                If Val(Replace(ListView1.Items(bar1).SubItems(col1).Text, ".", "")) * Val(Replace(ListView1.Items(bar2).SubItems(col2).Text, ".", "")) = 0 Then
                    ListView1.Items(hasilbar).SubItems(hasilcol).Text = 0
                Else
                    ' For example, quantity "2" and price "150.000" give 2 × 150000 = 300000,
                    ' which is formatted with "#.#" and passed through format_currency.
                    ListView1.Items(hasilbar).SubItems(hasilcol).Text = format_currency(Format(Val(Replace(ListView1.Items(bar1).SubItems(col1).Text, ".", "")) * Val(Replace(ListView1.Items(bar2).SubItems(col2).Text, ".", "")), "#.#"))
                End If

        End Select

        Return True
    End Function
    ''' <summary>
    ''' Sums the last column of every row with a nonzero value, returns that sum, and writes the
    ''' order totals to the text boxes; TextBox4 holds the percentage used both for the per-row
    ''' figures and for the amount in TextBox5.
    ''' </summary>
    Public Function jumlah_subtotal()
        Dim all_diskon As Double = 0
        Dim diskon As Double = 0
        Dim all_subtotal As Double = 0

        Dim subtotal As Double = 0
        Dim diskon1 As Double = 0
        Dim persen As Double = 0

        For i As Integer = 0 To ListView1.Items.Count - 1
            ' Rows with an empty or zero last column are skipped, including rows cleared by
            ' TextBox42_TextChanged, so their empty Tag is never split below.
            If ListView1.Items(i).SubItems(ListView1.Items(i).SubItems.Count - 1).Text = "" Or Val((ListView1.Items(i).SubItems(ListView1.Items(i).SubItems.Count - 1).Text)) = 0 Then
                Continue For
            End If

            persen = Val(TextBox4.Text)
            all_subtotal += Val(Replace(ListView1.Items(i).SubItems(ListView1.Items(i).SubItems.Count - 1).Text, ".", ""))
            subtotal = Val(Replace(ListView1.Items(i).SubItems(ListView1.Items(i).SubItems.Count - 1).Text, ".", ""))
            ' Tag field 1 is the installment and field 2 the install interval. When both are "1",
            ' the full amount after the percentage goes into diskon1; otherwise diskon1 gets that
            ' amount divided by the installment. For example, subtotal 1200000, TextBox4 10 and
            ' installment 12 give 1080000 / 12 = 90000.
            If Split(ListView1.Items(i).Tag, "|")(1) = "1" And Split(ListView1.Items(i).Tag, "|")(2) = "1" Then
                diskon = diskon + Math.Round(subtotal - ((persen / 100) * subtotal))
                diskon1 = diskon1 + Math.Round(subtotal - ((persen / 100) * subtotal))
            Else

                all_diskon = all_diskon + Math.Round(subtotal - ((persen / 100) * subtotal))

                diskon1 = diskon1 + Math.Round((subtotal - ((persen / 100) * subtotal)) / Val(Split(ListView1.Items(i).Tag, "|")(1)))

            End If

        Next


        ' TextBox3 shows the sum of the line totals, and TextBox6 shows the per-row amounts summed
        ' in the loop.
        TextBox3.Text = format_currency(Format(all_subtotal, "#.#"))
        TextBox6.Text = format_currency(Format(diskon1, "#.#"))

        If TextBox4.Text <> "" Or TextBox4.Text <> "0" Then
            ' TextBox5 is TextBox4 percent of TextBox3, rounded; with TextBox3 "1.200.000" and
            ' TextBox4 "10" it is 120000.
            TextBox5.Text = format_currency(Math.Round(Val(Replace(TextBox3.Text, ".", "")) * Val(Replace(TextBox4.Text, ".", "")) / 100))

        Else
            TextBox4.Text = "0"

            TextBox5.Text = "0"


        End If
        ' TextBox8 is TextBox3 minus TextBox5, both read back from their formatted text with dots
        ' removed; setting it also updates Label12 through TextBox8_TextChanged.
        TextBox8.Text = format_currency(Format(Val(Replace(TextBox3.Text, ".", "")) - Val(Replace(TextBox5.Text, ".", "")), "#.#"))

        ' Any total that formats to empty text is shown as "0" instead.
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

        Return all_subtotal
    End Function

    ''' <summary>
    ''' Applies each change in TextBox42 to the cell it is placed over, found by comparing its
    ''' Bounds.X with the subitem bounds, and checks product and term codes against the database for
    ''' the area in ComboBox1.Tag.
    ''' </summary>
    Private Sub TextBox42_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox42.TextChanged
        ' Nothing is applied while ComboBox1 is empty, since the area code is needed for the
        ' lookups.
        If ComboBox1.Text = "" Then
            Exit Sub
        End If
        If TextBox42.Bounds.X = 2 Then

            ' On a row that already has details in column 1, clearing the code empties the whole
            ' row. Typing a code that matches no product with valid_sales 'Y' in this area's price
            ' list keeps the typed text but empties the details and Tag; the empty last column
            ' keeps the row out of jumlah_subtotal.
            If ListView1.SelectedItems(0).SubItems(1).Text <> "" Then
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
                If TextBox42.Text <> ListView1.SelectedItems(0).Text Then
                    commandsql_umumqount = "select count(*) from area c,price_list d,product e " & _
                    "where d.price_list_number = c.price_list " & _
                    "and e.product_code = d.product_code " & _
                    "and c.area_code ='" & MySqlHelper.EscapeString(Mid(ComboBox1.Tag, 1, Len(ComboBox1.Tag) - 6)) & "' " & _
                    "and d.product_code = '" & MySqlHelper.EscapeString(TextBox42.Text) & "' " & _
                    " and d.valid_sales = 'Y'"
                    ' Only a count of zero clears the row; a code that does exist leaves the old
                    ' details in place.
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
                End If

                Exit Sub
            Else
                ' On a row with no details yet, the typed code is copied in and the Tag is
                ' cleared.
                ListView1.SelectedItems(0).Text = TextBox42.Text
                ListView1.SelectedItems(0).Tag = ""

            End If

            Exit Sub
        ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(3).Bounds.X Then

            ' In the quantity column, the row's last column and the order totals are recomputed on
            ' every change.
            ListView1.SelectedItems(0).SubItems(3).Text = TextBox42.Text
            jumlah(ListView1.SelectedItems(0).Index, 3, ListView1.SelectedItems(0).Index, 7, ListView1.SelectedItems(0).Index, ListView1.SelectedItems(0).SubItems.Count - 1, "quantity")
            jumlah_subtotal()
        ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(2).Bounds.X Then
            ListView1.SelectedItems(0).SubItems(2).Text = TextBox42.Text


        ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(6).Bounds.X Then
            ' In the term code column, clearing the code removes the term, empties the price and
            ' sets the line total to "0".
            If TextBox42.Text = "" Then

                ListView1.SelectedItems(0).Tag = ""
                ListView1.SelectedItems(0).SubItems(6).Text = ""
                ListView1.SelectedItems(0).SubItems(7).Text = ""
                ListView1.SelectedItems(0).SubItems(8).Text = "0"
                jumlah_subtotal()
                Exit Sub
            End If
            If TextBox42.Text <> ListView1.SelectedItems(0).SubItems(6).Text Then
                commandsql_umumqount = "select count(*) " & _
                "from area c,price_list d,product e,term f " & _
                "where d.price_list_number = c.price_list and f.term_code = d.term_code " & _
                "and e.product_code = d.product_code " & _
                "and c.area_code = '" & MySqlHelper.EscapeString(Mid(ComboBox1.Tag, 1, Len(ComboBox1.Tag) - 6)) & "' " & _
                "and e.product_code = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).Text) & "' " & _
                "and f.term_code = '" & MySqlHelper.EscapeString(TextBox42.Text) & "'"

                ' A term code not offered for this product in this area keeps the typed text but
                ' clears the Tag and price and zeroes the line total.
                If Val(execute_commandsql(commandsql_umumqount, "count", "")) = 0 Then
                    ListView1.SelectedItems(0).Tag = ""
                    ListView1.SelectedItems(0).SubItems(6).Text = TextBox42.Text
                    ListView1.SelectedItems(0).SubItems(7).Text = ""
                    ListView1.SelectedItems(0).SubItems(8).Text = "0"
                    jumlah_subtotal()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        ' Only digits, comma, dot and backspace (Chr(8)) are accepted; any other key beeps and is
        ' swallowed by replacing it with Chr(0).
        If (e.KeyChar < CStr("0") Or e.KeyChar > CStr("9")) And (e.KeyChar <> ",") And (e.KeyChar <> ".") And e.KeyChar <> Chr(8) Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        ' Label12 mirrors the net total in TextBox8, grouped with "###,##0" before
        ' format_currency.
        Label12.Text = format_currency(Format(Val(Replace(TextBox8.Text, ".", "")), "###,##0"))
    End Sub

    ''' <summary>
    ''' Looks for another row whose code equals TextBox42's text. The first match gets its quantity
    ''' raised by 1 and its totals recomputed, and True is returned; otherwise the result is False.
    ''' </summary>
    Function pencarian_item(ByVal kode_barang As String)
        Dim total_jumlah As Double = 0
        For i As Integer = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Text = TextBox42.Text And i <> ListView1.SelectedItems(0).Index Then

                ' The cell text is added to 1 as a number, so "2" becomes 3.
                ListView1.Items(i).SubItems(3).Text = ListView1.Items(i).SubItems(3).Text + 1
                jumlah(i, 3, i, 7, i, ListView1.SelectedItems(0).SubItems.Count - 1, "quantity")
                jumlah_subtotal()
                Return True
            Else
                pencarian_item = False
            End If


        Next

    End Function
End Class
