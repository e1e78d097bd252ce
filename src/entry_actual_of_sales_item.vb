' Entry form for the actual sales item lines of an order, shown as a ListView grid with TextBox42
' floated over one cell at a time as the in-place editor. Load clears every field, opens conn
' through konek_database and parks the editor on row 0, column 0. When Me.Tag reads
' "edit|nomor|value", it then fills the header from entry_sales_order and the grid rows from
' entry_actual_of_sales_item, and recomputes the totals. Mouse clicks and the arrow keys move the
' editor between the editable columns (0, 3 and 6 in a nine-column row), with selCol recording
' where it sits and Locate supplying cell rectangles.
Partial Public Class entry_actual_of_sales_item
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 on every load and raised to 2 only after an existing order's lines have been loaded
    ''' in edit mode.
    ''' </summary>
    Private button As Byte
    Private id, commandsql As String
    Private cmmd As MySql.Data.MySqlClient.MySqlCommand
    Private dt_reader As MySql.Data.MySqlClient.MySqlDataReader
    ''' <summary>
    ''' Reset to 0 on load and lowered to -1 in edit mode.
    ''' </summary>
    Private nomor_urut As Integer
    ''' <summary>
    ''' Set True by the Button4 handler just before form_baru_lagi runs and the form closes; Load
    ''' does not reset it.
    ''' </summary>
    Private cek_batal As Boolean
    ''' <summary>
    ''' Column index of the cell TextBox42 currently covers; the arrow-key moves assume it is 0, 3
    ''' or 6.
    ''' </summary>
    Private selCol As Integer
    Private selIndex As Integer
    ''' <summary>
    ''' Row found by GetItemAt, shared by the click and key handlers when placing the editor on
    ''' column 0.
    ''' </summary>
    Private lvItem As ListViewItem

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
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox

    Private Sub transaksi_entry_actual_of_sales_item_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ComboBox1.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
        ComboBox4.Text = ""
        ComboBox6.Text = ""
        ComboBox7.Text = ""
        ComboBox8.Text = ""
        ComboBox9.Text = ""

        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox3.Items.Clear()
        ComboBox4.Items.Clear()
        ComboBox6.Items.Clear()
        ComboBox7.Items.Clear()
        ComboBox8.Items.Clear()
        ComboBox9.Items.Clear()

        Label17.Text = ""
        Label18.Text = ""
        Label3.Text = ""
        Label14.Text = ""
        Label22.Text = ""
        Label23.Text = ""
        Label29.Text = ""
        Label24.Text = ""

        ' Numeric boxes start at "0" so the Val-based arithmetic further down reads zero rather
        ' than an empty string.
        Label12.Text = "0"
        TextBox3.Text = "0"
        TextBox8.Text = "0"
        TextBox4.Text = "0"
        TextBox5.Text = "0"
        TextBox6.Text = "0"

        TextBox1.Text = ""
        nomor_urut = 0

        DataGrid_datafield()
        daftar_form_kosong()

        ' Takes the first pipe-separated field of Menu_Utama.Tag.
        Label13.Text = Split(Menu_Utama.Tag, "|")(0)

        If konek_database() = True Then
            conn.Open()
            DateTimePicker1.Value = Now
            DateTimePicker1.Visible = True
            DateTimePicker1.Format = DateTimePickerFormat.Custom
            DateTimePicker1.CustomFormat = "dd/MM/yyyy"

            DateTimePicker2.Value = Now
            DateTimePicker2.Visible = True
            DateTimePicker2.Format = DateTimePickerFormat.Custom
            DateTimePicker2.CustomFormat = "dd/MM/yyyy"

            Dim coll As Integer
            Dim rect As Rectangle
            Dim delivery_date As Date
            Dim s As String
            Dim num As Integer
            Dim baris As Integer

            ' Assumes the grid already has at least one row at this point; the editor is placed on
            ' row 0 straight away.
            ListView1.Items(0).Selected = True
            ListView1.EnsureVisible(0)
            coll = 0

            ' Locate returns ListView client coordinates, so ListView1.Top and Left are added to
            ' place the editor on the form. X is forced to 2 and the width to column 0 so the box
            ' covers only the code cell.
            rect = Locate(0, 0)
            rect.Width = ListView1.Columns(0).Width
            rect.X = 2
            rect.Y = rect.Y + ListView1.Top
            rect.X = rect.X + ListView1.Left

            Me.TextBox42.Bounds = rect
            Me.TextBox42.Text = ListView1.Items(0).Text

            Me.TextBox42.Visible = True
            Me.TextBox42.BringToFront()
            Me.TextBox42.Focus()

            selCol = 0

            '' fungsi tombol edit ''
            button = 1
            ' Me.Tag is "edit|nomor|value": field 1 is the order number queried twice below, and
            ' field 2 goes into TextBox4.
            If Split(Me.Tag, "|")(0) = "edit" Then
                baris = 0
                delivery_date = Nothing
                nomor_urut -= 1

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                ' Only the first matching header row is read; if none matches, the combos stay
                ' empty and the lookups below run on empty text.
                commandsql = "select *from entry_sales_order where nomor = @nomor limit 1"
                cmmd = New MySql.Data.MySqlClient.MySqlCommand(commandsql, conn)
                cmmd.Parameters.AddWithValue("@nomor", Split(Me.Tag, "|")(1))
                dt_reader = cmmd.ExecuteReader

                Do While dt_reader.Read
                    id = Split(Me.Tag, "|")(1)
                    TextBox1.Text = dt_reader.GetString("no_order") '' nomor buku customer ''

                    ' The string from GetString is converted to Date by VB's implicit conversion,
                    ' so the stored format must parse in the current culture.
                    delivery_date = dt_reader.GetString("deli_date")
                    DateTimePicker1.Value = delivery_date

                    delivery_date = dt_reader.GetString("order_date")
                    DateTimePicker2.Value = delivery_date

                    ComboBox1.Text = dt_reader.GetString("customer_code")
                    ComboBox2.Text = dt_reader.GetString("asm_code")
                    ComboBox6.Text = dt_reader.GetString("tm_code")
                    ComboBox7.Text = dt_reader.GetString("db_code")
                    ComboBox8.Text = dt_reader.GetString("pd_code")
                    ComboBox9.Text = dt_reader.GetString("twoinone_code")
                    ComboBox3.Text = dt_reader.GetString("canvas_code")

                    TextBox4.Text = Split(Me.Tag, "|")(2)
                Loop
                dt_reader.Close()
                cmmd.Dispose()

                ' customer_detail returns a pipe-separated string; field 5 becomes ComboBox1.Tag,
                ' fields 1 and 2 are joined as chain/store, and field 3 is shown as the address.
                s = customer_detail(ComboBox1.Text)
                ComboBox1.Tag = Split(s, "|")(5) '' id_customer ''
                Label17.Text = Split(s, "|")(1) & "/" & Split(s, "|")(2) '' chain & store ''
                Label18.Text = Split(s, "|")(3) '' address ''

                ' Each *_detail lookup also returns a pipe-separated string, and field 1 is shown
                ' in the label beside its combo.
                Label3.Text = Split(asm_detail(ComboBox2.Text), "|")(1)
                Label14.Text = Split(tm_detail2(ComboBox6.Text), "|")(1)
                Label22.Text = Split(db_detail2(ComboBox7.Text), "|")(1)
                Label23.Text = Split(pd_detail2(ComboBox8.Text), "|")(1)
                Label29.Text = Split(twoinone_detail2(ComboBox9.Text), "|")(1)
                Label24.Text = Split(canvas_detail(ComboBox3.Text), "|")(1)

                '''''''''''''''''''''''
                '' detail edit data ''
                '''''''''''''''''''''''
                commandsql = "select *from entry_actual_of_sales_item where nomor = @nomor order by no_urut"
                ' Ordering by no_urut makes the detail rows land in the grid in their saved
                ' sequence, starting at row 0.
                cmmd = New MySql.Data.MySqlClient.MySqlCommand(commandsql, conn)
                cmmd.Parameters.AddWithValue("@nomor", Split(Me.Tag, "|")(1))
                dt_reader = cmmd.ExecuteReader

                num = 0
                Do While dt_reader.Read
                    ' Writes into rows that already exist instead of adding new ones, so the grid
                    ' must hold at least as many rows as there are saved lines. The category goes
                    ' into the row Tag, which the click and key handlers test to tell empty rows
                    ' apart.
                    ListView1.Items(num).Tag = dt_reader.GetString("category")
                    ListView1.Items(num).Text = dt_reader.GetString("product_code") '' code item ''
                    ListView1.Items(num).SubItems(1).Text = dt_reader.GetString("product_name") '' name ''
                    ListView1.Items(num).SubItems(2).Text = dt_reader.GetString("vat") '' vat ''
                    ListView1.Items(num).SubItems(3).Text = dt_reader.GetString("quantity") '' qty ''
                    ListView1.Items(num).SubItems(4).Text = dt_reader.GetString("unit") '' unit ''
                    ListView1.Items(num).SubItems(5).Text = dt_reader.GetString("taxable") '' taxable ''
                    ListView1.Items(num).SubItems(6).Text = dt_reader.GetString("code_term") '' code term ''
                    ListView1.Items(num).SubItems(7).Text = format_currency(dt_reader.GetString("unit_price")) '' price ''
                    ListView1.Items(num).SubItems(8).Text = format_currency(dt_reader.GetString("total")) '' value product ''
                    num += 1
                Loop
                dt_reader.Close()
                cmmd.Dispose()
                conn.Close()

                ' Keeps the editor, still on row 0 column 0, in step with the product code just
                ' loaded.
                TextBox42.Text = ListView1.Items(0).Text
                jumlah_subtotal()
                ' Dots are stripped because Val stops at the first dot it cannot use. For example,
                ' "1.500.000" becomes 1500000, and with TextBox4 = "10" the result is 1500000 × 10
                ' / 100 = 150000 before format_currency.
                TextBox5.Text = format_currency(Val(Replace(TextBox3.Text, ".", "")) * Val(TextBox4.Text) / 100)
                ' jumlah_subtotal runs again after TextBox5 changes, so anything it derives from
                ' that box is refreshed.
                jumlah_subtotal()
                button = 2
            End If
            conn.Close()
        Else
            MsgBox("Loss Connection", vbOKOnly + vbInformation, "Information")
            connect_database.ShowDialog()
        End If

        Me.TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Cancel: flags cek_batal, runs form_baru_lagi, then closes the form.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As System.EventArgs) Handles Button4.Click
        cek_batal = True
        form_baru_lagi()
        Me.Close()
    End Sub
    Private Sub ListView1_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseClick
        Dim HTI As ListViewHitTestInfo
        ' The hit test is taken before looping, so the clicked sub-item is compared against each
        ' column of the selected row.
        HTI = ListView1.HitTest(e.X, e.Y)
        Dim lvi As ListViewItem
        Dim coll As Integer

        For Each lvi In ListView1.Items
            If lvi.Selected Then
                For coll = 0 To lvi.SubItems.Count - 1
                    ' The clicked column is found by matching sub-item Tag values, so columns need
                    ' distinct Tags; otherwise the first equal Tag wins and coll points at the
                    ' wrong column.
                    If HTI.SubItem.Tag = lvi.SubItems(coll).Tag Then
                        ' Product name, VAT, unit, taxable and the last two columns (unit price
                        ' and total in a nine-column row) never get the editor. Clicking them
                        ' returns with selCol unchanged.
                        If coll = 1 Or coll = 2 Or coll = 4 Or coll = 5 Or coll = ListView1.SelectedItems(0).SubItems.Count - 2 Or coll = ListView1.SelectedItems(0).SubItems.Count - 1 Then Exit Sub
                        selCol = coll
                        If (selCol = 0) Then
jml:
                            ' Column 0 uses the full row bounds narrowed to column 0's width with
                            ' X fixed at 2, because the row's Bounds span every column.
                            lvItem = ListView1.GetItemAt(e.X, e.Y)
                            Dim rect As Rectangle
                            rect = lvItem.Bounds
                            rect.Width = ListView1.Columns(0).Width
                            rect.X = 2
                            rect.Y = rect.Y + ListView1.Top
                            rect.X = rect.X + ListView1.Left

                            Me.TextBox42.Bounds = rect
                            Me.TextBox42.Text = lvItem.Text
                            Me.ComboBox4.Visible = False
                            Me.TextBox42.Visible = True
                            Me.TextBox42.BringToFront()
                            Me.TextBox42.Focus()
                        ElseIf (selCol = 1) Then
                            '' product name ''
                            Exit Sub
                        ElseIf (selCol = 2) Then
                            '' vat ''
                            Exit Sub
                        ElseIf (selCol = 4) Then
                            '' unit ''
                            Exit Sub
                        ElseIf (selCol = 5) Then
                            '' taxable ''
                            Exit Sub
                        ElseIf (selCol = ListView1.SelectedItems(0).SubItems.Count - 2) Then
                            '' unit price ''
                            Exit Sub
                        ElseIf (selCol = ListView1.SelectedItems(0).SubItems.Count - 1) Then
                            '' total ''
                            Exit Sub
                        ElseIf ListView1.SelectedItems(0).Tag = "" And ListView1.SelectedItems(0).SubItems(1).Text = "" Then
                            ' A row with no category Tag and no product name sends the editor back
                            ' to the code column, so a product code is entered before quantity or
                            ' code term.
                            GoTo jml
                        Else
                            ' Sub-item bounds are relative to ListView1, so its Left and Top are
                            ' added to line the editor up on the form.
                            Me.TextBox42.Left = ListView1.Left + HTI.SubItem.Bounds.Left
                            Me.TextBox42.Top = ListView1.Top + HTI.SubItem.Bounds.Top
                            Me.TextBox42.Width = HTI.SubItem.Bounds.Width
                            Me.TextBox42.Text = HTI.SubItem.Text

                            Me.ComboBox4.Visible = False
                            Me.TextBox42.Visible = True
                            Me.TextBox42.Focus()
                            Me.TextBox42.SelectAll()
                        End If
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Cell rectangle for row itm and column col, taken from the label portion (LVIR_LABEL) via
    ''' LVFind.LVFindItem. Callers either hit-test it against ListView1 or offset it by
    ''' ListView1.Left and Top.
    ''' </summary>
    Private Function Locate(ByVal itm As Integer, ByVal col As Integer) As Rectangle
        Dim lvi As New LVFind.LVFindItem
        Locate = New Rectangle
        Locate = lvi.GetSubItemRect(ListView1, itm, col, LVFind.LVFindItem.LVIR_LABEL)
    End Function
    Private Sub ListView1_Click(sender As Object, e As System.EventArgs) Handles ListView1.Click
        ' With On Error Resume Next, a missing selection or a Tag that will not convert to Integer
        ' is skipped, and the rows are still repainted white.
        On Error Resume Next

        Dim nilai As Integer
        nilai = Me.ListView1.SelectedItems(0).Tag

        For i As Integer = 0 To Me.ListView1.Items.Count - 1
            Me.ListView1.Items(i).BackColor = Color.White
        Next
    End Sub
    Private Sub TextBox42_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox42.KeyDown
        Dim Rect As Rectangle
        Dim HTI1, HTI2, HTI3, HTI4, HTI5, HTI6 As ListViewHitTestInfo
        Dim idx As Integer

        If e.KeyCode = Keys.Down Then
            '' ke bawah ''
            selIndex = ListView1.SelectedItems(0).Index
            ' Down stops at row index 99, so the keyboard never goes past the hundredth row.
            If selIndex >= 99 Then
                Exit Sub
            Else
                ' The next row is selected first, and the editor is then rebuilt from the selected
                ' row's bounds on column 0, resetting selCol to 0.
                ListView1.Items(selIndex + 1).Selected = True
                ListView1.EnsureVisible(selIndex + 1)

                lvItem = ListView1.GetItemAt(ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.Entire).X, ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)
                Rect = lvItem.Bounds
                Rect.Width = ListView1.Columns(0).Width
                Rect.X = 2
                Rect.Y = Rect.Y + ListView1.Top
                Rect.X = Rect.X + ListView1.Left

                Me.TextBox42.Bounds = Rect
                Me.TextBox42.Text = lvItem.Text
                Me.TextBox42.Visible = True
                Me.TextBox42.BringToFront()
                Me.TextBox42.Focus()

                selCol = 0
            End If
        ElseIf e.KeyCode = Keys.Left Then
            '' ke kiri ''
            If Me.TextBox42.Bounds.X = 2 + ListView1.Left Then
                ' The editor already sits on column 0 (its X is 2 plus ListView1.Left), so there
                ' is nothing further left.
                Exit Sub
            ElseIf selCol - 1 = 0 Then
                ' Reached when selCol is 1; the editor is rebuilt on the code column from the row
                ' bounds.
                Rect = Locate(ListView1.SelectedItems(0).Index, selCol - 1)
                HTI2 = ListView1.HitTest(Rect.X, Rect.Y)

                lvItem = ListView1.GetItemAt(ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.Entire).X, ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)
                Rect = lvItem.Bounds
                Rect.Width = ListView1.Columns(0).Width
                Rect.X = 2
                Rect.Y = Rect.Y + ListView1.Top
                Rect.X = Rect.X + ListView1.Left

                Me.TextBox42.Bounds = Rect
                Me.TextBox42.Text = lvItem.Text
                Me.TextBox42.Visible = True
                Me.TextBox42.BringToFront()
                Me.TextBox42.Focus()
                Me.TextBox42.SelectAll()

                selCol = 0
            ElseIf selCol - 1 = 2 Then
                ' From quantity (selCol 3), Left jumps over VAT and product name to column 0. The
                ' hit test at column 0's rectangle supplies the code text.
                Rect = Locate(ListView1.SelectedItems(0).Index, selCol - 3)
                HTI3 = ListView1.HitTest(Rect.X, Rect.Y)
                Rect.Width = ListView1.Columns(0).Width
                Rect.X = 2
                Rect.Y = Rect.Y + ListView1.Top
                Rect.X = Rect.X + ListView1.Left

                Me.TextBox42.Bounds = Rect
                Me.TextBox42.Text = HTI3.SubItem.Text
                Me.TextBox42.Visible = True
                Me.TextBox42.BringToFront()
                Me.TextBox42.Focus()
                Me.TextBox42.SelectAll()

                selCol = 0
            ElseIf selCol - 1 = 5 Then
                ' From code term (selCol 6), Left skips taxable and unit and lands on quantity
                ' (column 3). The full path is 6 → 3 → 0.
                Rect = Locate(ListView1.SelectedItems(0).Index, selCol - 3)
                HTI6 = ListView1.HitTest(Rect.X, Rect.Y)

                Me.TextBox42.Left = ListView1.Left + HTI6.SubItem.Bounds.Left
                Me.TextBox42.Top = ListView1.Top + HTI6.SubItem.Bounds.Top
                Me.TextBox42.Width = HTI6.SubItem.Bounds.Width
                Me.TextBox42.Text = HTI6.SubItem.Text
                Me.ComboBox4.Visible = False
                Me.TextBox42.Visible = True
                Me.TextBox42.Focus()
                Me.TextBox42.SelectAll()

                selCol = 3
            Else
                ' Any other column moves one step left, placed from the hit-tested sub-item
                ' bounds.
                Rect = Locate(ListView1.SelectedItems(0).Index, selCol - 1)
                HTI1 = ListView1.HitTest(Rect.X, Rect.Y)

                Me.TextBox42.Left = ListView1.Left + HTI1.SubItem.Bounds.Left
                Me.TextBox42.Top = ListView1.Top + HTI1.SubItem.Bounds.Top
                Me.TextBox42.Width = HTI1.SubItem.Bounds.Width
                Me.TextBox42.Text = HTI1.SubItem.Text
                Me.ComboBox4.Visible = False
                Me.TextBox42.Visible = True
                Me.TextBox42.Focus()
                Me.TextBox42.SelectAll()

                selCol = selCol - 1
            End If
        ElseIf e.KeyCode = Keys.Right Then
            '' ke kanan ''
            If Me.TextBox42.Bounds.X = ListView1.Left + ListView1.SelectedItems(0).SubItems(ListView1.SelectedItems(0).SubItems.Count - 3).Bounds.X Then
                ' The editor already covers the third-from-last column (code term in a nine-column
                ' row), so Right goes no further.
                Exit Sub
            ElseIf Me.TextBox42.Bounds.X = 2 And ListView1.SelectedItems(0).Tag = "" And ListView1.SelectedItems(0).SubItems(1).Text = "" Then
                ' On an empty row (no category Tag and no name), Right does nothing when the
                ' editor's X equals 2.
                Exit Sub
            ElseIf selCol = 0 Then
                ' From the code column, Right skips name and VAT and lands on quantity, so selCol
                ' goes 0 → 3.
                Rect = Locate(ListView1.SelectedItems(0).Index, selCol + 3)
                HTI4 = ListView1.HitTest(Rect.X, Rect.Y)

                Me.TextBox42.Left = ListView1.Left + HTI4.SubItem.Bounds.Left
                Me.TextBox42.Top = ListView1.Top + HTI4.SubItem.Bounds.Top
                Me.TextBox42.Width = HTI4.SubItem.Bounds.Width
                Me.TextBox42.Text = HTI4.SubItem.Text
                Me.ComboBox4.Visible = False
                Me.TextBox42.Visible = True
                Me.TextBox42.Focus()
                Me.TextBox42.SelectAll()

                selCol = selCol + 3
            ElseIf selCol + 1 = 3 Then
                ' From selCol 2, Right lands on column 3.
                Rect = Locate(ListView1.SelectedItems(0).Index, selCol + 1)
                HTI5 = ListView1.HitTest(Rect.X, Rect.Y)

                Me.TextBox42.Left = ListView1.Left + HTI5.SubItem.Bounds.Left
                Me.TextBox42.Top = ListView1.Top + HTI5.SubItem.Bounds.Top
                Me.TextBox42.Width = HTI5.SubItem.Bounds.Width
                Me.TextBox42.Text = HTI5.SubItem.Text
                Me.ComboBox4.Visible = False
                Me.TextBox42.Visible = True
                Me.TextBox42.Focus()
                Me.TextBox42.SelectAll()

                selCol = selCol + 1
            ElseIf selCol + 3 = 6 Then
                ' From quantity (selCol 3), Right skips unit and taxable and lands on code term
                ' (column 6). The full path is 0 → 3 → 6.
                Rect = Locate(ListView1.SelectedItems(0).Index, selCol + 3)
                HTI6 = ListView1.HitTest(Rect.X, Rect.Y)

                Me.TextBox42.Left = ListView1.Left + HTI6.SubItem.Bounds.Left
                Me.TextBox42.Top = ListView1.Top + HTI6.SubItem.Bounds.Top
                Me.TextBox42.Width = HTI6.SubItem.Bounds.Width
                Me.TextBox42.Text = HTI6.SubItem.Text
                Me.ComboBox4.Visible = False
                Me.TextBox42.Visible = True
                Me.TextBox42.Focus()
                Me.TextBox42.SelectAll()

                selCol = selCol + 3
            Else
                ' Any other column moves one step right.
                Rect = Locate(ListView1.SelectedItems(0).Index, selCol + 1)
                HTI6 = ListView1.HitTest(Rect.X, Rect.Y)

                Me.TextBox42.Left = ListView1.Left + HTI6.SubItem.Bounds.Left
                Me.TextBox42.Top = ListView1.Top + HTI6.SubItem.Bounds.Top
                Me.TextBox42.Width = HTI6.SubItem.Bounds.Width
                Me.TextBox42.Text = HTI6.SubItem.Text
                Me.ComboBox4.Visible = False
                Me.TextBox42.Visible = True
                Me.TextBox42.Focus()
                Me.TextBox42.SelectAll()

                selCol = selCol + 1
            End If
        ElseIf e.KeyCode = Keys.Up Then
            '' ke Atas ''
            idx = ListView1.SelectedItems(0).Index
            ' Up stops at the first row.
            If idx <= 0 Then
                Exit Sub
            Else
                ' Mirrors Down: the previous row is selected, and the editor returns to its column
                ' 0 with selCol reset to 0.
                ListView1.Items(idx - 1).Selected = True
                ListView1.EnsureVisible(idx - 1)

                lvItem = ListView1.GetItemAt(ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.Entire).X, ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)
                Rect = lvItem.Bounds
                Rect.Width = ListView1.Columns(0).Width
                Rect.X = 2
                Rect.Y = Rect.Y + ListView1.Top
                Rect.X = Rect.X + ListView1.Left

                Me.TextBox42.Bounds = Rect
                Me.TextBox42.Text = lvItem.Text
                Me.TextBox42.Visible = True
                Me.TextBox42.BringToFront()
                Me.TextBox42.Focus()

                selCol = 0
            End If
        End If
    End Sub
End Class
