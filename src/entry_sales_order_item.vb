' Drives a sales order entry form where item lines sit in pre-existing ListView rows and one
' floating TextBox42 is moved over whichever cell is being edited. Load clears every control and
' picks the branch code from the main menu's status tag, a branch dialog or the order number. In
' edit mode it also reads the order header and its item rows from MySQL into the controls. Mouse
' clicks and the arrow keys in TextBox42 both reposition that editor and keep selCol equal to the
' column it covers. Column 0 and columns from 3 up to the third-from-last take the editor; columns
' 1, 2, 4, 5 and the last two never do.
Imports MySql.Data.MySqlClient
Partial Public Class entry_sales_order_item
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mode flag: Load sets it to 1, then to 2 once an existing order has been loaded for editing.
    ''' </summary>
    Dim button As Byte
    ''' <summary>
    ''' Order number taken from the second "|" field of the form's Tag when editing.
    ''' </summary>
    Dim id As String
    Dim cmmd As MySqlCommand
    Dim dt_reader As MySqlDataReader
    Dim commandsql As String
    ''' <summary>
    ''' Reset to 0 on load and decremented to -1 in edit mode.
    ''' </summary>
    Dim nomor_urut As Integer
    ''' <summary>
    ''' Set to True by Button4 just before form_baru_lagi runs.
    ''' </summary>
    Dim cek_batal As Boolean
    ''' <summary>
    ''' Column index the floating editor currently covers; the arrow-key and mouse handlers read and
    ''' update it to decide where the editor goes next.
    ''' </summary>
    Dim selCol As Integer
    ''' <summary>
    ''' Row index read by the Down key; row 99 is treated as the last row.
    ''' </summary>
    Dim selIndex As Integer
    ''' <summary>
    ''' Row the editor was last placed on, found by hit-testing the selected row's bounds.
    ''' </summary>
    Dim lvItem As ListViewItem
    ''' <summary>
    ''' Branch code for this order, shown in Label27.
    ''' </summary>
    Dim kode_branc As String

    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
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
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button

    ''' <summary>
    ''' Runs once on open: resets the controls, resolves the branch, opens the connection, places
    ''' the editor on row 0 column 0, and in edit mode fills header and items from the database.
    ''' Me.Tag is read as "mode|nomor", where mode is "tambah" or "edit".
    ''' </summary>
    Private Sub transaksi_entry_sales_order_item_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBox2.Text = ""
        ComboBox1.Text = ""
        ComboBox4.Text = ""

        ComboBox6.Text = ""
        ComboBox7.Text = ""
        ComboBox8.Text = ""
        ComboBox9.Text = ""
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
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
        Label24.Text = ""
        Label29.Text = ""
        TextBox2.Text = ""
        Label12.Text = "0"
        TextBox3.Text = "0"
        TextBox8.Text = "0"
        TextBox6.Text = "0"
        TextBox4.Text = "0"
        TextBox5.Text = "0"
        TextBox1.Text = ""
        nomor_urut = 0
        DataGrid_datafield()
        daftar_form_kosong()
        ' First "|" field of the main menu's Tag is shown in Label13.
        Label13.Text = Split(Menu_Utama.Tag, "|")(0)
        ' The status label's Tag is either "ADM" or, for a cashier, the branch code itself, which
        ' is why the Else branch copies it straight into kode_branc.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then 'Jika admin
            Button8.Visible = True
            If Split(Me.Tag, "|")(0) = "tambah" Then
                Dim pcab As New pilihan_cabang
                pcab.ShowDialog()
                ' An empty value from the branch dialog means no branch was chosen, so the form
                ' closes instead of creating an order without a branch.
                If pcab.value_branc <> "" Then
                    kode_branc = pcab.value_branc
                    ' Cleared after reading so the dialog object does not carry the choice
                    ' further.
                    pcab.value_branc = ""
                Else
                    Me.Close()
                End If
            Else
                ' When an admin edits, the branch is the text before the first "-" of the order
                ' number, e.g. a Tag of "edit|AB-0001" gives "AB".
                kode_branc = Split(Split(Me.Tag, "|")(1), "-")(0)
            End If
        Else 'Jika kasir
            Button8.Visible = False
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If
        Label27.Text = kode_branc
        If konek_database() = True Then
            connect.conn.Open()
            Try

            DateTimePicker1.Value = Now
            DateTimePicker1.Visible = True
            DateTimePicker1.Format = DateTimePickerFormat.Custom
            DateTimePicker1.CustomFormat = "dd/MM/yyyy"
            DateTimePicker2.Value = Now
            DateTimePicker2.Visible = True
            DateTimePicker2.Format = DateTimePickerFormat.Custom
            DateTimePicker2.CustomFormat = "dd/MM/yyyy"
            ' Row 0 must already exist in the list, since it is selected and its text copied
            ' without any rows being added here.
            ListView1.Items(0).Selected = True
            ListView1.EnsureVisible(0)
            Dim i As Integer = 0
            Dim lRect As Rectangle
            ' Locate returns the cell rectangle in list coordinates; adding ListView1.Top and Left
            ' converts it to form coordinates, and X is pinned to 2 so the editor starts at the
            ' list's left edge.
            lRect = Locate(0, 0)
            lRect.Width = ListView1.Columns(0).Width
            lRect.X = 2
            lRect.Y += ListView1.Top
            lRect.X += ListView1.Left
            Me.TextBox42.Bounds = lRect
            TextBox42.Text = ListView1.Items(0).Text
            TextBox42.Visible = True
            TextBox42.BringToFront()
            TextBox42.Focus()
            ' The editor now covers column 0 of row 0, so selCol and the arrow-key logic start
            ' from the product column.
            selCol = 0
            button = 1
            '-------------------------edit data -------------------------------------------
            If Split(Me.Tag, "|")(0) = "edit" Then
                Dim tgl_skrg As Date
                Dim jml_detil As Integer = 0
                nomor_urut -= 1
                ' Only the first matching header row is read; every header column is copied into
                ' its control before the reader is closed.
                commandsql = "select *from entry_sales_order where nomor = @nomor limit 1"
                cmmd = New MySqlCommand(commandsql, connect.conn)
                cmmd.Parameters.AddWithValue("@nomor", Split(Me.Tag, "|")(1))
                dt_reader = cmmd.ExecuteReader
                Do While dt_reader.Read
                    id = Split(Me.Tag, "|")(1)
                    TextBox1.Text = dt_reader.GetString("no_order")
                    tgl_skrg = dt_reader.GetString("deli_date")
                    ' The stored date is given to the picker as a Date, with no intermediate
                    ' dd/MM/yyyy string to be parsed back.
                    DateTimePicker1.Value = tgl_skrg
                    tgl_skrg = dt_reader.GetString("order_date")
                    DateTimePicker2.Value = tgl_skrg
                    TextBox2.Text = dt_reader.GetString("customer_code")
                    ComboBox2.Text = dt_reader.GetString("asm_code")
                    ComboBox6.Text = dt_reader.GetString("tm_code")
                    ComboBox7.Text = dt_reader.GetString("db_code")
                    ComboBox8.Text = dt_reader.GetString("pd_code")
                    ComboBox9.Text = dt_reader.GetString("twoinone_code")
                    ComboBox1.Text = dt_reader.GetString("canvas_code")
                    TextBox4.Text = dt_reader.GetString("diskon")
                    ' The four region codes are kept together in Label17.Tag as
                    ' "provinsi|kabupaten|kecamatan|desa" while Label17 shows customer text.
                    Label17.Tag = dt_reader.GetString("kode_provinsi") & "|" & dt_reader.GetString("kode_kabupaten") & "|" & dt_reader.GetString("kode_kecamatan") & "|" & dt_reader.GetString("kode_desa")
                Loop
                dt_reader.Close()
                cmmd.Dispose()
                '' -----------------------membaca customer----------------------
                Dim hsl_cstmr As String = customer_detail(TextBox2.Text)
                TextBox2.Tag = Split(hsl_cstmr, "|")(5)
                Label17.Text = Split(hsl_cstmr, "|")(1) & "/" & Split(hsl_cstmr, "|")(2)
                Label18.Text = Split(hsl_cstmr, "|")(3)
                ' Each *_detail lookup also returns a "|" separated record, and field 1 is the
                ' text shown next to its combo box.
                Label3.Text = Split(asm_detail(ComboBox2.Text), "|")(1)
                Label14.Text = Split(tm_detail2(ComboBox6.Text), "|")(1)
                Label22.Text = Split(db_detail2(ComboBox7.Text), "|")(1)
                Label23.Text = Split(pd_detail2(ComboBox8.Text), "|")(1)
                Label29.Text = Split(twoinone_detail2(ComboBox9.Text), "|")(1)
                Label24.Text = Split(canvas_detail(ComboBox1.Text), "|")(1)
                'Menampilkan data pada tabel entry_sales_order_item
                commandsql = "select *from entry_sales_order_item where nomor = @nomor order by no_urut"
                cmmd = New MySqlCommand(commandsql, connect.conn)
                cmmd.Parameters.AddWithValue("@nomor", Split(Me.Tag, "|")(1))
                dt_reader = cmmd.ExecuteReader
                Dim jml As Integer = 0
                Do While dt_reader.Read
                    ListView1.Items(jml).Tag = dt_reader.GetString("category")
                    ListView1.Items(jml).Text = dt_reader.GetString("product_code")
                    ListView1.Items(jml).SubItems(1).Text = dt_reader.GetString("product_name")
                    ListView1.Items(jml).SubItems(2).Text = dt_reader.GetString("vat")
                    ListView1.Items(jml).SubItems(3).Text = dt_reader.GetString("quantity")
                    ListView1.Items(jml).SubItems(4).Text = dt_reader.GetString("unit")
                    ListView1.Items(jml).SubItems(5).Text = dt_reader.GetString("taxable")
                    ListView1.Items(jml).SubItems(6).Text = dt_reader.GetString("code_term")
                    ' Unit price and total go through format_currency before display, so other
                    ' code strips the "." separators before doing arithmetic on them.
                    ListView1.Items(jml).SubItems(7).Text = format_currency(dt_reader.GetString("unit_price"))
                    ListView1.Items(jml).SubItems(8).Text = format_currency(dt_reader.GetString("total"))
                    jml = jml + 1
                Loop
                connect.conn2.Close()
                dt_reader.Close()
                cmmd.Dispose()

                ' After the rows are filled, the editor text is refreshed to row 0's product code,
                ' since it was set before the items were loaded.
                TextBox42.Text = ListView1.Items(0).Text
                jumlah_subtotal()
                ' Discount amount is the subtotal with "." separators removed times the percent in
                ' TextBox4 over 100: a subtotal of "1.500.000" with 10 gives 150000, which is then
                ' formatted. jumlah_subtotal runs before this so TextBox3 is current, and again
                ' after so totals include the discount.
                TextBox5.Text = format_currency(Val(Replace(TextBox3.Text, ".", "")) * Val(TextBox4.Text) / 100)
                jumlah_subtotal()
                '-------------------------------------------------------------------
                button = 2 '2 untuk edit
            End If
            Finally
            ' The reader is closed here too, so the connection can be closed even when a read step
            ' throws part way through.
            If dt_reader IsNot Nothing AndAlso Not dt_reader.IsClosed Then dt_reader.Close()
            connect.conn.Close()
            End Try
        Else
            MsgBox("Loss Connection", vbInformation, "Information")
            connect_database.ShowDialog()
        End If

        ' Each Focus call moves focus in turn, so TextBox1 (the order number) ends up focused when
        ' the form appears.
        TextBox4.Focus()
        ListView1.Focus()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Flags the cancel and hands off to form_baru_lagi to reset the form.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        cek_batal = True
        form_baru_lagi()
    End Sub

    ''' <summary>
    ''' Places the editor on the clicked cell of the selected row. The column is found as the first
    ''' subitem whose Tag equals the clicked subitem's Tag, so the match relies on the Tag values
    ''' the subitems carry.
    ''' </summary>
    Private Sub ListView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseClick
        Dim lvSubHitTest As ListViewHitTestInfo
        lvSubHitTest = Me.ListView1.HitTest(e.X, e.Y)
        Dim itm As ListViewItem
        For Each itm In Me.ListView1.Items
            If itm.Selected = True Then
                Dim lRect As Rectangle
                Dim j As Integer = 0
                Dim Y As Integer = itm.SubItems.Count - 1
                Dim i As Integer
                For i = j To Y
                    If lvSubHitTest.SubItem.Tag = itm.SubItems(i).Tag Then
                        ' Columns 1, 2, 4, 5 and the last two are read-only; clicking them leaves
                        ' the editor where it was.
                        If i = 1 Or i = 2 Or i = 4 Or i = 5 Or i = ListView1.SelectedItems(0).SubItems.Count - 2 Or i = ListView1.SelectedItems(0).SubItems.Count - 1 Then Exit Sub
                        selCol = i
                        If selCol = 0 Then  'kolom no product
' Also reached by GoTo from a blank row, so clicking any editable column of an empty line still
' opens the product-code cell first.
TB1:
                            lvItem = ListView1.GetItemAt(e.X, e.Y)

                            lRect = lvItem.Bounds
                            lRect.Width = Me.ListView1.Columns(0).Width
                            lRect.X = 2
                            lRect.Y += Me.ListView1.Top
                            lRect.X += Me.ListView1.Left
                            Me.TextBox42.Bounds = lRect
                            TextBox42.Text = lvItem.Text
                            ComboBox4.Visible = False
                            TextBox42.Visible = True
                            TextBox42.BringToFront()
                            TextBox42.Focus()
                        ElseIf selCol = 1 Then 'kolom nama
                            Exit Sub
                        ElseIf selCol = 2 Then 'kolom vat
                            Exit Sub
                        ElseIf selCol = 4 Then 'kolom unit
                            Exit Sub
                        ElseIf selCol = 5 Then 'kolom harga satuan
                            Exit Sub
                        ElseIf selCol = ListView1.SelectedItems(0).SubItems.Count - 2 Then 'Kolom sub total
                            Exit Sub
                        ElseIf selCol = ListView1.SelectedItems(0).SubItems.Count - 1 Then 'Kolom diskon
                            Exit Sub
                        Else
                            ' A row with no category Tag and no product name has no product yet,
                            ' so editing its other columns is redirected to column 0.
                            If ListView1.SelectedItems(0).Tag = "" And ListView1.SelectedItems(0).SubItems(1).Text = "" Then
                                GoTo TB1
                            End If
                            ' Other columns use the clicked subitem's own bounds, offset by the
                            ' list's position, so the editor matches that cell's width.
                            TextBox42.Left = ListView1.Left + lvSubHitTest.SubItem.Bounds.Left
                            TextBox42.Top = ListView1.Top + lvSubHitTest.SubItem.Bounds.Top
                            TextBox42.Width = lvSubHitTest.SubItem.Bounds.Width
                            TextBox42.Text = lvSubHitTest.SubItem.Text
                            ComboBox4.Visible = False
                            TextBox42.Visible = True
                            TextBox42.Focus()
                            TextBox42.SelectAll()
                        End If
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the rectangle that LVFind.LVFindItem.GetSubItemRect reports for row itm and column
    ''' col using its LVIR_LABEL portion; the rectangle is relative to the list, so callers add
    ''' ListView1.Top and Left.
    ''' </summary>
    Private Function Locate(ByVal itm As Integer, ByVal col As Integer) As Rectangle
        Dim LVFI As New LVFind.LVFindItem  ' create object
        Locate = New Rectangle ' create object
        ' get subitem's bounds and assign to the variable
        Locate = LVFI.GetSubItemRect(Me.ListView1, itm, col, LVFind.LVFindItem.LVIR_LABEL)
    End Function

    ''' <summary>
    ''' Repaints every row white on a click. On Error Resume Next lets the loop run even when the
    ''' Integer conversion of the selected row's Tag fails or no row is selected.
    ''' </summary>
    Private Sub ListView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.Click
        On Error Resume Next
        Dim i As Integer
        Dim char_Set As Integer = Me.ListView1.SelectedItems(0).Tag
        For i = 0 To Me.ListView1.Items.Count - 1
            With Me.ListView1.Items(i)
                .BackColor = Color.White
            End With
        Next

    End Sub

    ''' <summary>
    ''' Arrow-key navigation for the floating editor. Up and Down move to the neighbouring row and
    ''' always land on column 0. Left and Right step across columns, skipping the read-only ones and
    ''' updating selCol to match.
    ''' </summary>
    Private Sub TextBox42_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox42.KeyDown
        If e.KeyCode = Keys.Down Then
            selIndex = Me.ListView1.SelectedItems(0).Index
            ' Down stops at row index 99, so the list is treated as holding at most 100 rows.
            If selIndex >= 99 Then
                Exit Sub
            Else
                ListView1.Items(selIndex + 1).Selected = True
                ListView1.EnsureVisible(selIndex + 1)
            End If
            ' The new row is found by hit-testing the selected row's own bounds, and the editor is
            ' then laid over its column 0 exactly as Load does.
            lvItem = Me.ListView1.GetItemAt(Me.ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.Entire).X, Me.ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)
            Dim lRect As Rectangle
            lRect = lvItem.Bounds
            lRect.Width = Me.ListView1.Columns(0).Width
            lRect.X = 2
            lRect.Y += Me.ListView1.Top
            lRect.X += Me.ListView1.Left
            Me.TextBox42.Bounds = lRect

            Me.TextBox42.Text = lvItem.Text
            Me.TextBox42.Visible = True
            Me.TextBox42.BringToFront()
            Me.TextBox42.Focus()
            selCol = 0
        ElseIf e.KeyCode = Keys.Left Then
            ' X equal to ListView1.Left + 2 means the editor is already on column 0, so there is
            ' nothing to the left.
            If Me.TextBox42.Bounds.X = Me.ListView1.Left + 2 Then Exit Sub
            ' From column 1 the editor returns to column 0 using the row's bounds and column 0's
            ' width.
            If selCol - 1 = 0 Then
                Dim lRect As Rectangle
                lRect = Locate(Me.ListView1.SelectedItems(0).Index, selCol - 1)
                Dim LVHT As ListViewHitTestInfo
                LVHT = Me.ListView1.HitTest(lRect.X, lRect.Y)
                lvItem = Me.ListView1.GetItemAt(Me.ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.Entire).X, Me.ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)
                lRect = lvItem.Bounds
                lRect.Width = Me.ListView1.Columns(0).Width
                lRect.X = 2
                lRect.Y += Me.ListView1.Top
                lRect.X += Me.ListView1.Left
                Me.TextBox42.Bounds = lRect
                Me.TextBox42.Text = lvItem.Text
                Me.TextBox42.Visible = True
                Me.TextBox42.BringToFront()
                Me.TextBox42.Focus()
                Me.TextBox42.SelectAll()
                selCol = 0
            ElseIf selCol - 1 = 2 Then
                Dim lRect As Rectangle
                lRect = Locate(Me.ListView1.SelectedItems(0).Index, selCol - 3)
                Dim LVHT As ListViewHitTestInfo
                LVHT = Me.ListView1.HitTest(lRect.X, lRect.Y)
                lRect.Width = Me.ListView1.Columns(0).Width

                lRect.X = 2
                lRect.Y += Me.ListView1.Top
                lRect.X += Me.ListView1.Left
                Me.TextBox42.Bounds = lRect
                Me.TextBox42.Text = LVHT.SubItem.Text
                Me.TextBox42.Visible = True
                Me.TextBox42.BringToFront()
                Me.TextBox42.Focus()
                Me.TextBox42.SelectAll()
                selCol = 0
            ElseIf selCol - 1 = 5 Then 'Kolom harga
                Dim lRect As Rectangle
                lRect = Locate(Me.ListView1.SelectedItems(0).Index, selCol - 3)
                Dim LVHT As ListViewHitTestInfo
                LVHT = Me.ListView1.HitTest(lRect.X, lRect.Y)
                TextBox42.Left = ListView1.Left + LVHT.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + LVHT.SubItem.Bounds.Top
                TextBox42.Width = LVHT.SubItem.Bounds.Width
                TextBox42.Text = LVHT.SubItem.Text
                ComboBox4.Visible = False
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = 3
            Else
                Dim lRect As Rectangle
                lRect = Locate(Me.ListView1.SelectedItems(0).Index, selCol - 1)
                Dim LVHT As ListViewHitTestInfo
                LVHT = Me.ListView1.HitTest(lRect.X, lRect.Y)
                TextBox42.Left = ListView1.Left + LVHT.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + LVHT.SubItem.Bounds.Top
                TextBox42.Width = LVHT.SubItem.Bounds.Width
                TextBox42.Text = LVHT.SubItem.Text
                ComboBox4.Visible = False
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = selCol - 1
            End If
        ElseIf e.KeyCode = Keys.Right Then
            ' The third-from-last column is the rightmost editable one; with 9 subitems that is
            ' column 6, so Right stops there.
            If Me.TextBox42.Bounds.X = ListView1.Left + ListView1.SelectedItems(0).SubItems(ListView1.SelectedItems(0).SubItems.Count - 3).Bounds.X Then Exit Sub
            ' On a row with no category and no product name, Right is blocked from column 0 so the
            ' product code is entered first.
            If Me.TextBox42.Bounds.X = ListView1.Left + 2 And ListView1.SelectedItems(0).Tag = "" And ListView1.SelectedItems(0).SubItems(1).Text = "" Then Exit Sub
            ' From column 0, Right jumps to column 3, skipping read-only columns 1 and 2.
            If selCol = 0 Then
                Dim lRect As Rectangle
                lRect = Locate(Me.ListView1.SelectedItems(0).Index, selCol + 3)
                Dim LVHT As ListViewHitTestInfo
                LVHT = Me.ListView1.HitTest(lRect.X, lRect.Y)
                TextBox42.Left = ListView1.Left + LVHT.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + LVHT.SubItem.Bounds.Top
                TextBox42.Width = LVHT.SubItem.Bounds.Width
                TextBox42.Text = LVHT.SubItem.Text
                ComboBox4.Visible = False
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = selCol + 3
            ElseIf selCol + 1 = 3 Then
                Dim lRect As Rectangle
                lRect = Locate(Me.ListView1.SelectedItems(0).Index, selCol + 1)
                Dim LVHT As ListViewHitTestInfo
                LVHT = Me.ListView1.HitTest(lRect.X, lRect.Y)
                TextBox42.Left = ListView1.Left + LVHT.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + LVHT.SubItem.Bounds.Top
                TextBox42.Width = LVHT.SubItem.Bounds.Width
                TextBox42.Text = LVHT.SubItem.Text
                ComboBox4.Visible = False
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = selCol + 1
            ElseIf selCol + 3 = 6 Then
                Dim lRect As Rectangle
                lRect = Locate(Me.ListView1.SelectedItems(0).Index, selCol + 3)
                Dim LVHT As ListViewHitTestInfo
                LVHT = Me.ListView1.HitTest(lRect.X, lRect.Y)
                TextBox42.Left = ListView1.Left + LVHT.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + LVHT.SubItem.Bounds.Top
                TextBox42.Width = LVHT.SubItem.Bounds.Width
                TextBox42.Text = LVHT.SubItem.Text
                ComboBox4.Visible = False
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = selCol + 3
            Else
                Dim lRect As Rectangle
                lRect = Locate(Me.ListView1.SelectedItems(0).Index, selCol + 1)
                Dim LVHT As ListViewHitTestInfo
                LVHT = Me.ListView1.HitTest(lRect.X, lRect.Y)
                TextBox42.Left = ListView1.Left + LVHT.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + LVHT.SubItem.Bounds.Top
                TextBox42.Width = LVHT.SubItem.Bounds.Width
                TextBox42.Text = LVHT.SubItem.Text
                ComboBox4.Visible = False
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = selCol + 1
            End If
        ElseIf e.KeyCode = Keys.Up Then
            Dim index_skrg As Integer = Me.ListView1.SelectedItems(0).Index
            ' Up is ignored on row 0; otherwise the previous row is selected and the editor goes
            ' to its column 0.
            If index_skrg <= 0 Then
                Exit Sub
            Else
                ListView1.Items(index_skrg - 1).Selected = True
                ListView1.EnsureVisible(index_skrg - 1)
            End If

            lvItem = Me.ListView1.GetItemAt(Me.ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.Entire).X, Me.ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)
            Dim lRect As Rectangle
            lRect = lvItem.Bounds
            lRect.Width = Me.ListView1.Columns(0).Width
            lRect.X = 2
            lRect.Y += Me.ListView1.Top
            lRect.X += Me.ListView1.Left
            Me.TextBox42.Bounds = lRect
            Me.TextBox42.Text = lvItem.Text
            Me.TextBox42.Visible = True
            Me.TextBox42.BringToFront()
            Me.TextBox42.Focus()
            selCol = 0
        End If
    End Sub
End Class
