' Provides entry and editing of a sales order with VAT, where order lines are typed straight into
' the cells of ListView1. TextBox42 is one floating editor that is moved over whichever cell is
' being edited. selCol records which column it sits on, and the mouse and arrow-key handlers both
' keep selCol and the editor's bounds in step. On load the form resets every control and places
' the editor on row 0, column 0. When Me.Tag reads "edit|<nomor>", it also reads the order header
' and its item rows from MySQL into the controls and recomputes the discount. A cancel button
' raises cek_batal and hands over to form_baru_lagi.
Imports MySql.Data.MySqlClient

Partial Public Class entry_sales_order_item_lama_vat
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 once load has placed the editor, and to 2 after an existing order has been read in
    ''' edit mode.
    ''' </summary>
    Dim button As Byte
    ''' <summary>
    ''' Holds the order number from the second pipe field of Me.Tag once an existing header row has
    ''' been read.
    ''' </summary>
    Dim id As String
    Dim cmmd As MySqlCommand
    Dim dt_reader As MySqlDataReader
    Dim commandsql As String
    Dim nomor_urut As Integer
    Dim cek_batal As Boolean

    ''' <summary>
    ''' selCol is the column index TextBox42 is editing, and the Left/Right branches choose their
    ''' jump from it. selIndex is the row index the Down key starts from.
    ''' </summary>
    Dim selCol, selIndex As Integer
    ''' <summary>
    ''' The row under the editor, found by hit-testing the selected row's own bounds.
    ''' </summary>
    Dim lvItem As ListViewItem

    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox42 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox

    Private Sub transaksi_entry_sales_order_item_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Every combo and label is cleared and the numeric boxes are set to "0", so a fresh order
        ' and an edited one start from the same state before any database values are written.
        ComboBox1.Text = "" : ComboBox2.Text = "" : ComboBox3.Text = "" : ComboBox4.Text = "" : ComboBox5.Text = "" : ComboBox6.Text = "" : ComboBox7.Text = "" : ComboBox8.Text = "" : ComboBox9.Text = ""
        ComboBox1.Items.Clear() : ComboBox2.Items.Clear() : ComboBox3.Items.Clear() : ComboBox4.Items.Clear() : ComboBox5.Items.Clear() : ComboBox6.Items.Clear() : ComboBox7.Items.Clear() : ComboBox8.Items.Clear() : ComboBox9.Items.Clear()
        Label17.Text = "" : Label18.Text = "" : Label3.Text = "" : Label14.Text = "" : Label22.Text = "" : Label23.Text = "" : Label29.Text = ""
        Label12.Text = "0" : TextBox3.Text = "0" : TextBox8.Text = "0"
        TextBox4.Text = "0" : TextBox5.Text = "0" : TextBox1.Text = ""
        nomor_urut = 0
        DataGrid_datafield()

        daftar_form_kosong()
        ' Label13 gets the first pipe-separated field of Menu_Utama's Tag.
        Label13.Text = Split([Menu_Utama].Tag, "|")(0)

        Dim y As Boolean = konek_database()
        ' Everything that touches the database runs inside Try. When konek_database reports
        ' failure, the user is told and the connection dialog is shown instead.
        If y = True Then
            connect.conn.Open()
            Try

            DateTimePicker1.Value = Now
            DateTimePicker1.Visible = True
            DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
            DateTimePicker1.CustomFormat = "dd/MM/yyyy"

            DateTimePicker2.Value = Now
            DateTimePicker2.Visible = True
            DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
            DateTimePicker2.CustomFormat = "dd/MM/yyyy"

            Dim j As Integer
            ' Row 0 is selected first because the editor placement below and the arrow-key
            ' handlers all read SelectedItems(0).
            ListView1.Items.Item(0).Selected = True
            ListView1.EnsureVisible(0)
            j = 0
            Dim r As Rectangle = Locate(0, 0)
            r.Width = ListView1.Columns.Item(0).Width
            ' The editor is a sibling of ListView1 on the form, so cell coordinates are shifted by
            ' ListView1.Left and Top. Column 0 always starts at X = 2, and the key handlers use 2
            ' + ListView1.Left as the mark for "editor is on column 0".
            r.X = 2
            r.Y = r.Y + ListView1.Top
            r.X = r.X + ListView1.Left
            TextBox42.Bounds = r
            TextBox42.Text = ListView1.Items.Item(0).Text
            TextBox42.Visible = True
            TextBox42.BringToFront()
            TextBox42.Focus()
            selCol = 0
            button = 1
            ' Edit mode is chosen by Me.Tag, where field 0 is "edit" and field 1 is the order
            ' number used by both queries.
            If Split(Me.Tag, "|")(0) = "edit" Then
                Dim i As Integer = 0
                Dim tanggal As Date = Nothing
                Dim canvas_code As String = ""
                nomor_urut = nomor_urut - 1
                ' At most one header row is read, so the While body runs once or not at all. With
                ' no matching header, the controls keep the reset values from above.
                commandsql = "select *from entry_sales_order where nomor = @nomor limit 1"
                cmmd = New MySqlCommand(commandsql, connect.conn)
                cmmd.Parameters.AddWithValue("@nomor", Split(Me.Tag, "|")(1))
                dt_reader = cmmd.ExecuteReader
                While dt_reader.Read
                    id = Split(Me.Tag, "|")(1)
                    TextBox1.Text = dt_reader.GetString("no_order")
                    ' The stored text goes through an implicit conversion from string to Date. It
                    ' must parse as a date under the current culture.
                    tanggal = dt_reader.GetString("deli_date")
                    DateTimePicker1.Value = tanggal.Date
                    tanggal = dt_reader.GetString("order_date")
                    DateTimePicker2.Value = tanggal.Date
                    ComboBox1.Text = dt_reader.GetString("customer_code")
                    ComboBox2.Text = dt_reader.GetString("asm_code")

                    ' The province lookup returns a pipe-separated record. Field 1 is shown as the
                    ' name, and the raw code is kept in Tag for later use. The kabupaten lookup
                    ' needs both the province and kabupaten codes.
                    ComboBox3.Text = Split(province_detail1(dt_reader.GetString("province_code")), "|")(1)
                    ComboBox3.Tag = dt_reader.GetString("province_code")
                    ComboBox5.Text = Split(kabupaten_detail1(dt_reader.GetString("province_code"), dt_reader.GetString("kabupaten_code")), "|")(1)
                    ComboBox5.Tag = dt_reader.GetString("kabupaten_code")
                    ComboBox6.Text = dt_reader.GetString("tm_code")
                    ComboBox7.Text = dt_reader.GetString("db_code")
                    ComboBox8.Text = dt_reader.GetString("pd_code")
                    ComboBox9.Text = dt_reader.GetString("twoinone_code")
                    ' canvas_code is kept apart for canvas_detail below, so ComboBox1 keeps the
                    ' customer code for customer_detail.
                    canvas_code = dt_reader.GetString("canvas_code")
                    TextBox4.Text = dt_reader.GetString("diskon")
                End While
                dt_reader.Close()
                cmmd.Dispose()

                Dim data As String
                ' customer_detail returns a pipe-separated record: field 5 goes to ComboBox1.Tag,
                ' fields 1 and 2 are joined with "/" into Label17, and field 3 goes to Label18.
                data = customer_detail(ComboBox1.Text)
                ComboBox1.Tag = Split(data, "|")(5)
                Label17.Text = Split(data, "|")(1) & "/" & Split(data, "|")(2)
                Label18.Text = Split(data, "|")(3)

                ' Each description label takes field 1 of its lookup record, keyed by the code
                ' just placed in the matching combo.
                Label3.Text = Split(asm_detail(ComboBox2.Text), "|")(1)
                Label14.Text = Split(tm_detail2(ComboBox6.Text), "|")(1)
                Label22.Text = Split(db_detail2(ComboBox7.Text), "|")(1)
                Label23.Text = Split(pd_detail2(ComboBox8.Text), "|")(1)
                Label29.Text = Split(twoinone_detail2(ComboBox9.Text), "|")(1)
                Label24.Text = Split(canvas_detail(canvas_code), "|")(1)
                ' Items come back in no_urut order, so stored line sequence becomes row position
                ' in the list.
                commandsql = "select *from entry_sales_order_item where nomor = @nomor order by no_urut"
                cmmd = New MySqlCommand(commandsql, connect.conn)
                cmmd.Parameters.AddWithValue("@nomor", Split(Me.Tag, "|")(1))
                dt_reader = cmmd.ExecuteReader
                Dim j1 As Integer = 0
                While dt_reader.Read
                    ' Values are written into rows that already exist, by position starting at 0.
                    ' The list must already hold at least as many rows as there are stored items.
                    ' Column layout: Tag is category, 0 product code, 1 name, 2 vat, 3 quantity, 4
                    ' unit, 5 taxable, 6 code_term, 7 unit price, 8 total.
                    ListView1.Items.Item(j1).Tag = dt_reader.GetString("category")
                    ListView1.Items.Item(j1).Text = dt_reader.GetString("product_code")
                    ListView1.Items.Item(j1).SubItems(1).Text = dt_reader.GetString("product_name")
                    ListView1.Items.Item(j1).SubItems(2).Text = dt_reader.GetString("vat")
                    ListView1.Items.Item(j1).SubItems(3).Text = dt_reader.GetString("quantity")
                    ListView1.Items.Item(j1).SubItems(4).Text = dt_reader.GetString("unit")
                    ListView1.Items.Item(j1).SubItems(5).Text = dt_reader.GetString("taxable")
                    ListView1.Items.Item(j1).SubItems(6).Text = dt_reader.GetString("code_term")
                    ListView1.Items.Item(j1).SubItems(7).Text = format_currency(dt_reader.GetString("unit_price"))
                    ListView1.Items.Item(j1).SubItems(8).Text = format_currency(dt_reader.GetString("total"))
                    j1 = j1 + 1
                End While
                connect.conn2.Close()
                dt_reader.Close()
                cmmd.Dispose()
                ' The editor was filled from row 0 before any items were loaded, so its text is
                ' refreshed from the now-filled first row.
                TextBox42.Text = ListView1.Items.Item(0).Text
                jumlah_subtotal()
                ' The discount amount is the subtotal in TextBox3 with every "." removed, times
                ' the percent in TextBox4, divided by 100. For example, "1.500.000" and "10" give
                ' 1500000 * 10 / 100 = 150000, shown through format_currency.
                TextBox5.Text = format_currency(Val(Replace(TextBox3.Text, ".", "")) * Val(TextBox4.Text) / 100)
                jumlah_subtotal()
                button = 2
            End If
            Finally
                ' The reader and connection are closed even when a query, lookup or date
                ' conversion throws, so the next load can open the connection again.
                If dt_reader IsNot Nothing AndAlso Not dt_reader.IsClosed Then dt_reader.Close()
                connect.conn.Close()
            End Try
        Else
            MsgBox("Loss Connection", MsgBoxStyle.Information, "Information")
            connect_database.ShowDialog()
        End If
        TextBox4.Focus()
        ListView1.Focus()
        TextBox1.Focus()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' The flag is set before form_baru_lagi is called, so it already reads True during that
        ' call.
        cek_batal = True
        form_baru_lagi()
    End Sub

    Private Sub ListView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseClick
        ' The hit test gives the clicked subitem, and the loop works out its column index within
        ' the selected row.
        Dim lvhti As ListViewHitTestInfo = ListView1.HitTest(e.X, e.Y)
        For Each itm As ListViewItem In ListView1.Items
            If itm.Selected Then
                Dim c1 As Integer
                For c1 = 0 To itm.SubItems.Count - 1
                    ' The column is chosen by the first subitem of the selected row whose Tag
                    ' equals the clicked subitem's Tag.
                    If lvhti.SubItem.Tag = itm.SubItems(c1).Tag Then
                        ' Column 1 (name), columns 4 and 5 (unit, taxable) and the last two
                        ' columns (unit price, total) cannot be edited. A click there leaves the
                        ' editor where it is and selCol unchanged.
                        If c1 <> 0 And (c1 = 1 Or c1 = 4 Or c1 = 5 Or c1 = ListView1.SelectedItems(0).SubItems.Count - 2 Or c1 = ListView1.SelectedItems(0).SubItems.Count - 1) Then Exit Sub
                        selCol = c1
                        ' Column 0 opens the editor at the fixed X = 2 position with column 0's
                        ' width, the same placement used by Load and the Up/Down keys.
                        If selCol = 0 Then
                            lvItem = ListView1.GetItemAt(e.X, e.Y)
                            Dim r As Rectangle = lvItem.Bounds
                            r.Width = ListView1.Columns.Item(0).Width
                            r.X = 2
                            r.Y = r.Y + ListView1.Top
                            r.X = r.X + ListView1.Left
                            TextBox42.Bounds = r
                            TextBox42.Text = lvItem.Text
                            ComboBox4.Visible = False
                            TextBox42.Visible = True
                            TextBox42.BringToFront()
                            TextBox42.Focus()
                        Else
                            If selCol = 1 Then
                                Exit Sub
                            ElseIf selCol = 4 Then
                                Exit Sub
                            ElseIf selCol = 5 Then
                                Exit Sub
                            ElseIf selCol = ListView1.SelectedItems(0).SubItems.Count - 2 Then
                                Exit Sub
                            ElseIf selCol = ListView1.SelectedItems(0).SubItems.Count - 1 Then
                                Exit Sub
                            ElseIf ListView1.SelectedItems(0).Tag = "" And ListView1.SelectedItems(0).SubItems(1).Text = "" Then
                                lvItem = ListView1.GetItemAt(e.X, e.Y)
                                Dim r As Rectangle = lvItem.Bounds
                                r.Width = ListView1.Columns.Item(0).Width
                                r.X = 2
                                r.Y = r.Y + ListView1.Top
                                r.X = r.X + ListView1.Left
                                TextBox42.Bounds = r
                                TextBox42.Text = lvItem.Text
                                ComboBox4.Visible = False
                                TextBox42.Visible = True
                                TextBox42.BringToFront()
                                TextBox42.Focus()
                            Else
                                ' Other editable columns (2, 3 and 6 with nine columns) get the
                                ' editor over the clicked cell's own bounds, with its text
                                ' selected for overtyping.
                                TextBox42.Left = ListView1.Left + lvhti.SubItem.Bounds.Left
                                TextBox42.Top = ListView1.Top + lvhti.SubItem.Bounds.Top
                                TextBox42.Width = lvhti.SubItem.Bounds.Width
                                TextBox42.Text = lvhti.SubItem.Text
                                ComboBox4.Visible = False
                                TextBox42.Visible = True
                                TextBox42.Focus()
                                TextBox42.SelectAll()
                            End If
                        End If
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Asks LVFind.LVFindItem for the label rectangle of subitem col in row itm, in ListView1's own
    ''' coordinates. The callers then hit-test that rectangle or shift it into form coordinates.
    ''' </summary>
    Private Function Locate(ByVal itm As Integer, ByVal col As Integer) As Rectangle
        Dim lvf As New LVFind.LVFindItem()
        Locate = Nothing
        Locate = lvf.GetSubItemRect(ListView1, itm, col, LVFind.LVFindItem.LVIR_LABEL)
    End Function

    Private Sub ListView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.Click
        ' On Error Resume Next lets the colour reset run even when no row is selected and reading
        ' SelectedItems(0) fails. Every row is painted back to white.
        On Error Resume Next
        Dim selectedIndex As Integer = CInt(ListView1.SelectedItems(0).Tag)
        Dim i As Integer
        For i = 0 To ListView1.Items.Count - 1
            ListView1.Items.Item(i).BackColor = Color.White
        Next
    End Sub

    Private Sub TextBox42_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox42.KeyDown
        If e.KeyCode = Keys.Down Then
            ' Down moves the selection one row and puts the editor on column 0 of the new row.
            ' Rows up to index 99 can be reached, and index 99 itself does not move further.
            selIndex = ListView1.SelectedItems(0).Index
            If selIndex >= 99 Then
                Exit Sub
            End If
            ListView1.Items.Item(selIndex + 1).Selected = True
            ListView1.EnsureVisible(selIndex + 1)
            ' The new row is fetched by hit-testing its own bounds, and its Bounds give the Y used
            ' to place the editor.
            lvItem = ListView1.GetItemAt(ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.Entire).X, ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)
            Dim r As Rectangle = lvItem.Bounds
            r.Width = ListView1.Columns.Item(0).Width
            r.X = 2
            r.Y = r.Y + ListView1.Top
            r.X = r.X + ListView1.Left
            TextBox42.Bounds = r
            TextBox42.Text = lvItem.Text
            TextBox42.Visible = True
            TextBox42.BringToFront()
            TextBox42.Focus()
            selCol = 0
        ElseIf e.KeyCode = Keys.Left Then
            ' At column 0 (editor X = 2 + ListView1.Left), Left does nothing.
            If TextBox42.Bounds.X = 2 + ListView1.Left Then
                Exit Sub
            End If
            ' Reached when selCol is 1. The editor is put back on column 0.
            If selCol - 1 = 0 Then
                Dim r As Rectangle = Locate(ListView1.SelectedItems(0).Index, selCol - 1)
                Dim lvhti As ListViewHitTestInfo = ListView1.HitTest(r.X, r.Y)
                lvItem = ListView1.GetItemAt(ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.Entire).X, ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)
                r = lvItem.Bounds
                r.Width = ListView1.Columns.Item(0).Width
                r.X = 2
                r.Y = r.Y + ListView1.Top
                r.X = r.X + ListView1.Left
                TextBox42.Bounds = r
                TextBox42.Text = lvItem.Text
                TextBox42.Visible = True
                TextBox42.BringToFront()
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = 1
            ElseIf selCol - 1 = 1 Then
                Dim r As Rectangle = Locate(ListView1.SelectedItems(0).Index, selCol - 2)
                Dim lvhti As ListViewHitTestInfo = ListView1.HitTest(r.X, r.Y)
                r.Width = ListView1.Columns.Item(0).Width
                r.X = 2
                r.Y = r.Y + ListView1.Top
                r.X = r.X + ListView1.Left
                TextBox42.Bounds = r
                TextBox42.Text = lvhti.SubItem.Text
                TextBox42.Visible = True
                TextBox42.BringToFront()
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = 0
            ElseIf selCol - 1 = 2 Then
                Dim r As Rectangle = Locate(ListView1.SelectedItems(0).Index, selCol - 1)
                Dim lvhti As ListViewHitTestInfo = ListView1.HitTest(r.X, r.Y)
                TextBox42.Left = ListView1.Left + lvhti.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + lvhti.SubItem.Bounds.Top
                TextBox42.Width = lvhti.SubItem.Bounds.Width
                TextBox42.Text = lvhti.SubItem.Text
                ComboBox4.Visible = False
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = selCol - 1
            ElseIf selCol - 1 = 5 Then
                Dim r As Rectangle = Locate(ListView1.SelectedItems(0).Index, selCol - 3)
                Dim lvhti As ListViewHitTestInfo = ListView1.HitTest(r.X, r.Y)
                TextBox42.Left = ListView1.Left + lvhti.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + lvhti.SubItem.Bounds.Top
                TextBox42.Width = lvhti.SubItem.Bounds.Width
                TextBox42.Text = lvhti.SubItem.Text
                ComboBox4.Visible = False
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = 3
            Else
                ' Any other column moves exactly one column to the left.
                Dim r As Rectangle = Locate(ListView1.SelectedItems(0).Index, selCol - 1)
                Dim lvhti As ListViewHitTestInfo = ListView1.HitTest(r.X, r.Y)
                TextBox42.Left = ListView1.Left + lvhti.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + lvhti.SubItem.Bounds.Top
                TextBox42.Width = lvhti.SubItem.Bounds.Width
                TextBox42.Text = lvhti.SubItem.Text
                ComboBox4.Visible = False
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = selCol - 1
            End If
        ElseIf e.KeyCode = Keys.Right Then
            ' Right stops at the third-from-last subitem. With the nine columns filled at load,
            ' that is column 6 (code_term), the last editable one.
            If TextBox42.Bounds.X = ListView1.Left + ListView1.SelectedItems(0).SubItems(ListView1.SelectedItems(0).SubItems.Count - 3).Bounds.X Then
                Exit Sub
            End If
            ' A row still on column 0 without a category or product name cannot be left to the
            ' right, so a product must be entered first.
            If TextBox42.Bounds.X = 2 + ListView1.Left And ListView1.SelectedItems(0).Tag = "" And ListView1.SelectedItems(0).SubItems(1).Text = "" Then
                Exit Sub
            End If

            ' From column 0 the name column is skipped. For example, selCol 0 gives Locate(row, 2)
            ' and selCol = 2.
            If selCol = 0 Then
                Dim r As Rectangle = Locate(ListView1.SelectedItems(0).Index, selCol + 2)
                Dim lvhti As ListViewHitTestInfo = ListView1.HitTest(r.X, r.Y)
                TextBox42.Left = ListView1.Left + lvhti.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + lvhti.SubItem.Bounds.Top
                TextBox42.Width = lvhti.SubItem.Bounds.Width
                TextBox42.Text = lvhti.SubItem.Text
                ComboBox4.Visible = False
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = selCol + 2
            ElseIf selCol + 1 = 3 Then
                Dim r As Rectangle = Locate(ListView1.SelectedItems(0).Index, selCol + 1)
                Dim lvhti As ListViewHitTestInfo = ListView1.HitTest(r.X, r.Y)
                TextBox42.Left = ListView1.Left + lvhti.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + lvhti.SubItem.Bounds.Top
                TextBox42.Width = lvhti.SubItem.Bounds.Width
                TextBox42.Text = lvhti.SubItem.Text
                ComboBox4.Visible = False
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = selCol + 1
            ElseIf selCol + 3 = 6 Then
                Dim r As Rectangle = Locate(ListView1.SelectedItems(0).Index, selCol + 3)
                Dim lvhti As ListViewHitTestInfo = ListView1.HitTest(r.X, r.Y)
                TextBox42.Left = ListView1.Left + lvhti.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + lvhti.SubItem.Bounds.Top
                TextBox42.Width = lvhti.SubItem.Bounds.Width
                TextBox42.Text = lvhti.SubItem.Text
                ComboBox4.Visible = False
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = selCol + 3
            Else
                ' Any other column moves exactly one column to the right.
                Dim r As Rectangle = Locate(ListView1.SelectedItems(0).Index, selCol + 1)
                Dim lvhti As ListViewHitTestInfo = ListView1.HitTest(r.X, r.Y)
                TextBox42.Left = ListView1.Left + lvhti.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + lvhti.SubItem.Bounds.Top
                TextBox42.Width = lvhti.SubItem.Bounds.Width
                TextBox42.Text = lvhti.SubItem.Text
                ComboBox4.Visible = False
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = selCol + 1
            End If

        ElseIf e.KeyCode = Keys.Up Then
            ' Up stops at row 0. Otherwise it selects the previous row and puts the editor on its
            ' column 0, the same as Down.
            Dim selectedItemIndex As Integer = ListView1.SelectedItems(0).Index
            If selectedItemIndex <= 0 Then
                Exit Sub
            End If
            ListView1.Items.Item(selectedItemIndex - 1).Selected = True
            ListView1.EnsureVisible(selectedItemIndex - 1)

            lvItem = ListView1.GetItemAt(ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.Entire).X, ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)
            Dim r As Rectangle = lvItem.Bounds
            r.Width = ListView1.Columns.Item(0).Width
            r.X = 2
            r.Y = r.Y + ListView1.Top
            r.X = r.X + ListView1.Left
            TextBox42.Bounds = r
            TextBox42.Text = lvItem.Text
            TextBox42.Visible = True
            TextBox42.BringToFront()
            TextBox42.Focus()
            selCol = 0
        End If
    End Sub

End Class
