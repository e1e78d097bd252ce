Imports MySql.Data.MySqlClient

Partial Public Class entry_post_verification_order
    Inherits System.Windows.Forms.Form

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        pilih_kode("Master SPV", "select spv_code as `SPV code`, spv_name as `SPV name` from operation_spv order by spv_code", ComboBox3, Label2)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        pilih_kode("Master Coordinator", "select kode_coordinator as `Coordinator code`, nama_coordinator as `Coordinator name` from operation_coordinator order by kode_coordinator", ComboBox4, Label9)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        pilih_kode("Master Verificator", "select kode_verificator as `Verificator code`, nama_verificator as `Verificator name` from operation_verificator order by kode_verificator", ComboBox5, Label10)
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        pilih_kode("Master Collector", "select kode_collector as `Collector code`, nama_collector as `Collector name` from operation_collector order by kode_collector", ComboBox6, Label11)
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        pilih_kode("Master Memo", "select memo_code as `Memo code`, description as `Description` from memo order by memo_code", ComboBox7, Label16)
    End Sub

    Private Sub ComboBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox6.KeyPress
        If e.KeyChar = "?"c Then
            Button7_Click(Nothing, Nothing)
            e.KeyChar = ""
        ElseIf e.KeyChar = Chr(Keys.Enter) Then
            DateTimePicker1.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        If e.KeyChar = "?"c Then
            Button8_Click(Nothing, Nothing)
            e.KeyChar = ""
        ElseIf e.KeyChar = Chr(Keys.Enter) Then
            TextBox1.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub ComboBox6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox6.LostFocus
        Dim hasil As String = collector_detail2(ComboBox6.Text)
        If Split(hasil, "|")(0) = "1" Then
            Label11.Text = Split(hasil, "|")(1)
        Else
            ComboBox6.Text = ""
            Label11.Text = ""
        End If
    End Sub

    Private Sub ComboBox7_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.LostFocus
        Dim hasil As String = memo_detail(ComboBox7.Text)
        If Split(hasil, "|")(0) = "1" Then
            Label16.Text = Split(hasil, "|")(1)
        Else
            ComboBox7.Text = ""
            Label16.Text = ""
        End If
    End Sub

    Private Sub ComboBox6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox6.MouseDown
        isi_combo(ComboBox6, "select kode_collector from operation_collector order by kode_collector")
    End Sub

    Private Sub ComboBox7_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox7.MouseDown
        isi_combo(ComboBox7, "select memo_code from memo order by memo_code")
    End Sub

    ''' <summary>
    ''' The drop-down list of a code combo: the first field of every row of sql.
    ''' </summary>
    Sub isi_combo(ByVal kotak As ComboBox, ByVal sql As String)
        kotak.Items.Clear()
        conn.Close()
        If konek_database() = False Then Exit Sub
        conn.Open()
        Dim cmd As New MySqlCommand(sql, conn)
        Dim dr As MySqlDataReader = cmd.ExecuteReader
        Do While dr.Read
            kotak.Items.Add(dr.GetString(0))
        Loop
        dr.Close()
        cmd.Dispose()
        conn.Close()
    End Sub

    Private Sub DateTimePicker1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            DateTimePicker2.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub DateTimePicker2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker2.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            ComboBox7.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' The due date follows the veri date: set or left empty with it, due_duration days later.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        DateTimePicker2.Checked = DateTimePicker1.Checked
        DateTimePicker2.Value = DateTimePicker1.Value.Date.AddDays(due_duration)
    End Sub

    ''' <summary>
    ''' A due date needs a veri date.
    ''' </summary>
    Private Sub DateTimePicker2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        If DateTimePicker2.Checked Then DateTimePicker1.Checked = True
    End Sub

    ''' <summary>
    ''' On leaving either date the due date is kept within what Save accepts: 1 to due_duration days
    ''' after the veri date.
    ''' </summary>
    Private Sub DateTimePicker1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.LostFocus, DateTimePicker2.LostFocus
        If DateTimePicker2.Value.Date > DateTimePicker1.Value.Date.AddDays(due_duration) Then DateTimePicker2.Value = DateTimePicker1.Value.Date.AddDays(due_duration)
        If DateTimePicker2.Value.Date < DateTimePicker1.Value.Date.AddDays(1) Then DateTimePicker2.Value = DateTimePicker1.Value.Date.AddDays(1)
    End Sub

    ''' <summary>
    ''' The status the list shows after Refresh: Process 0, Accept 1, Reject 2, Cancel 3, All 4.
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        ToolStripComboBox1.Tag = CStr(Math.Max(ToolStripComboBox1.SelectedIndex, 0) Mod 5)
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        entry_sales_order_detail.Tag = "edit|" & ListView1.SelectedItems(0).Tag
        conn.Close()
        entry_sales_order_detail.ShowDialog()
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
        Return Split("no_order spv_code coordinator_code verificator_code collector_code")(Math.Max(ComboBox14.SelectedIndex, 0))
    End Function

    Private Sub Cari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cari.Click
        refreshall(kolom_cari())
        autorisasi_user()
    End Sub

    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then Cari_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Prints the rows of the search, as report_post_verification_order prints them: the Crystal
    ''' formula of the list's filter, summary or detail.
    ''' </summary>
    Private Sub cetak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cetak.Click
        Cari_Click(Nothing, Nothing)
        Dim rumus As String = "{entry_post_verification_order." & kolom_cari() & "} like '*" & Replace(TextBox33.Text, "'", "''") & "*'"
        If ToolStripComboBox1.Tag <> "4" Then rumus = rumus & " and {entry_post_verification_order.status_post_verificator} = '" & ToolStripComboBox1.Tag & "'"
        If kode_branc <> "ADM" Then rumus = rumus & " and {entry_post_verification_order.nomor_sales_order} like '" & kode_branc & "-*'"
        Dim pilihan As New pilihan_cetak
        pilihan.RadioButton1.Text = "Not Show Detail"
        pilihan.RadioButton2.Text = "Show Detail"
        pilihan.ShowDialog()
        If pilihan.value = "" Then Exit Sub
        form_cetak.Tag = "Print Of Post Verification Order|" & App_Path() & "entry_post_verification_order_cetak" & If(pilihan.value = "2", "_detail", "") & ".rpt|" & rumus & "|4|" & Menu_Utama.StatusStrip.Tag & " " & Split(Menu_Utama.ToolStripStatusLabel5.Text, " : ")(1)
        form_cetak.ShowDialog()
    End Sub

End Class
