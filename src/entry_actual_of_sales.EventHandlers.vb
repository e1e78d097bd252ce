Imports MySql.Data.MySqlClient

Partial Public Class entry_actual_of_sales
    Inherits System.Windows.Forms.Form

    Dim item As ListViewItem
    Dim button As Byte
    Dim limit_awal As Integer
    Dim jumlah_record As Integer
    Dim interval As Integer = 100
    Dim commandsql_umum, commandsql_umumqount As String
    Dim kode_branc As String = Menu_Utama.ToolStripStatusLabel5.Tag

    ''' <summary>
    ''' "select" fills the list in the columns of DataGrid_datafield, "count" and "navigasi" read
    ''' the number of rows (navigasi also sets the pager), anything else just runs. @status is the
    ''' status filter of the toolbar, @cabang the user's branch prefix.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        execute_commandsql = "fail"
        conn.Close()
        If konek_database() = False Then Exit Function
        conn.Open()
        Dim cmd As New MySqlCommand(commandsql, conn)
        cmd.Parameters.AddWithValue("@status", ToolStripComboBox1.Tag)
        cmd.Parameters.AddWithValue("@cabang", kode_branc & "-%")
        cmd.Parameters.AddWithValue("@cari", "%" & TextBox33.Text & "%")
        Select Case jenis_query
            Case "select"
                ListView1.Items.Clear()
                Dim dr As MySqlDataReader = cmd.ExecuteReader
                Do While dr.Read
                    item = ListView1.Items.Add(dr.GetString("no_order"))
                    For Each kolom As String In {"customer_code", "deliveryman_code", "helper_code", "truck_number", "warehouse_code", "deli_date", "veri_date", "due_date", "no_spb", "no_ro", "no_rpf", "note", "dp", "status_actual_of_sales", "diskon", "nomor_sales_order"}
                        If kolom.EndsWith("_date") Then
                            ' 9998-12-31 is the code's "no date"
                            item.SubItems.Add(If(dr.GetDateTime(kolom).Year = 9998, "00/00/0000", Format(dr.GetDateTime(kolom), "dd/MM/yyyy")))
                        ElseIf kolom = "dp" Then
                            item.SubItems.Add(format_currency(dr.GetString(kolom)))
                        ElseIf kolom = "status_actual_of_sales" Then
                            item.SubItems.Add(CStr(Choose(Val(dr.GetString(kolom)) + 1, "Process", "Accept", "Reject", "Cancel")))
                        Else
                            item.SubItems.Add(dr.GetString(kolom))
                        End If
                    Next
                    item.Tag = dr.GetString("nomor_sales_order")
                    If item.Index Mod 2 = 0 Then item.BackColor = Color.FromArgb(223, 237, 254)
                Loop
                dr.Close()
                execute_commandsql = "done"
            Case "count", "navigasi"
                jumlah_record = cmd.ExecuteScalar
                execute_commandsql = Str(jumlah_record)
                If jenis_query = "navigasi" Then
                    ToolStripLabel4.Text = Math.Min(limit_awal + 1, jumlah_record) & " - " & Math.Min(limit_awal + interval, jumlah_record) & " dari " & jumlah_record
                    first1.Enabled = limit_awal > 0
                    previous1.Enabled = limit_awal > 0
                    next1.Enabled = limit_awal + interval < jumlah_record
                    last1.Enabled = next1.Enabled
                    execute_commandsql = "done"
                End If
            Case Else
                cmd.ExecuteNonQuery()
                execute_commandsql = "done"
        End Select
        cmd.Dispose()
        conn.Close()
    End Function

    Private Sub entry_actual_of_sales_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBox14.Text = "No order"
        ToolStripComboBox1.Text = "Process"
        button = 10
        entry_actual_of_sales_text_kosong()
        refreshall()
        entry_actual_of_sales_Active_True()
        autorisasi_user()
        Panel3.Visible = False
        logging("Open form of entry actual of sales")
    End Sub

    ''' <summary>
    ''' Page 1 of the orders with the status of the toolbar filter (Tag 4 is every status), of the
    ''' user's branch ("ADM" sees all); with kolom, those whose kolom holds the search text (@cari).
    ''' </summary>
    Public Function refreshall(Optional ByVal kolom As String = "")
        Dim hasil As String = " where (status_actual_of_sales = @status or @status = '4')"
        If kode_branc <> "ADM" Then hasil = hasil & " and nomor_sales_order like @cabang"
        If kolom <> "" Then hasil = hasil & " and " & kolom & " like @cari"
        ListView1.Clear()
        DataGrid_datafield()
        limit_awal = 0
        commandsql_umum = "select * from entry_actual_of_sales" & hasil & " order by due_date, no_order asc"
        commandsql_umumqount = "select count(*) from entry_actual_of_sales" & hasil
        If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") <> "done" Then Return False
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        Return True
    End Function

    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click, previous1.Click, next1.Click, last1.Click
        If sender Is first1 Then limit_awal = 0
        If sender Is previous1 Then limit_awal = Math.Max(0, limit_awal - interval)
        If sender Is next1 Then limit_awal = limit_awal + interval
        If sender Is last1 Then limit_awal = ((jumlah_record - 1) \ interval) * interval
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub refresh1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refresh1.Click
        refreshall()
        autorisasi_user()
    End Sub

    Private Sub proses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles proses.Click
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        ' Only orders still waiting for posting can be changed.
        If ListView1.SelectedItems(0).SubItems(14).Text <> "Process" Then
            MsgBox("Sorry, Access denied !!!")
            Exit Sub
        End If
        button = 2
        entry_actual_of_sales_Active_False()
        entry_actual_of_sales_datafield()
        Label13.Text = ListView1.SelectedItems(0).Text
        Dim hasil As String = customer_detail(ListView1.SelectedItems(0).SubItems(1).Text)
        Label18.Text = ListView1.SelectedItems(0).SubItems(1).Text & " / " & Split(hasil, "|")(1) & " / " & Split(hasil, "|")(2)
        ' Save reads the selected row, so the list stays locked until Save or Cancel.
        ListView1.Enabled = False
        ComboBox3.Focus()
    End Sub

    Private Sub simpan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles simpan.Click
        If button <> 2 Then Exit Sub
        If pengecekan() = False Then Exit Sub
        conn.Close()
        If konek_database() = False Then Exit Sub
        conn.Open()
        jalankan_sql("update entry_actual_of_sales set deliveryman_code = @k0, helper_code = @k1, truck_number = @k2, warehouse_code = @k3, deli_date = @k4, due_date = @k5, no_spb = @k6, no_ro = @k7, no_rpf = @k8, note = @k9 where nomor_sales_order = @k10", _
            ComboBox3.Text, ComboBox4.Text, ComboBox5.Text, ComboBox1.Text, If(DateTimePicker1.Checked, DateTimePicker1.Value.Date, #12/31/9998#), If(DateTimePicker2.Checked, DateTimePicker2.Value.Date, #12/31/9998#), _
            TextBox1.Text, TextBox2.Text, TextBox4.Text, TextBox3.Text, ListView1.SelectedItems(0).SubItems(16).Text)
        conn.Close()
        logging("edit data entry actual of sales [" & ListView1.SelectedItems(0).Text & "]")
        batal_Click(Nothing, Nothing)
    End Sub

    Private Sub batal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles batal.Click
        button = 10
        entry_actual_of_sales_text_kosong()
        entry_actual_of_sales_Active_True()
        ListView1.Enabled = True
        refreshall()
        autorisasi_user()
    End Sub

    Private Sub keluar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles keluar.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        pilih_kode("Master Deliveryman", "select deliveryman_code as `Deliveryman code`, deliveryman_name as `Deliveryman name` from deliveryman order by deliveryman_code", ComboBox3, Label2)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        pilih_kode("Master Helper", "select helper_code as `Helper code`, helper_name as `Helper name` from helper order by helper_code", ComboBox4, Label9)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        pilih_kode("Master Truck", "select truck_number as `Truck number`, concat(type_of_truck, ' / ', status) as `Truck` from truck order by truck_number", ComboBox5, Label10)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        pilih_kode("Master Warehouse", "select warehouse_code as `Warehouse code`, warehouse_name as `Warehouse name` from warehouse order by warehouse_code", ComboBox1, Label11)
    End Sub

    ''' <summary>
    ''' The product lines of the order in entry_actual_of_sales_item; its Tag is "edit|nomor|diskon".
    ''' </summary>
    Private Sub ButtonX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX2.Click, ToolStripButton1.Click
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        entry_actual_of_sales_item.Tag = "edit|" & ListView1.SelectedItems(0).Tag & "|" & ListView1.SelectedItems(0).SubItems(15).Text
        conn.Close()
        entry_actual_of_sales_item.ShowDialog()
    End Sub

    ''' <summary>
    ''' The status the list shows after Refresh: Process 0, Accept 1, Reject 2, Cancel 3, All 4.
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        ToolStripComboBox1.Tag = CStr(Math.Max(ToolStripComboBox1.SelectedIndex, 0) Mod 5)
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            TextBox3.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            simpan.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        Panel3.Visible = True
        ButtonX1.Visible = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Panel3.Visible = False
        ButtonX1.Visible = True
        TextBox33.Text = ""
    End Sub

    ''' <summary>
    ''' The column of the ComboBox14 search field, in the order of its items.
    ''' </summary>
    Function kolom_cari() As String
        Return Split("no_order deliveryman_code helper_code truck_number")(Math.Max(ComboBox14.SelectedIndex, 0))
    End Function

    Private Sub Cari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cari.Click
        refreshall(kolom_cari())
        autorisasi_user()
    End Sub

    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then Cari_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Prints the rows of the search, as report_actual_of_sales prints them: the Crystal formula of
    ''' the list's filter, summary or detail.
    ''' </summary>
    Private Sub cetak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cetak.Click
        Cari_Click(Nothing, Nothing)
        Dim rumus As String = "{entry_actual_of_sales." & kolom_cari() & "} like '*" & Replace(TextBox33.Text, "'", "''") & "*'"
        If ToolStripComboBox1.Tag <> "4" Then rumus = rumus & " and {entry_actual_of_sales.status_actual_of_sales} = '" & ToolStripComboBox1.Tag & "'"
        If kode_branc <> "ADM" Then rumus = rumus & " and {entry_actual_of_sales.nomor_sales_order} like '" & kode_branc & "-*'"
        Dim pilihan As New pilihan_cetak
        pilihan.RadioButton1.Text = "Not Show Detail"
        pilihan.RadioButton2.Text = "Show Detail"
        pilihan.ShowDialog()
        If pilihan.value = "" Then Exit Sub
        form_cetak.Tag = "Print Of Actual Of Sales|" & App_Path() & "entry_actual_of_sales_cetak" & If(pilihan.value = "2", "_detail", "") & ".rpt|" & rumus & "|4|" & Menu_Utama.StatusStrip.Tag & " " & Split(Menu_Utama.ToolStripStatusLabel5.Text, " : ")(1)
        form_cetak.ShowDialog()
    End Sub

End Class
