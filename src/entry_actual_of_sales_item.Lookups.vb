' Provides the lookup pickers and keyboard navigation for the actual-sales entry form. Each
' ButtonN_Click handler builds a list_data dialog, fills its ListView from one MySQL table, and
' shows it modally. It then copies the chosen row's pipe-separated value into a combo box, that
' box's Tag and a label. Typing "?" in a combo box opens its picker, and Enter moves focus along
' fixed chains: ComboBox7→ComboBox9→ComboBox8→ComboBox3→TextBox42, ComboBox1→ComboBox2, and
' TextBox1→DateTimePicker1→DateTimePicker2→ComboBox2. Every handler shares the form-level conn and
' item, and leaves conn closed before the dialog opens.
Imports MySql.Data.MySqlClient

Partial Public Class entry_actual_of_sales_item
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lets the user pick a DB record from sales_db and puts its code into ComboBox7 and its name
    ''' into ComboBox7.Tag and Label22.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Closing first means the later Open cannot fail because another handler left the shared
        ' connection open; Close on an already closed connection does nothing.
        conn.Close()
        Dim dr As MySqlDataReader
        Dim listForm As New list_data
        listForm.Text = "Master DB"
        listForm.Label155.Text = "List Of Data"
        listForm.ListView1.Columns.Clear()
        listForm.ListView1.View = View.Details
        listForm.ListView1.GridLines = True
        listForm.ListView1.Scrollable = True
        listForm.ListView1.FullRowSelect = True
        ' The list-box Tag below repeats the arguments given to pengaturan1 for each column, in
        ' column order, so keep the two in step when a column is added or resized.
        listForm.ListView1.Columns.Add("DB code", pengaturan1(25), HorizontalAlignment.Left)
        listForm.ListView1.Columns.Add("DB name", pengaturan1(75), HorizontalAlignment.Left)
        listForm.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        listForm.ListView1.Items.Clear()
        listForm.ListView1.Tag = "25|75"
        conn.Open()
        Dim ssql As String
        ' The loop reads kode_db, nama_db and nomor by name, so these columns must exist, and a
        ' NULL in any of them makes GetString raise an exception.
        ssql = "select *from sales_db "
        Dim cmd3 As MySqlCommand
        cmd3 = New MySqlCommand(ssql, conn)
        dr = cmd3.ExecuteReader
        Dim rowIndex As Integer = 0
        Do While dr.Read
            item = listForm.ListView1.Items.Add(dr.GetString("kode_db"))
            item.SubItems.Add(dr.GetString("nama_db"))
            ' The list was cleared and rowIndex counts the items added since, so Items(rowIndex)
            ' is this same item; the next line replaces this Tag and the row keeps nomor.
            item.Tag = dr.GetString(0)
            listForm.ListView1.Items(rowIndex).Tag = dr.GetString("nomor")
            ' Rows are striped by position: row 0 is light blue, row 1 white, row 2 light blue,
            ' and so on.
            If rowIndex Mod 2 = 0 Then
                listForm.ListView1.Items(rowIndex).BackColor = Color.FromArgb(223, 237, 254)
            Else
                listForm.ListView1.Items(rowIndex).BackColor = Color.White
            End If
            rowIndex += 1
        Loop
        dr.Close()
        cmd3.Dispose()
        conn.Close()
        ' Preselects the first row so the dialog opens with a selection; on an empty result this
        ' is skipped, because Items(0) would be out of range.
        If Not listForm.ListView1.Items.Count = 0 Then
            listForm.ListView1.Items(0).Selected = True
        End If

        ' ShowDialog blocks until list_data closes, so value is read only after the user has
        ' chosen or cancelled.
        listForm.ShowDialog()
        ' An empty value means nothing was chosen. Otherwise it is split on "|": with "D01|North",
        ' ComboBox7 shows D01 while its Tag and Label22 get North. A value without a pipe makes
        ' index 1 out of range.
        If listForm.value <> "" Then
            ComboBox7.Text = Split(listForm.value, "|")(0)
            ComboBox7.Tag = Split(listForm.value, "|")(1)
            Label22.Text = Split(listForm.value, "|")(1)


        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        listForm.Dispose()
    End Sub

    ''' <summary>
    ''' "?" opens the DB picker, and setting KeyChar to Chr(0) keeps the "?" out of the box; Enter
    ''' moves on to ComboBox9.
    ''' </summary>
    Private Sub ComboBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        If e.KeyChar = "?" Then
            ' The handler never reads sender or e, so passing Nothing is enough.
            Button6_Click(Nothing, Nothing)
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the DB picker, but over sales_pd with kode_pd/nama_pd; the choice goes to
    ''' ComboBox8 and Label23.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        conn.Close()
        Dim dr As MySqlDataReader
        Dim listForm As New list_data
        listForm.Text = "Master PD"
        listForm.Label155.Text = "List Of Data"
        listForm.ListView1.Columns.Clear()
        listForm.ListView1.View = View.Details
        listForm.ListView1.GridLines = True
        listForm.ListView1.Scrollable = True
        listForm.ListView1.FullRowSelect = True
        listForm.ListView1.Columns.Add("PD code", pengaturan1(25), HorizontalAlignment.Left)
        listForm.ListView1.Columns.Add("PD name", pengaturan1(75), HorizontalAlignment.Left)
        listForm.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        listForm.ListView1.Items.Clear()
        listForm.ListView1.Tag = "25|75"
        conn.Open()
        Dim ssql As String
        ssql = "select *from sales_pd "
        Dim cmd3 As MySqlCommand
        cmd3 = New MySqlCommand(ssql, conn)
        dr = cmd3.ExecuteReader
        Dim rowIndex As Integer = 0
        Do While dr.Read
            item = listForm.ListView1.Items.Add(dr.GetString("kode_pd"))
            item.SubItems.Add(dr.GetString("nama_pd"))
            item.Tag = dr.GetString(0)
            listForm.ListView1.Items(rowIndex).Tag = dr.GetString("nomor")
            If rowIndex Mod 2 = 0 Then
                listForm.ListView1.Items(rowIndex).BackColor = Color.FromArgb(223, 237, 254)
            Else
                listForm.ListView1.Items(rowIndex).BackColor = Color.White
            End If
            rowIndex += 1
        Loop
        dr.Close()
        cmd3.Dispose()
        conn.Close()
        If Not listForm.ListView1.Items.Count = 0 Then
            listForm.ListView1.Items(0).Selected = True
        End If

        listForm.ShowDialog()
        If listForm.value <> "" Then
            ComboBox8.Text = Split(listForm.value, "|")(0)
            ComboBox8.Tag = Split(listForm.value, "|")(1)
            Label23.Text = Split(listForm.value, "|")(1)


        End If
        listForm.Dispose()
    End Sub

    ''' <summary>
    ''' "?" opens the PD picker without typing the character; Enter moves to ComboBox3.
    ''' </summary>
    Private Sub ComboBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox8.KeyPress
        If e.KeyChar = "?" Then
            Button10_Click(Nothing, Nothing)
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same flow over sales_canvas, reading canvas_code/canvas_name; the choice goes to ComboBox3
    ''' and Label24.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        conn.Close()
        Dim dr As MySqlDataReader
        Dim listForm As New list_data
        listForm.Text = "Master Canvas"
        listForm.Label155.Text = "List Of Data"
        listForm.ListView1.Columns.Clear()
        listForm.ListView1.View = View.Details
        listForm.ListView1.GridLines = True
        listForm.ListView1.Scrollable = True
        listForm.ListView1.FullRowSelect = True
        listForm.ListView1.Columns.Add("canvas code", pengaturan1(25), HorizontalAlignment.Left)
        listForm.ListView1.Columns.Add("canvas name", pengaturan1(75), HorizontalAlignment.Left)
        listForm.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        listForm.ListView1.Items.Clear()
        listForm.ListView1.Tag = "25|75"
        conn.Open()
        Dim ssql As String
        ssql = "select *from sales_canvas "
        Dim cmd3 As MySqlCommand
        cmd3 = New MySqlCommand(ssql, conn)
        dr = cmd3.ExecuteReader
        Dim rowIndex As Integer = 0
        Do While dr.Read
            item = listForm.ListView1.Items.Add(dr.GetString("canvas_code"))
            item.SubItems.Add(dr.GetString("canvas_name"))
            item.Tag = dr.GetString(0)
            listForm.ListView1.Items(rowIndex).Tag = dr.GetString("nomor")
            If rowIndex Mod 2 = 0 Then
                listForm.ListView1.Items(rowIndex).BackColor = Color.FromArgb(223, 237, 254)
            Else
                listForm.ListView1.Items(rowIndex).BackColor = Color.White
            End If
            rowIndex += 1
        Loop
        dr.Close()
        cmd3.Dispose()
        conn.Close()
        If Not listForm.ListView1.Items.Count = 0 Then
            listForm.ListView1.Items(0).Selected = True
        End If

        listForm.ShowDialog()
        If listForm.value <> "" Then
            ComboBox3.Text = Split(listForm.value, "|")(0)
            ComboBox3.Tag = Split(listForm.value, "|")(1)
            Label24.Text = Split(listForm.value, "|")(1)


        End If
        listForm.Dispose()
    End Sub


    ''' <summary>
    ''' "?" opens the canvas picker; Enter jumps to TextBox42, the end of this combo-box chain.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        If e.KeyChar = "?" Then
            Button7_Click(Nothing, Nothing)
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            TextBox42.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same flow over sales_twoinone with kode_twoinone/nama_twoinone; the choice goes to ComboBox9
    ''' and Label29.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        conn.Close()
        Dim dr As MySqlDataReader
        Dim listForm As New list_data
        listForm.Text = "Master 2 in 1"
        listForm.Label155.Text = "List Of Data"
        listForm.ListView1.Columns.Clear()
        listForm.ListView1.View = View.Details
        listForm.ListView1.GridLines = True
        listForm.ListView1.Scrollable = True
        listForm.ListView1.FullRowSelect = True
        listForm.ListView1.Columns.Add("2/1 code", pengaturan1(25), HorizontalAlignment.Left)
        listForm.ListView1.Columns.Add("2/1 name", pengaturan1(75), HorizontalAlignment.Left)
        listForm.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        listForm.ListView1.Items.Clear()
        listForm.ListView1.Tag = "25|75"
        conn.Open()
        Dim ssql As String
        ssql = "select *from sales_twoinone "
        Dim cmd3 As MySqlCommand
        cmd3 = New MySqlCommand(ssql, conn)
        dr = cmd3.ExecuteReader
        Dim rowIndex As Integer = 0
        Do While dr.Read
            item = listForm.ListView1.Items.Add(dr.GetString("kode_twoinone"))
            item.SubItems.Add(dr.GetString("nama_twoinone"))
            item.Tag = dr.GetString(0)
            listForm.ListView1.Items(rowIndex).Tag = dr.GetString("nomor")
            If rowIndex Mod 2 = 0 Then
                listForm.ListView1.Items(rowIndex).BackColor = Color.FromArgb(223, 237, 254)
            Else
                listForm.ListView1.Items(rowIndex).BackColor = Color.White
            End If
            rowIndex += 1
        Loop
        dr.Close()
        cmd3.Dispose()
        conn.Close()
        If Not listForm.ListView1.Items.Count = 0 Then
            listForm.ListView1.Items(0).Selected = True
        End If

        listForm.ShowDialog()
        If listForm.value <> "" Then
            ComboBox9.Text = Split(listForm.value, "|")(0)
            ComboBox9.Tag = Split(listForm.value, "|")(1)
            Label29.Text = Split(listForm.value, "|")(1)


        End If
        listForm.Dispose()
    End Sub

    ''' <summary>
    ''' "?" opens the two-in-one picker; Enter continues to ComboBox8.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        If e.KeyChar = "?" Then
            Button9_Click(Nothing, Nothing)
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox8.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Customer picker: it lists customers joined to their prospect and area in 17 columns and
    ''' opens the dialog maximized.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        conn.Close()
        Dim dr As MySqlDataReader
        Dim listForm As New list_data
        listForm.Text = "Master Customer"
        listForm.Label155.Text = "List Of Data"
        listForm.ListView1.Columns.Clear()
        listForm.ListView1.View = View.Details
        listForm.ListView1.GridLines = True
        listForm.ListView1.Scrollable = True
        listForm.ListView1.FullRowSelect = True
        listForm.ListView1.Columns.Add("customer Code", pengaturan1(5), HorizontalAlignment.Left)
        listForm.ListView1.Columns.Add("Mr", pengaturan1(10), HorizontalAlignment.Left)
        listForm.ListView1.Columns.Add("Mrs", pengaturan1(10), HorizontalAlignment.Left)
        listForm.ListView1.Columns.Add("address 1", pengaturan1(10), HorizontalAlignment.Left)
        listForm.ListView1.Columns.Add("address 2", pengaturan1(10), HorizontalAlignment.Left)
        listForm.ListView1.Columns.Add("Post Code", pengaturan1(5), HorizontalAlignment.Left)
        listForm.ListView1.Columns.Add("Location Code", pengaturan1(5), HorizontalAlignment.Left)
        listForm.ListView1.Columns.Add("RT", pengaturan1(5), HorizontalAlignment.Left)
        listForm.ListView1.Columns.Add("RW", pengaturan1(5), HorizontalAlignment.Left)
        listForm.ListView1.Columns.Add("Desa", pengaturan1(5), HorizontalAlignment.Left)
        listForm.ListView1.Columns.Add("Kecamatan", pengaturan1(5), HorizontalAlignment.Left)
        listForm.ListView1.Columns.Add("Kabupaten", pengaturan1(5), HorizontalAlignment.Left)
        listForm.ListView1.Columns.Add("Provinsi", pengaturan1(5), HorizontalAlignment.Left)
        listForm.ListView1.Columns.Add("Phone", pengaturan1(5), HorizontalAlignment.Left)
        listForm.ListView1.Columns.Add("NPWP", pengaturan1(5), HorizontalAlignment.Left)
        listForm.ListView1.Columns.Add("PKP", pengaturan1(5), HorizontalAlignment.Left)
        listForm.ListView1.Columns.Add("Class", pengaturan1(4), HorizontalAlignment.Left)
        listForm.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        listForm.ListView1.Items.Clear()
        ' Seventeen widths, one per column added above and in the same order, matching the
        ' pengaturan1 arguments.
        listForm.ListView1.Tag = "5|10|10|10|10|5|5|5|5|5|5|5|5|5|5|5|4"
        listForm.WindowState = FormWindowState.Maximized

        conn.Open()
        Dim ssql As String
        ' The joins live in the WHERE clause, so they act as inner joins. A customer whose
        ' location_code matches no prospect, or whose prospect's area_code matches no area, does
        ' not appear. Rows sort by code, then by the Mr name.
        ssql = "select * from customer,area,prospect where (customer.location_code = prospect.prospect_code and prospect.area_code = area.area_code) order by customer_code,customer_name_mr asc "
        Dim cmd3 As MySqlCommand
        cmd3 = New MySqlCommand(ssql, conn)
        dr = cmd3.ExecuteReader
        Dim rowIndex As Integer = 0
        Do While dr.Read
            item = listForm.ListView1.Items.Add(dr.GetString("customer_code"))
            item.SubItems.Add(dr.GetString("customer_name_mr"))
            item.SubItems.Add(dr.GetString("customer_name_mrs"))
            item.SubItems.Add(dr.GetString("address1"))
            item.SubItems.Add(dr.GetString("address2"))
            item.SubItems.Add(dr.GetString("post_code"))
            item.SubItems.Add(dr.GetString("location_code"))
            item.SubItems.Add(dr.GetString("RT"))
            item.SubItems.Add(dr.GetString("RW"))
            ' Each *_detail1 result is split on "|" and only field 1 is shown; a result without a
            ' pipe makes index 1 out of range. These four lookups run once per row while the
            ' reader is still open.
            item.SubItems.Add(Split(desa_detail1(dr.GetString("kode_provinsi"), dr.GetString("kode_kabupaten"), dr.GetString("kode_kecamatan"), dr.GetString("kode_desa")), "|")(1))
            item.SubItems.Add(Split(kecamatan_detail1(dr.GetString("kode_provinsi"), dr.GetString("kode_kabupaten"), dr.GetString("kode_kecamatan")), "|")(1))
            item.SubItems.Add(Split(kabupaten_detail1(dr.GetString("kode_provinsi"), dr.GetString("kode_kabupaten")), "|")(1))
            item.SubItems.Add(Split(province_detail1(dr.GetString("kode_provinsi")), "|")(1))
            item.SubItems.Add(dr.GetString("phone"))
            item.SubItems.Add(dr.GetString("npwp"))
            item.SubItems.Add(dr.GetString("pkp"))
            item.SubItems.Add(dr.GetString("class"))
            ' Both this line and the next set the row's Tag to nomor, since Items(rowIndex) is the
            ' item just added.
            item.Tag = dr.GetString("nomor")
            listForm.ListView1.Items(rowIndex).Tag = dr.GetString("nomor")
            If rowIndex Mod 2 = 0 Then
                listForm.ListView1.Items(rowIndex).BackColor = Color.FromArgb(223, 237, 254)
            Else
                listForm.ListView1.Items(rowIndex).BackColor = Color.White
            End If
            rowIndex += 1
        Loop
        dr.Close()
        cmd3.Dispose()
        conn.Close()
        If Not listForm.ListView1.Items.Count = 0 Then
            listForm.ListView1.Items(0).Selected = True
        End If

        listForm.ShowDialog()
        ' The value must carry at least seven pipe fields, or index 6 is out of range. For
        ' "C01|A|B|S1|S2|P|L7", ComboBox1 shows C01, its Tag gets L7, Label17 "A/B" and Label18
        ' "S1".
        If listForm.value <> "" Then
            ComboBox1.Text = Split(listForm.value, "|")(0)
            ComboBox1.Tag = Split(listForm.value, "|")(6)
            Label17.Text = Split(listForm.value, "|")(1) + "/" + Split(listForm.value, "|")(2)
            Label18.Text = Split(listForm.value, "|")(3)

        End If
        listForm.Dispose()
    End Sub

    ''' <summary>
    ''' "?" opens the customer picker; Enter moves to ComboBox2.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        If e.KeyChar = "?" Then
            Button11_Click(Nothing, Nothing)
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to DateTimePicker1 and is tested first, so it never beeps.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = Chr(13) Then
            DateTimePicker1.Focus()
        ElseIf e.KeyChar < "'" AndAlso e.KeyChar <> Chr(8) AndAlso e.KeyChar <> " " Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Enter moves from the first date to the second.
    ''' </summary>
    Private Sub DateTimePicker1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        If e.KeyChar = Chr(13) Then
            DateTimePicker2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter leaves the date pair for ComboBox2, which is also where the customer box sends focus.
    ''' </summary>
    Private Sub DateTimePicker2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker2.KeyPress
        If e.KeyChar = Chr(13) Then
            ComboBox2.Focus()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
