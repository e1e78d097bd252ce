' Turns a ListView into an editable grid by moving one TextBox (TextBox42) over the current cell
' as the arrow, Enter and "?" keys are pressed. Product codes typed in the first column are
' checked against the rows of entry_actual_of_sales_item for the number held in the first "|"
' field of TextBox4.Tag, and a matching row fills the name and unit cells. selCol, selIndex and
' lvItem are shared by the key handlers and record which row and cell the editor covers.
' Keystrokes do nothing until TextBox4 holds text, and the picker in product_list1_back fills the
' selected row in the same way as a code lookup.
Imports MySql.Data.MySqlClient
Partial Public Class entry_credit_notes_item
    Inherits System.Windows.Forms.Form

    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Label155 As System.Windows.Forms.Label
    Friend WithEvents TextBox42 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Holds the row most recently added to the picker list in product_list1_back.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' SQL text for the count of rows stored for the current number, built in the Enter handling of
    ''' TextBox42_KeyPress.
    ''' </summary>
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' Index of the sub-item the editor covers; the key handlers move it over 0, 2, 3 and 5 and
    ''' skip 1 and 4 when stepping sideways.
    ''' </summary>
    Dim selCol As Integer
    ''' <summary>
    ''' Row index of the selection when it is about to move down; the Up branch uses its own local
    ''' copy instead.
    ''' </summary>
    Dim selIndex As Integer
    ''' <summary>
    ''' Row found by GetItemAt at the selected row's position, used to size the editor when it
    ''' returns to the first column.
    ''' </summary>
    Dim lvItem As ListViewItem
    ''' <summary>
    ''' Moves the editor cell by cell; every branch reads SelectedItems(0), so a row must already be
    ''' selected or an exception is thrown.
    ''' </summary>
    Private Sub TextBox42_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox42.KeyDown

        If e.KeyCode = Keys.Down Then
            selIndex = ListView1.SelectedItems(0).Index
            ' Down stops at row index 99, so index 100 and later rows are never reached this way.
            If selIndex >= 99 Then Exit Sub
            ListView1.Items(selIndex + 1).Selected = True
            ListView1.EnsureVisible(selIndex + 1)
            ' Reads the row back by position so the editor can take its height and Y from the
            ' row's bounds.
            lvItem = ListView1.GetItemAt(ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.Entire).X, ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)

            Dim r As Rectangle = lvItem.Bounds
            ' The first-column rectangle uses the column 0 width, X = 2 and the row's Y, then
            ' shifts by the ListView's own position because the TextBox is placed on the form.
            r.Width = ListView1.Columns(0).Width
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
            ' A fixed X of 2 is treated as the first column, so Left does nothing there.
            If TextBox42.Bounds.X = 2 Then Exit Sub
            If selCol - 1 = 0 Then
                ' Any hit test result here is not used; the editor is placed from lvItem instead,
                ' and selCol becomes 1 afterwards.
                Dim r As Rectangle = Locate(ListView1.SelectedItems(0).Index, selCol - 1)
                Dim hitTestInfo As ListViewHitTestInfo = ListView1.HitTest(r.X, r.Y)
                lvItem = ListView1.GetItemAt(ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.Entire).X, ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)
                r = lvItem.Bounds
                r.Width = ListView1.Columns(0).Width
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
                Dim hitTestInfo As ListViewHitTestInfo = ListView1.HitTest(r.X, r.Y)
                r.Width = ListView1.Columns(0).Width
                r.X = 2
                r.Y = r.Y + ListView1.Top
                r.X = r.X + ListView1.Left
                TextBox42.Bounds = r
                TextBox42.Text = hitTestInfo.SubItem.Text
                TextBox42.Visible = True
                TextBox42.BringToFront()
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = 0
            ElseIf selCol - 1 = 2 Then
                Dim r As Rectangle = Locate(ListView1.SelectedItems(0).Index, selCol - 1)
                Dim hitTestInfo As ListViewHitTestInfo = ListView1.HitTest(r.X, r.Y)
                TextBox42.Left = ListView1.Left + hitTestInfo.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + hitTestInfo.SubItem.Bounds.Top
                TextBox42.Width = hitTestInfo.SubItem.Bounds.Width
                TextBox42.Text = hitTestInfo.SubItem.Text
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = selCol - 1
            ElseIf selCol - 1 = 3 Then
                Dim r As Rectangle = Locate(ListView1.SelectedItems(0).Index, selCol - 3)
                Dim hitTestInfo As ListViewHitTestInfo = ListView1.HitTest(r.X, r.Y)
                TextBox42.Left = ListView1.Left + hitTestInfo.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + hitTestInfo.SubItem.Bounds.Top
                TextBox42.Width = hitTestInfo.SubItem.Bounds.Width
                TextBox42.Text = hitTestInfo.SubItem.Text
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = 3
            ElseIf selCol - 2 = 3 Then
                Dim r As Rectangle = Locate(ListView1.SelectedItems(0).Index, selCol - 2)
                Dim hitTestInfo As ListViewHitTestInfo = ListView1.HitTest(r.X, r.Y)
                TextBox42.Left = ListView1.Left + hitTestInfo.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + hitTestInfo.SubItem.Bounds.Top
                TextBox42.Width = hitTestInfo.SubItem.Bounds.Width
                TextBox42.Text = hitTestInfo.SubItem.Text
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = 3
            Else
                Dim r As Rectangle = Locate(ListView1.SelectedItems(0).Index, selCol - 1)
                Dim hitTestInfo As ListViewHitTestInfo = ListView1.HitTest(r.X, r.Y)
                TextBox42.Left = ListView1.Left + hitTestInfo.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + hitTestInfo.SubItem.Bounds.Top
                TextBox42.Width = hitTestInfo.SubItem.Bounds.Width
                TextBox42.Text = hitTestInfo.SubItem.Text
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = selCol - 1
            End If

        ElseIf e.KeyCode = Keys.Right Then
            ' Right stops when the editor's X matches the sub-item three places from the end of
            ' the row. The next check keeps the editor in the code column while the row has an
            ' empty Tag and an empty name, meaning no product has been chosen yet.
            If TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(ListView1.SelectedItems(0).SubItems.Count - 3).Bounds.X Then Exit Sub
            'Menyegah perpindahan sub item dari barang ke qty,satun jika kode
            'Jika kode kosong permasalhannya maka jika didepannya ngmau pencet kanan ke date sebelum cari produk.
            If TextBox42.Bounds.X = 2 And ListView1.SelectedItems(0).Tag = "" And ListView1.SelectedItems(0).SubItems(1).Text = "" Then
                Exit Sub
            ElseIf selCol = 5 Then
                Exit Sub
            ElseIf selCol = 0 Then

                Dim r As Rectangle = Locate(ListView1.SelectedItems(0).Index, selCol + 2)
                Dim hitTestInfo As ListViewHitTestInfo = ListView1.HitTest(r.X, r.Y)
                TextBox42.Left = ListView1.Left + hitTestInfo.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + hitTestInfo.SubItem.Bounds.Top
                TextBox42.Width = hitTestInfo.SubItem.Bounds.Width
                TextBox42.Text = hitTestInfo.SubItem.Text
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = selCol + 2
            ElseIf selCol + 1 = 3 Then
                Dim r As Rectangle = Locate(ListView1.SelectedItems(0).Index, selCol + 1)
                Dim hitTestInfo As ListViewHitTestInfo = ListView1.HitTest(r.X, r.Y)
                TextBox42.Left = ListView1.Left + hitTestInfo.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + hitTestInfo.SubItem.Bounds.Top
                TextBox42.Width = hitTestInfo.SubItem.Bounds.Width
                TextBox42.Text = hitTestInfo.SubItem.Text
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = selCol + 1
            ElseIf selCol + 2 = 5 Then
                Dim r As Rectangle = Locate(ListView1.SelectedItems(0).Index, selCol + 2)
                Dim hitTestInfo As ListViewHitTestInfo = ListView1.HitTest(r.X, r.Y)
                TextBox42.Left = ListView1.Left + hitTestInfo.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + hitTestInfo.SubItem.Bounds.Top
                TextBox42.Width = hitTestInfo.SubItem.Bounds.Width
                TextBox42.Text = hitTestInfo.SubItem.Text
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = selCol + 2
            Else
                Dim r As Rectangle = Locate(ListView1.SelectedItems(0).Index, selCol + 1)
                Dim hitTestInfo As ListViewHitTestInfo = ListView1.HitTest(r.X, r.Y)
                TextBox42.Left = ListView1.Left + hitTestInfo.SubItem.Bounds.Left
                TextBox42.Top = ListView1.Top + hitTestInfo.SubItem.Bounds.Top
                TextBox42.Width = hitTestInfo.SubItem.Bounds.Width
                TextBox42.Text = hitTestInfo.SubItem.Text
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                selCol = selCol + 1
            End If

        ElseIf e.KeyCode = Keys.Up Then
            ' A local selIndex shadows the field, so moving up leaves the shared field unchanged.
            Dim selIndex As Integer = ListView1.SelectedItems(0).Index
            ' Row 0 has no row above it, so Up exits there.
            If selIndex <= 0 Then Exit Sub
            ListView1.Items(selIndex - 1).Selected = True
            ListView1.EnsureVisible(selIndex - 1)
            lvItem = ListView1.GetItemAt(ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.Entire).X, ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)

            Dim r As Rectangle = lvItem.Bounds
            r.Width = ListView1.Columns(0).Width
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
    ''' <summary>
    ''' Runs the lookup, navigation and digit filtering for the editor. Every branch after the first
    ''' guard assumes a row is selected and that TextBox4.Tag holds at least two "|" fields.
    ''' </summary>
    Private Sub TextBox42_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox42.KeyPress

        If ListView1.SelectedItems.Count = 0 Then Exit Sub


        ' Editing is blocked until TextBox4 has text, because the lookups read the number from its
        ' Tag.
        If TextBox4.Text = "" Then
            MsgBox("Please Fill invoice number, before cn product", MsgBoxStyle.Information, "Information")
            Exit Sub
        End If

        ' Enter runs the LostFocus handler before any lookup or move; it is passed Nothing for its
        ' event args, so that handler must not read them.
        If e.KeyChar = Chr(13) Then
            TextBox42_LostFocus(sender, Nothing)
        End If

        'Jika Menekan ?
        If e.KeyChar = "?"c Then
            e.KeyChar = ""
            ' "?" opens the product list only while the editor's X equals the row's left edge plus
            ' 2, which stands for the code column, and subtotals are recomputed afterwards.
            If TextBox42.Bounds.X = ListView1.SelectedItems(0).Bounds.X + 2 Then
                product_list1(Split(TextBox4.Tag, "|")(0), Split(TextBox4.Tag, "|")(1))
                TextBox42.Visible = True
                TextBox42.Focus()
                TextBox42.SelectAll()
                jumlah_subtotal()
                selCol = 0
            End If
        End If

        If e.KeyChar = Chr(13) Then
            If TextBox42.Bounds.X = ListView1.SelectedItems(0).Bounds.X + 2 Then
                ' The count is taken for the whole number and not for the typed code, so any
                ' stored row for the number sends the code to the detailed query below.
                commandsql_umumqount = "select count(*) from entry_actual_of_sales_item where nomor ='" & MySqlHelper.EscapeString(Split(TextBox4.Tag, "|")(0)) & "' "
                If Val(execute_commandsql(commandsql_umumqount, "count", "")) > 0 Then
                    Dim command2 As MySqlCommand
                    Dim sql2 As String
                    Dim dr2 As MySqlDataReader
                    ' Closing first lets Open succeed even if an earlier call left the shared
                    ' connection open, because ADO.NET throws when Open is called on an open
                    ' connection.
                    connect.conn.Close()
                    connect.conn.Open()
                    ' The LEFT JOIN lets a code match either the stored product or a component
                    ' listed for it in product_set. For example, typing a component code of a
                    ' stored set product returns that set's row.
                    sql2 = "SELECT a.product_code , a.product_name,a.unit,a.taxable,a.code_term, ifnull(b.product_code,'') as product2 FROM entry_actual_of_sales_item a LEFT JOIN product_set b ON a.product_code = b.product_set_code where a.nomor = @nomor and (a.product_code = @code or b.product_code = @code)"
                    command2 = New MySqlCommand(sql2, conn)
                    command2.Parameters.AddWithValue("@nomor", Split(TextBox4.Tag, "|")(0))
                    command2.Parameters.AddWithValue("@code", TextBox42.Text)
                    dr2 = command2.ExecuteReader
                    ' Each matching row overwrites the selected row, so with several matches the
                    ' last one wins; with none, the row and editor stay as they were.
                    Do While dr2.Read
                        ListView1.SelectedItems(0).Tag = dr2.GetString("code_term")
                        ListView1.SelectedItems(0).Text = dr2.GetString("product_code")
                        ListView1.SelectedItems(0).SubItems(1).Text = dr2.GetString("product_name")
                        ListView1.SelectedItems(0).SubItems(2).Text = ""
                        ListView1.SelectedItems(0).SubItems(3).Text = ""
                        ListView1.SelectedItems(0).SubItems(4).Text = dr2.GetString("unit")
                        ListView1.SelectedItems(0).SubItems(5).Text = "0"
                        ListView1.SelectedItems(0).SubItems(6).Text = "0"

                        ' After a match the editor moves to cell 2 so the next value can be
                        ' entered straight away.
                        Dim r As Rectangle = Locate(ListView1.SelectedItems(0).Index, 2)
                        Dim hitTestInfo As ListViewHitTestInfo = ListView1.HitTest(r.X, r.Y)
                        TextBox42.Left = ListView1.Left + hitTestInfo.SubItem.Bounds.Left
                        TextBox42.Top = ListView1.Top + hitTestInfo.SubItem.Bounds.Top
                        TextBox42.Width = hitTestInfo.SubItem.Bounds.Width
                        TextBox42.Text = hitTestInfo.SubItem.Text
                        TextBox42.Visible = True
                        TextBox42.Focus()
                        TextBox42.SelectAll()
                        selCol = 2
                    Loop
                    dr2.Close()
                    command2.Dispose()
                    conn.Close()
                Else
                    ' With no stored rows for the number, the row's Tag and cells 1 to 6 are
                    ' cleared and the product list opens instead; the code text in column 0 is
                    ' kept.
                    ListView1.SelectedItems(0).Tag = ""
                    ListView1.SelectedItems(0).SubItems(1).Text = ""
                    ListView1.SelectedItems(0).SubItems(2).Text = ""
                    ListView1.SelectedItems(0).SubItems(3).Text = ""
                    ListView1.SelectedItems(0).SubItems(4).Text = ""
                    ListView1.SelectedItems(0).SubItems(5).Text = ""
                    ListView1.SelectedItems(0).SubItems(6).Text = ""
                    jumlah_subtotal()
                    product_list1(Split(TextBox4.Tag, "|")(0), Split(TextBox4.Tag, "|")(1))
                    TextBox42.Visible = True
                    TextBox42.Focus()
                    TextBox42.SelectAll()
                    jumlah_subtotal()
                    selCol = 0
                End If
            Else
                ' Enter outside the code column moves to the first column of the next row.
                selIndex = ListView1.SelectedItems(0).Index
                ' This Enter path stops at row index 199, while the Down key stops at 99.
                If selIndex >= 199 Then Exit Sub
                ListView1.Items(selIndex + 1).Selected = True
                ListView1.EnsureVisible(selIndex + 1)
                lvItem = ListView1.GetItemAt(ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.Entire).X, ListView1.SelectedItems(0).GetBounds(ItemBoundsPortion.ItemOnly).Y)

                Dim r As Rectangle = lvItem.Bounds
                r.Width = ListView1.Columns(0).Width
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

        End If

        ' The key filter runs after the Enter handling, so it checks the column the editor ends up
        ' over. Cells 3 and 5 accept only digits, comma, period and backspace, and any other key
        ' beeps and is discarded.
        If TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(2).Bounds.X Then

        ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(3).Bounds.X Then
            If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> "," And e.KeyChar <> "." And e.KeyChar <> Chr(8) Then
                Beep()
                e.KeyChar = ""
            End If
        ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(4).Bounds.X Then

        ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(5).Bounds.X Then
            If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> "," And e.KeyChar <> "." And e.KeyChar <> Chr(8) Then
                Beep()
                e.KeyChar = ""
            End If
        ElseIf TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(6).Bounds.X Then

        End If
    End Sub
    ''' <summary>
    ''' Fills a modal list with the stored rows for the current number and copies the chosen entry
    ''' into the selected row of ListView1.
    ''' </summary>
    Public Function product_list1_back() As Boolean
        Dim command2 As MySqlCommand
        Dim sql2 As String
        Dim dr2 As MySqlDataReader
        ' Both shared connections are closed before the query reopens connect.conn.
        connect.conn.Close()
        connect.conn2.Close()

        ' The picker shows two columns, code and name, with widths taken from pengaturan1.
        Dim list_data2 As New list_data
        list_data2.Text = "Master Product"
        list_data2.Label155.Text = "List Of Data"
        list_data2.ListView1.Columns.Clear()
        list_data2.ListView1.View = View.Details
        list_data2.ListView1.GridLines = True
        list_data2.ListView1.Scrollable = True
        list_data2.ListView1.FullRowSelect = True
        list_data2.ListView1.Columns.Add("product Code", pengaturan1(30), HorizontalAlignment.Left)
        list_data2.ListView1.Columns.Add("product Name", pengaturan1(70), HorizontalAlignment.Left)
        list_data2.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        list_data2.ListView1.Items.Clear()
        list_data2.ListView1.Tag = "30|70|0|0|0|0"
        list_data2.WindowState = FormWindowState.Normal
        list_data2.StartPosition = FormStartPosition.CenterScreen

        connect.conn.Open()
        sql2 = "select * from entry_actual_of_sales_item where nomor = @nomor "
        command2 = New MySqlCommand(sql2, conn)
        command2.Parameters.AddWithValue("@nomor", Split(TextBox4.Tag, "|")(0))
        dr2 = command2.ExecuteReader
        ' a follows each new row's index, since the list was cleared before the loop.
        Dim a As Integer = 0
        Do While dr2.Read
            item = list_data2.ListView1.Items.Add(dr2.GetString("product_code"))
            item.SubItems.Add(dr2.GetString("product_name"))
            ' The row Tag holds the first column of the query result.
            item.Tag = dr2.GetString(0)

            ' Rows are striped: even indexes light blue, odd indexes white.
            If a Mod 2 = 0 Then
                list_data2.ListView1.Items(a).BackColor = Color.FromArgb(223, 237, 254)
            Else
                list_data2.ListView1.Items(a).BackColor = Color.White
            End If
            a += 1
        Loop
        dr2.Close()
        command2.Dispose()
        connect.conn.Close()
        ' The first row is preselected only when the query returned rows.
        If list_data2.ListView1.Items.Count <> 0 Then
            list_data2.ListView1.Items(0).Selected = True
        End If

        ' ShowDialog blocks until the picker closes, so its value is read only after the user
        ' picks or cancels.
        list_data2.ShowDialog()
        ' An empty value leaves the row unchanged. Otherwise the value is split on "|": field 0 is
        ' the code, field 1 the name, field 2 the unit and field 5 the row Tag, so it needs at
        ' least six fields.
        If list_data2.value <> "" Then
            TextBox42.Text = Split(list_data2.value, "|")(0)
            ' Cells 2 and 3 are cleared and cells 5 and 6 reset to "0", the same as after a typed
            ' code matches.
            ListView1.SelectedItems(0).Tag = Split(list_data2.value, "|")(5)
            ListView1.SelectedItems(0).Text = Split(list_data2.value, "|")(0)
            ListView1.SelectedItems(0).SubItems(1).Text = Split(list_data2.value, "|")(1)
            ListView1.SelectedItems(0).SubItems(2).Text = ""
            ListView1.SelectedItems(0).SubItems(3).Text = ""
            ListView1.SelectedItems(0).SubItems(4).Text = Split(list_data2.value, "|")(2)
            ListView1.SelectedItems(0).SubItems(5).Text = "0"
            ListView1.SelectedItems(0).SubItems(6).Text = "0"
        End If

    End Function

End Class
