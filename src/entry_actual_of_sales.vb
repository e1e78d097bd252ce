' Drives a Windows Forms screen that shows sales-order rows in a ListView and edits their delivery
' details: deliveryman, helper, truck, warehouse, two dates and three document numbers. Selecting
' a row lets entry_actual_of_sales_datafield copy its subitems into the combo boxes, text boxes
' and date pickers, looking up a display name for each code. entry_actual_of_sales_Active_False
' switches the form into editing mode and entry_actual_of_sales_Active_True switches it back to
' browsing. pengecekan must pass before the edited values are used; it also normalizes the number
' fields in place. DataGrid_datafield defines the column layout whose indices the row-loading code
' depends on.
Partial Public Class entry_actual_of_sales
    Inherits System.Windows.Forms.Form

    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents first1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents previous1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents next1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents last1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents simpan As DevComponents.DotNetBar.ButtonX
    Friend WithEvents batal As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Cari As DevComponents.DotNetBar.ButtonX
    Friend WithEvents cetak As DevComponents.DotNetBar.ButtonX
    Friend WithEvents refresh1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents proses As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ButtonX2 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label

    ''' <summary>
    ''' Holds the outcome of the most recent pengecekan call: True only after every check passed,
    ''' False after the first failed one.
    ''' </summary>
    Private cek_valid As Boolean
    ''' <summary>
    ''' Reads the connection file up to five times and takes fields 1 to 4 of its "|"-separated text
    ''' as server, username, password and port; field 0 is ignored. Returns False if the file check
    ''' fails, if the read yields the literal "rusak", or if connect_database1 fails.
    ''' </summary>
    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            Dim server, username, password, port As String
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                If connect_database1(server, username, password, port) = True Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Each "|"-separated field of ButtonItem41's Tag gates one button: field 0 controls proses and
    ''' field 1 controls cetak. A value of exactly "0" disables the button, and any other value
    ''' enables it. The Tag must contain at least two fields, or the index raises an error. The
    ''' function always returns True.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem41.Tag, "|")(0) = "0" Then
            proses.Enabled = False
        Else
            proses.Enabled = True
        End If
        If Split(Menu_Utama.ButtonItem41.Tag, "|")(1) = "0" Then
            cetak.Enabled = False
        Else
            cetak.Enabled = True
        End If
        Return True
    End Function
    ''' <summary>
    ''' Browse mode: Save and Cancel are disabled, search and refresh are enabled, and the edit
    ''' panel is hidden. The individual navigation buttons and proses/cetak keep whatever Enabled
    ''' state they already had.
    ''' </summary>
    Public Function entry_actual_of_sales_Active_True() As Boolean
        batal.Enabled = False
        simpan.Enabled = False
        Cari.Enabled = True
        refresh1.Enabled = True
        ToolStrip3.Enabled = True
        Panel1.Visible = False
    End Function
    ''' <summary>
    ''' Edit mode: the editing controls are enabled, and search, print, refresh, processing and all
    ''' four navigation buttons are disabled, so the selected row cannot change while editing.
    ''' </summary>
    Public Function entry_actual_of_sales_Active_False() As Boolean
        DateTimePicker1.Visible = True
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd/MM/yyyy"
        If DateTimePicker1.Checked Then
            ' A checked picker whose year is 9998 is reset to the current time and unchecked. Any
            ' other checked value is kept, and an unchecked picker stays unchecked.
            If DateTimePicker1.Value.Year = 9998 Then
                DateTimePicker1.Value = Now
                DateTimePicker1.Checked = False
            End If
        Else
            DateTimePicker1.Checked = False
        End If
        DateTimePicker2.Visible = True
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = "dd/MM/yyyy"
        If DateTimePicker2.Checked Then
            If DateTimePicker2.Value.Year = 9998 Then
                DateTimePicker2.Value = Now
                DateTimePicker2.Checked = False
            End If
        Else
            DateTimePicker2.Checked = False
        End If
        proses.Enabled = False
        batal.Enabled = True
        simpan.Enabled = True
        Cari.Enabled = False
        cetak.Enabled = False
        refresh1.Enabled = False
        first1.Enabled = False
        previous1.Enabled = False
        next1.Enabled = False
        last1.Enabled = False
        ToolStrip3.Enabled = False
        Panel1.Visible = True
    End Function
    ''' <summary>
    ''' Clears the code and number inputs and sets both pickers to today's date with no time part,
    ''' because DateValue drops the time. The name labels beside the combo boxes are not cleared
    ''' here.
    ''' </summary>
    Public Function entry_actual_of_sales_text_kosong() As Boolean
        ComboBox3.Text = ""
        ComboBox4.Text = ""
        ComboBox5.Text = ""
        ComboBox1.Text = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        DateTimePicker1.Value = DateValue(Now)
        DateTimePicker2.Value = DateValue(Now)
    End Function
    ''' <summary>
    ''' Requires a selected ListView row, because SelectedItems(0) fails when nothing is selected.
    ''' The subitem indices follow the column order built in DataGrid_datafield.
    ''' </summary>
    Public Function entry_actual_of_sales_datafield() As Boolean

        If ListView1.SelectedItems(0).SubItems(2).Text <> "" Then
            ComboBox3.Text = ListView1.SelectedItems(0).SubItems(2).Text
            ' The label shows field 1 of the "|"-separated string returned for the code. An empty
            ' code skips the lookup and clears both the combo box and its label.
            Label2.Text = Split(deliveryman_detail(ComboBox3.Text), "|")(1)
        Else
            ComboBox3.Text = ""
            Label2.Text = ""
        End If

        If ListView1.SelectedItems(0).SubItems(3).Text <> "" Then
            ComboBox4.Text = ListView1.SelectedItems(0).SubItems(3).Text
            Label9.Text = Split(helper_detail(ComboBox4.Text), "|")(1)
        Else
            ComboBox4.Text = ""
            Label9.Text = ""
        End If

        If ListView1.SelectedItems(0).SubItems(4).Text <> "" Then
            ComboBox5.Text = ListView1.SelectedItems(0).SubItems(4).Text
            Label10.Text = Split(truck_detail(ComboBox5.Text), "|")(1)
        Else
            ComboBox5.Text = ""
            Label10.Text = ""
        End If

        If ListView1.SelectedItems(0).SubItems(5).Text <> "" Then
            ComboBox1.Text = ListView1.SelectedItems(0).SubItems(5).Text
            Label11.Text = Split(warehouse_detail(ComboBox1.Text), "|")(1)
        Else
            ComboBox1.Text = ""
            Label11.Text = ""
        End If

        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd/MM/yyyy"
        ' "00/00/0000" marks a missing date: the picker shows now but is unchecked. Any other text
        ' is converted to a date on assignment and the picker is checked. Column 6 holds Deli.
        ' Date and column 8 holds Due Date; column 7, Veri Date, is not loaded.
        If ListView1.SelectedItems(0).SubItems(6).Text = "00/00/0000" Then
            DateTimePicker1.Value = Now
            DateTimePicker1.Checked = False
        Else
            DateTimePicker1.Value = ListView1.SelectedItems(0).SubItems(6).Text
            DateTimePicker1.Checked = True
        End If

        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = "dd/MM/yyyy"
        If ListView1.SelectedItems(0).SubItems(8).Text = "00/00/0000" Then
            DateTimePicker2.Value = Now
            DateTimePicker2.Checked = False
        Else
            DateTimePicker2.Value = ListView1.SelectedItems(0).SubItems(8).Text
            DateTimePicker2.Checked = True
        End If

        ' TextBox1 takes No. SPB (9), TextBox2 takes No. RO (10), TextBox4 takes No. RPF (11) and
        ' TextBox3 takes Note (12). ButtonX2's Tag keeps the hidden Diskon column (15).
        TextBox1.Text = ListView1.SelectedItems(0).SubItems(9).Text
        TextBox2.Text = ListView1.SelectedItems(0).SubItems(10).Text
        TextBox3.Text = ListView1.SelectedItems(0).SubItems(12).Text
        TextBox4.Text = ListView1.SelectedItems(0).SubItems(11).Text
        ButtonX2.Tag = ListView1.SelectedItems(0).SubItems(15).Text
    End Function
    ''' <summary>
    ''' Rebuilds all 17 columns, with widths given as percentages of the current ListView width. The
    ''' percentages add up to 100, so the visible columns span the control. Diskon and nomor sales
    ''' order get 0% and stay hidden, yet still hold data.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("Sales Order", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Code", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Deliveryman Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Helper Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Truck Number", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Warehouse Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Deli. Date", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Veri Date", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Due Date", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("No. SPB", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("No. RO", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("No. RPF", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Note", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("DP", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add("Status", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Diskon", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("nomor sales order", pengaturan(0), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function
    ''' <summary>
    ''' Floors the given percentage of the ListView width. For example, width 800 at 15 gives
    ''' Int(120) = 120, and width 803 at 5 gives Int(40.15) = 40. Widths are fixed when the columns
    ''' are added, so they do not follow later resizes.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        pengaturan = Int(ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' Only the deliveryman and helper codes are required. The first missing one shows a message,
    ''' receives focus and ends the check early, so the number fields are left untouched.
    ''' </summary>
    Public Function pengecekan() As Boolean

        If ComboBox3.Text = "" Or String.IsNullOrEmpty(ComboBox3.Text) Then
            MsgBox("Please, Fill Deliveryman code", MsgBoxStyle.Information, "Information")
            ComboBox3.Focus()
            cek_valid = False
            Return False
        End If
        If ComboBox4.Text = "" Or String.IsNullOrEmpty(ComboBox4.Text) Then
            MsgBox("Please, Fill Helper code", MsgBoxStyle.Information, "Information")
            ComboBox4.Focus()
            cek_valid = False
            Return False
        End If
        ' Spaces are removed before single quotes are doubled, and padding comes last. Doubled
        ' quotes therefore count toward the padded length: a'b becomes a''b (length 4) and then
        ' 0a''b. The Note box, TextBox3, is not altered.
        TextBox1.Text = Replace(TextBox1.Text, " ", "")
        TextBox2.Text = Replace(TextBox2.Text, " ", "")
        TextBox4.Text = Replace(TextBox4.Text, " ", "")
        TextBox1.Text = Replace(TextBox1.Text, "'", "''")
        TextBox2.Text = Replace(TextBox2.Text, "'", "''")
        TextBox4.Text = Replace(TextBox4.Text, "'", "''")
        If TextBox1.Text <> "" Then
            TextBox1.Text = cekrtrw(TextBox1.Text)
        End If
        If TextBox2.Text <> "" Then
            TextBox2.Text = cekrtrw(TextBox2.Text)
        End If
        If TextBox4.Text <> "" Then
            TextBox4.Text = cekrtrw(TextBox4.Text)
        End If
        cek_valid = True
        Return True
    End Function

    ''' <summary>
    ''' Left-pads with zeros until the string reaches length 5 and leaves longer strings unchanged.
    ''' For example, "12" has length 2; the loop runs at lengths 2, 3 and 4, giving "00012". An
    ''' empty string would become "00000", but pengecekan calls this only for non-empty text.
    ''' </summary>
    Public Function cekrtrw(ByVal nilai As String) As String
        Dim jumlah_kar As Integer
        jumlah_kar = Len(nilai)
        Do While jumlah_kar <= 4
            nilai = "0" & nilai
            jumlah_kar = jumlah_kar + 1
        Loop
        Return nilai
    End Function
End Class
