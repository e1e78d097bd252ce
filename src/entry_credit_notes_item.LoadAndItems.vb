Imports MySql.Data.MySqlClient
Partial Public Class entry_credit_notes_item
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 1 for a new credit note, 2 once the one named in Me.Tag ("edit|nomor") is loaded.
    ''' </summary>
    Dim button As Byte
    Dim cek_valid As Boolean
    Dim kode_branc As String

    Private Sub transaksi_entry_credit_notes_item_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cmd As MySqlCommand
        Dim dr As MySqlDataReader
        Dim baris As Integer = 0

        DataGrid_datafield()
        daftar_form_kosong()
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            If Split(Me.Tag, "|")(0) = "edit" Then
                kode_branc = Split(Split(Me.Tag, "|")(1), "-")(0)
            Else
                Dim pcab As New pilihan_cabang
                pcab.ShowDialog()
                If pcab.value_branc <> "" Then
                    kode_branc = pcab.value_branc
                    pcab.value_branc = ""
                Else
                    Me.Close()
                End If
            End If
        Else
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If
        DateTimePicker1.Value = Now
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd/MM/yyyy"
        TextBox3.Text = "0"
        ListView1.Items(0).Selected = True
        button = 1

        If Split(Me.Tag, "|")(0) = "edit" AndAlso konek_database() = True Then
            conn.Open()
            cmd = New MySqlCommand("select *from entry_credit_notes where nomor = @nomor limit 1", conn)
            cmd.Parameters.AddWithValue("@nomor", Split(Me.Tag, "|")(1))
            dr = cmd.ExecuteReader
            While dr.Read
                TextBox1.Text = dr.GetString("credit_note_number")
                ComboBox9.Text = dr.GetString("type_transaction")
                DateTimePicker1.Value = CDate(dr.GetString("credit_note_date"))
                TextBox2.Text = dr.GetString("received_no")
                Label3.Text = dr.GetString("customer_code")
                ComboBox2.Text = dr.GetString("warehouse_code")
                Label26.Text = dr.GetString("deliveryman_code")
                TextBox4.Text = dr.GetString("invoice_number")
                TextBox4.Tag = dr.GetString("nomor_sales_order") & "|" & dr.GetString("no_order")
                Label14.Text = dr.GetString("spv_code")
                Label22.Text = dr.GetString("coordinator_code")
                Label23.Text = dr.GetString("verificator_code")
                Label12.Text = dr.GetString("collector_code")
                Label31.Text = dr.GetString("asm_code")
                Label32.Text = dr.GetString("tm_code")
                Label33.Text = dr.GetString("db_code")
                Label21.Text = dr.GetString("twoinone_code")
                Label36.Text = dr.GetString("pd_code")
                Label38.Text = dr.GetString("canvas_code")
                Label40.Text = dr.GetString("kode_provinsi")
                Label41.Text = dr.GetString("kode_kabupaten")
                Label42.Text = dr.GetString("kode_kecamatan")
                Label43.Text = dr.GetString("kode_desa")
            End While
            dr.Close()
            cmd.Dispose()

            cmd = New MySqlCommand("select *from entry_credit_notes_item where nomor = @nomor order by no_urut", conn)
            cmd.Parameters.AddWithValue("@nomor", Split(Me.Tag, "|")(1))
            dr = cmd.ExecuteReader
            While dr.Read
                ListView1.Items(baris).Tag = dr.GetString("category")
                ListView1.Items(baris).Text = dr.GetString("product_code")
                ListView1.Items(baris).SubItems(1).Text = dr.GetString("product_name")
                ListView1.Items(baris).SubItems(2).Text = dr.GetString("vat")
                ListView1.Items(baris).SubItems(3).Text = dr.GetString("quantity")
                ListView1.Items(baris).SubItems(4).Text = dr.GetString("unit")
                ListView1.Items(baris).SubItems(5).Text = format_currency(dr.GetString("unit_price"))
                ListView1.Items(baris).SubItems(6).Text = format_currency(dr.GetString("total"))
                baris += 1
            End While
            dr.Close()
            cmd.Dispose()
            conn.Close()
            jumlah_subtotal()
            button = 2
        End If
        TextBox1.Focus()
    End Sub

    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                Dim port, user, pass, server As String
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                user = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                pass = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                If connect_database1(server, user, pass, port) = True Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            Return False
        End If
    End Function

    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        execute_commandsql = ""
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            Dim com As MySqlCommand
            com = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "count"
                    execute_commandsql = Str(CInt(com.ExecuteScalar))
                    com.Dispose()
                Case Else
                    Dim drx As MySqlDataReader
                    drx = com.ExecuteReader
                    drx.Close()
                    com.Dispose()
                    execute_commandsql = "done"
            End Select
            conn.Close()
            conn2.Close()
        Else
            execute_commandsql = "fail"
        End If
    End Function

    ''' <summary>
    ''' Columns as the save reads them: 0 product code, 1 name, 2 VAT, 3 quantity, 4 unit, 5 unit
    ''' price, 6 total.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        With ListView1.Columns
            .Add("Product Code", pengaturan(14))
            .Add("Product Name", pengaturan(27))
            .Add("VAT", pengaturan(8))
            .Add("Quantity", pengaturan(10))
            .Add("Unit", pengaturan(10))
            .Add("Unit Price", pengaturan(14))
            .Add("Total", pengaturan(13))
        End With
    End Function

    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Fills the grid with 100 empty rows. Each cell's Tag is its column number.
    ''' </summary>
    Sub daftar_form_kosong()
        ListView1.Items.Clear()
        For i As Integer = 0 To 99
            lvItem = ListView1.Items.Add("")
            lvItem.Tag = ""
            For j As Integer = 1 To ListView1.Columns.Count - 1
                lvItem.SubItems.Add("")
            Next
            For j As Integer = 0 To lvItem.SubItems.Count - 1
                lvItem.SubItems(j).Tag = j
            Next
        Next
    End Sub

    ''' <summary>
    ''' Empties the form for the next credit note after a save. The branch stays.
    ''' </summary>
    Sub form_baru_lagi()
        TextBox1.Text = ""
        ComboBox9.Text = ""
        TextBox2.Text = ""
        TextBox4.Text = ""
        TextBox4.Tag = ""
        For Each l As Label In New Label() {Label3, Label17, Label18, Label26, Label14, Label22, Label23, Label12, Label31, Label32, Label33, Label21, Label36, Label38, Label40, Label41, Label42, Label43}
            l.Text = ""
        Next
        daftar_form_kosong()
        jumlah_subtotal()
        button = 1
        ListView1.Items(0).Selected = True
        TextBox42.Text = ""
        TextBox1.Focus()
    End Sub

    Public Function pengecekan() As Boolean
        If TextBox1.Text = "" Then
            MsgBox("Please, Fill credit note number", MsgBoxStyle.Information, "Information")
            TextBox1.Focus()
            cek_valid = False
            Return False
        ElseIf TextBox4.Text = "" Or UBound(Split(Convert.ToString(TextBox4.Tag), "|")) < 1 Then
            MsgBox("Please, Fill invoice number", MsgBoxStyle.Information, "Information")
            TextBox4.Focus()
            cek_valid = False
            Return False
        Else
            cek_valid = True
            Return True
        End If
    End Function

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        If e.KeyChar = Chr(13) Then
            ComboBox2.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' The invoice typed in TextBox4 (a billing of the branch) fills the header as the save reads it:
    ''' TextBox4.Tag "nomor_sales_order|no_order", the customer, warehouse, deliveryman, sales team
    ''' (from its first instalment) and region; an unknown invoice clears them.
    ''' </summary>
    Private Sub TextBox4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.LostFocus
        Dim kolom() As String = {"customer_code", "deliveryman_code", "spv_code", "coordinator_code", "verificator_code", "collector_code", "asm_code", "tm_code", "db_code", "twoinone_code", "pd_code", "canvas_code", "kode_provinsi", "kode_kabupaten", "kode_kecamatan", "kode_desa"}
        Dim isian() As Label = {Label3, Label26, Label14, Label22, Label23, Label12, Label31, Label32, Label33, Label21, Label36, Label38, Label40, Label41, Label42, Label43}
        Dim ada As Boolean = False
        TextBox4.Tag = ""
        If konek_database() = False Then Exit Sub
        conn.Close()
        conn.Open()
        Dim cmd As New MySqlCommand("select a.*, b.spv_code, b.coordinator_code, b.verificator_code, b.collector_code, b.asm_code, b.tm_code, b.db_code, b.twoinone_code, b.pd_code, b.canvas_code from billing a, billing_detail b where a.invoice_number = @inv and a.nomor_sales_order like concat(@cabang, '-%') and b.nomor_sales_order = a.nomor_sales_order order by b.installment limit 1", conn)
        cmd.Parameters.AddWithValue("@inv", TextBox4.Text)
        cmd.Parameters.AddWithValue("@cabang", kode_branc)
        Dim dr As MySqlDataReader = cmd.ExecuteReader
        If dr.Read Then
            ada = True
            TextBox4.Tag = dr.GetString("nomor_sales_order") & "|" & dr.GetString("no_order")
            ComboBox2.Text = dr.GetString("warehouse_code")
        End If
        For i As Integer = 0 To isian.Length - 1
            isian(i).Text = If(ada, dr.GetString(kolom(i)), "")
        Next
        dr.Close()
        cmd.Dispose()
        conn.Close()
        Dim ff As String = customer_detail(Label3.Text)
        Label17.Text = If(ada, Split(ff, "|")(1) & "/" & Split(ff, "|")(2), "")
        Label18.Text = If(ada, Split(ff, "|")(3), "")
    End Sub

    ''' <summary>
    ''' A click on the grid puts the editor on the cell clicked (code, VAT, quantity or unit price; the
    ''' cell Tag is its column); a row without a product takes it to the code cell, as entry_sales_order_item.
    ''' </summary>
    Private Sub ListView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseClick
        Dim hit As ListViewHitTestInfo = ListView1.HitTest(e.X, e.Y)
        If hit.Item Is Nothing OrElse hit.SubItem Is Nothing Then Exit Sub
        hit.Item.Selected = True
        selCol = hit.SubItem.Tag
        If selCol = 1 Or selCol = 4 Or selCol = 6 Then Exit Sub
        If selCol = 0 Or (hit.Item.Tag = "" And hit.Item.SubItems(1).Text = "") Then
            Dim r As Rectangle = hit.Item.Bounds
            r.Width = ListView1.Columns(0).Width
            r.X = 2 + ListView1.Left
            r.Y = r.Y + ListView1.Top
            TextBox42.Bounds = r
            TextBox42.Text = hit.Item.Text
            selCol = 0
        Else
            TextBox42.Left = ListView1.Left + hit.SubItem.Bounds.Left
            TextBox42.Top = ListView1.Top + hit.SubItem.Bounds.Top
            TextBox42.Width = hit.SubItem.Bounds.Width
            TextBox42.Text = hit.SubItem.Text
        End If
        TextBox42.Visible = True
        TextBox42.BringToFront()
        TextBox42.Focus()
        TextBox42.SelectAll()
    End Sub

    Private Function Locate(ByVal itm As Integer, ByVal col As Integer) As Rectangle
        Dim LVFI As New LVFind.LVFindItem
        Locate = LVFI.GetSubItemRect(Me.ListView1, itm, col, LVFind.LVFindItem.LVIR_LABEL)
    End Function

    Function jumlah_subtotal()
        Dim total As Double = 0
        For i As Integer = 0 To ListView1.Items.Count - 1
            total += Val(Replace(ListView1.Items(i).SubItems(6).Text, ".", ""))
        Next
        TextBox3.Text = format_currency(total)
        Return total
    End Function

    ''' <summary>
    ''' Writes the editor's text into the cell it sits over (columns 2 to 5); the line total is
    ''' quantity times unit price.
    ''' </summary>
    Private Sub TextBox42_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox42.LostFocus
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        For i As Integer = 2 To 5
            If TextBox42.Bounds.X = ListView1.SelectedItems(0).SubItems(i).Bounds.X Then
                ListView1.SelectedItems(0).SubItems(i).Text = TextBox42.Text
                ListView1.SelectedItems(0).SubItems(6).Text = format_currency(Val(Replace(ListView1.SelectedItems(0).SubItems(3).Text, ".", "")) * Val(Replace(ListView1.SelectedItems(0).SubItems(5).Text, ".", "")))
                jumlah_subtotal()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Picker of the products sold on the invoice nomor (also the members of a product set sold on
    ''' it); the pick fills the selected row. Value fields: 0 code, 1 name, 2 unit, 5 term.
    ''' </summary>
    Public Function product_list1(ByVal nomor As String, ByVal no_order As String) As Boolean
        Dim command2 As MySqlCommand
        Dim dr2 As MySqlDataReader
        connect.conn.Close()
        connect.conn2.Close()

        Dim list_data2 As New list_data
        list_data2.Text = "Master Product"
        list_data2.Label155.Text = "List Of Data  [ " & no_order & " ]"
        list_data2.ListView1.Columns.Clear()
        list_data2.ListView1.View = View.Details
        list_data2.ListView1.GridLines = True
        list_data2.ListView1.Scrollable = True
        list_data2.ListView1.FullRowSelect = True
        list_data2.ListView1.Columns.Add("product Code", pengaturan1(30), HorizontalAlignment.Left)
        list_data2.ListView1.Columns.Add("product Name", pengaturan1(70), HorizontalAlignment.Left)
        list_data2.ListView1.Columns.Add("Unit", pengaturan1(0), HorizontalAlignment.Left)
        list_data2.ListView1.Columns.Add("Taxable", pengaturan1(0), HorizontalAlignment.Left)
        list_data2.ListView1.Columns.Add("Product Set", pengaturan1(0), HorizontalAlignment.Left)
        list_data2.ListView1.Columns.Add("Term", pengaturan1(0), HorizontalAlignment.Left)
        list_data2.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        list_data2.ListView1.Items.Clear()
        list_data2.ListView1.Tag = "30|70|0|0|0|0"
        list_data2.WindowState = FormWindowState.Normal
        list_data2.StartPosition = FormStartPosition.CenterScreen

        connect.conn.Open()
        command2 = New MySqlCommand("SELECT a.product_code, a.product_name, a.unit, a.taxable, a.code_term, ifnull(b.product_code,'') as product2 FROM entry_actual_of_sales_item a LEFT JOIN product_set b ON a.product_code = b.product_set_code where a.nomor = @nomor", conn)
        command2.Parameters.AddWithValue("@nomor", nomor)
        dr2 = command2.ExecuteReader
        Dim a As Integer = 0
        Do While dr2.Read
            item = list_data2.ListView1.Items.Add(dr2.GetString("product_code"))
            item.SubItems.Add(dr2.GetString("product_name"))
            item.SubItems.Add(dr2.GetString("unit"))
            item.SubItems.Add(dr2.GetString("taxable"))
            item.SubItems.Add(dr2.GetString("product2"))
            item.SubItems.Add(dr2.GetString("code_term"))
            If a Mod 2 = 0 Then
                item.BackColor = Color.FromArgb(223, 237, 254)
            Else
                item.BackColor = Color.White
            End If
            a += 1
        Loop
        dr2.Close()
        command2.Dispose()
        conn.Close()
        If list_data2.ListView1.Items.Count <> 0 Then
            list_data2.ListView1.Items(0).Selected = True
        End If

        list_data2.ShowDialog()
        If list_data2.value <> "" Then
            TextBox42.Text = Split(list_data2.value, "|")(0)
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
