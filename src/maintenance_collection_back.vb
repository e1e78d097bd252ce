' A data-entry form where the user picks a collector, customer, supervisors and provinces from
' combo boxes backed by MySQL tables. Each lookup follows one pattern: MouseDown fills the
' drop-down from the database, a "?" key or button opens a list_data or customer_list picker
' dialog, and LostFocus checks the typed code through a *_detail helper that returns a
' pipe-separated string led by a "1" status. The shared field prubahan_combo holds a combo's text
' from before the drop-down opened, so change handlers can clear the fields below it only when the
' value really changed. Every query runs on the shared conn, which each loader closes again when
' it finishes.
Imports MySql.Data.MySqlClient
Partial Public Class maintenance_collection_back
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Last row added to a picker's ListView; it is reused by every list-building loop and keeps no
    ''' meaning between calls.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' Text a combo held when its drop-down was opened, set by the MouseDown handlers of ComboBox5,
    ''' ComboBox8 and ComboBox13. Change handlers compare it with the current text, so picking the
    ''' same entry again leaves the dependent fields alone.
    ''' </summary>
    Dim prubahan_combo As String

    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Label155 As System.Windows.Forms.Label
    Friend WithEvents simpan As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents ComboBox17 As System.Windows.Forms.ComboBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents ComboBox16 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox15 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox13 As System.Windows.Forms.ComboBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents ComboBox12 As System.Windows.Forms.ComboBox

    Private Sub ComboBox5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.LostFocus
        Dim hasil2, stat As String
        ' The collector code is checked within the chosen province and district (read from the Tag
        ' of ComboBox1 and ComboBox2) and the supervisor and coordinator codes, so the same code
        ' is rejected when those filters differ.
        hasil2 = collector_detail(ComboBox5.Text, ComboBox1.Tag, ComboBox2.Tag, ComboBox3.Text, ComboBox4.Text)
        ' Field 0 is the status and field 1 is the collector name. A status other than "1" wipes
        ' the typed code, so the box never keeps an unknown collector.
        stat = Split(hasil2, "|")(0)
        If stat = "1" Then
            Label23.Text = Split(hasil2, "|")(1)
        Else
            ComboBox5.Text = ""
            Label23.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Refills the collector drop-down each time it is opened, so the list always follows the
    ''' current coordinator, supervisor, province and district.
    ''' </summary>
    Private Sub ComboBox5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox5.MouseDown
        Dim perintah As String
        Dim cmd As MySqlCommand
        ' Saved before the list is cleared, so ComboBox4_SelectedIndexChanged can later compare
        ' against the collector text the user had before opening this list.
        prubahan_combo = ComboBox5.Text
        Dim query As String

        ComboBox5.Items.Clear()
        ' The count pre-check builds its SQL by concatenation, so every value passes through
        ' MySqlHelper.EscapeString. Appending "" to a Tag turns an unset (Nothing) tag into an
        ' empty string, so the comparison matches nothing instead of failing.
        query = "select count(*) from operation_collector where  kode_coordinator = '" & MySqlHelper.EscapeString(ComboBox4.Text) & "' and kode_spv = '" & MySqlHelper.EscapeString(ComboBox3.Text) & "' and kode_provinsi = '" & MySqlHelper.EscapeString(ComboBox1.Tag & "") & "' and kode_kabupaten = '" & MySqlHelper.EscapeString(ComboBox2.Tag & "") & "'"


        ' Val turns the returned text into a number. Text that does not start with digits gives 0,
        ' which takes the empty-list branch, so no reader is opened.
        If Val(execute_commandsql(query, "count", "")) = 0 Then
            ComboBox5.Items.Clear()
        Else

            Dim dr As MySqlDataReader
            ' Opening a connection that is already open raises an error, so it is opened only when
            ' needed.
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If
            ' Uses the same four filters as the count above, this time as parameters. Results are
            ' ordered by code, so the drop-down lists codes in ascending order.
            perintah = "select *from operation_collector where kode_coordinator = @kode_coordinator and kode_spv = @kode_spv and kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten order by kode_collector asc"
            cmd = New MySqlCommand(perintah, conn)
            cmd.Parameters.AddWithValue("@kode_coordinator", ComboBox4.Text)
            cmd.Parameters.AddWithValue("@kode_spv", ComboBox3.Text)
            cmd.Parameters.AddWithValue("@kode_provinsi", ComboBox1.Tag & "")
            cmd.Parameters.AddWithValue("@kode_kabupaten", ComboBox2.Tag & "")
            ComboBox5.Items.Clear()
            dr = cmd.ExecuteReader()

            ' Only kode_collector goes into the list. The name is looked up later by the LostFocus
            ' handler.
            Do While dr.Read()
                ComboBox5.Items.Add(dr.GetString("kode_collector"))
            Loop
            dr.Close()
            cmd.Dispose()
            ' The reader, command and connection are all released here, so the next loader can
            ' open conn again.
            conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Left empty: choosing a collector changes nothing else until the box loses focus.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Shows every collector that matches the current filters in a modal list_data picker and
    ''' copies the chosen row back into ComboBox5 and Label23.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim perintah As String
        Dim cmd As MySqlCommand
        Dim i As Integer = 0
        ' The connection is closed first so the unconditional conn.Open below cannot fail on an
        ' already open connection.
        conn.Close()
        Dim list_data As New list_data
        With list_data
            .Text = "Master Collector"
            .Label155.Text = "List Of Data"

            .ListView1.Columns.Clear()
            .ListView1.View = View.Details
            .ListView1.GridLines = True
            .ListView1.Scrollable = True
            .ListView1.FullRowSelect = True

            ' The column widths come from pengaturan1 with 25 and 75. The same pair is stored in
            ' ListView1.Tag as "25|75" for the dialog's own use.
            .ListView1.Columns.Add("Collector code", pengaturan1(25), HorizontalAlignment.Left)
            .ListView1.Columns.Add("Collector name", pengaturan1(75), HorizontalAlignment.Left)
            .ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
            .ListView1.Items.Clear()
            .ListView1.Tag = "25|75"


            conn.Open()
            perintah = "select *from operation_collector where kode_spv = @kode_spv and kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten and kode_coordinator = @kode_coordinator "

            cmd = New MySqlCommand(perintah, conn)
            cmd.Parameters.AddWithValue("@kode_spv", ComboBox3.Text)
            cmd.Parameters.AddWithValue("@kode_provinsi", ComboBox1.Tag & "")
            cmd.Parameters.AddWithValue("@kode_kabupaten", ComboBox2.Tag & "")
            cmd.Parameters.AddWithValue("@kode_coordinator", ComboBox4.Text)
            Dim dr As MySqlDataReader
            dr = cmd.ExecuteReader

            While dr.Read()
                item = .ListView1.Items.Add(dr.GetString("kode_collector"))
                item.SubItems.Add(dr.GetString("nama_collector"))
                ' The first Tag assignment is replaced on the next line, so each row ends up
                ' tagged with its "nomor" column.
                item.Tag = dr.GetString(0)
                .ListView1.Items(i).Tag = dr.GetString("nomor")

                ' Even rows are light blue and odd rows white. For example, rows 0, 2 and 4 are
                ' shaded, and rows 1 and 3 are white.
                If i Mod 2 = 0 Then
                    .ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                Else
                    .ListView1.Items(i).BackColor = Color.White
                End If
                i = i + 1
            End While
            dr.Close()
            cmd.Dispose()
            conn.Close()
            If .ListView1.Items.Count = 0 Then
            Else
                ' With at least one row, the first row starts out selected. An empty list leaves
                ' nothing selected.
                .ListView1.Items(0).Selected = True
            End If
            .ShowDialog()
            ' An empty value means the dialog closed without a choice, so the form keeps its
            ' current entries. Otherwise field 0 is the code, and field 1 (the name) becomes both
            ' the Tag and the label.
            If .value <> "" Then
                ComboBox5.Text = Split(.value, "|")(0)
                ComboBox5.Tag = Split(.value, "|")(1)
                Label23.Text = Split(.value, "|")(1)
            End If
        End With
    End Sub

    ''' <summary>
    ''' A coordinator change makes the collector and customer entries below it stale, so they are
    ''' cleared. The comparison uses whatever text was last stored in prubahan_combo.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        If prubahan_combo <> ComboBox4.Text Then
            ComboBox5.Items.Clear()
            ComboBox5.Text = ""
            Label23.Text = ""
            ComboBox6.Items.Clear()
            ComboBox6.Text = ""
            Label17.Text = ""
            Label18.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' The "?" key opens the customer picker, Enter moves on to the save button, and a single quote
    ''' beeps. In both the "?" and quote cases the character is replaced instead of being typed.
    ''' </summary>
    Private Sub ComboBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox6.KeyPress
        If e.KeyChar = "?"c Then
            Button7_Click(Nothing, Nothing)
            e.KeyChar = ""
        ElseIf e.KeyChar = Chr(Keys.Enter) Then
            simpan.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Customer detail fields: 0 is the status, 1 and 2 are shown as "first/second" in Label17, 3
    ''' goes to Label18, and 5 is stored in the Tag. Any status other than "1" clears all four.
    ''' </summary>
    Private Sub ComboBox6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox6.LostFocus
        Dim hasil2, stat As String
        hasil2 = customer_detail(ComboBox6.Text)
        stat = Split(hasil2, "|")(0)
        If stat = "1" Then
            ComboBox6.Tag = Split(hasil2, "|")(5)
            Label17.Text = Split(hasil2, "|")(1) & "/" & Split(hasil2, "|")(2)
            Label18.Text = Split(hasil2, "|")(3)
        Else
            ComboBox6.Text = ""
            ComboBox6.Tag = ""
            Label17.Text = ""
            Label18.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Lists customer codes each time the drop-down opens. No other field filters the list.
    ''' </summary>
    Private Sub ComboBox6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox6.MouseDown
        ComboBox6.Items.Clear()
        Dim cmd As MySqlCommand
        Dim perintah As String

        Dim query As String
        ' count(*) always returns a single row, so "limit 1" does not change the total that is
        ' read back.
        query = "select count(*) from customer limit 1"


        If Val(execute_commandsql(query, "count", "")) = 0 Then
            ComboBox6.Items.Clear()
        Else


            Dim dr As MySqlDataReader
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If


            ' Only the first 50 customers by code are loaded. For example, with 200 customers,
            ' codes 51 to 200 in sort order are missing from the drop-down and can only be reached
            ' by typing them or through the picker.
            perintah = "select *from customer order by customer_code asc limit 50"
            cmd = New MySqlCommand(perintah, conn)
            dr = cmd.ExecuteReader()

            Do While dr.Read()
                ComboBox6.Items.Add(dr.GetString("customer_code"))
            Loop
            dr.Close()
            cmd.Dispose()
            conn.Close()
        End If
    End Sub
    ''' <summary>
    ''' Opens the customer_list dialog, tagged with this form's name and given the status label's
    ''' Tag from Menu_Utama, and copies back the chosen customer.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim customer_list As New customer_list
        With customer_list
            .Text = "Master Customer"
            .Tag = "maintenance_collection"
            .Label155.Tag = Menu_Utama.ToolStripStatusLabel5.Tag
            .ShowDialog()
            If .value <> "" Then
                ComboBox6.Text = Split(.value, "|")(0)
                ' Here the Tag receives field 1 of the dialog's value. The LostFocus path instead
                ' stores field 5 of customer_detail.
                ComboBox6.Tag = Split(.value, "|")(1)
                Label17.Text = Split(.value, "|")(1) & "/" & Split(.value, "|")(2)
                Label18.Text = Split(.value, "|")(3)
            End If
            ' The dialog is closed explicitly after ShowDialog returns, once its value has been
            ' read.
            .Close()
        End With
    End Sub

    ''' <summary>
    ''' Left empty: a supervisor change here triggers no reset.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Same key handling as the customer box: "?" opens the supervisor picker, Enter moves to
    ''' ComboBox8, and a single quote is refused with a beep.
    ''' </summary>
    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        If e.KeyChar = "?"c Then
            Button8_Click(Nothing, Nothing)
            e.KeyChar = ""
        ElseIf e.KeyChar = Chr(Keys.Enter) Then
            ComboBox8.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Checks the typed supervisor code through spv_detail. Field 1 is the name shown in Label19,
    ''' and an unknown code clears both the box and the label.
    ''' </summary>
    Private Sub ComboBox7_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.LostFocus
        Dim hasil2, stat As String
        hasil2 = spv_detail(ComboBox7.Text)
        stat = Split(hasil2, "|")(0)
        If stat = "1" Then
            Label19.Text = Split(hasil2, "|")(1)
        Else
            ComboBox7.Text = ""
            Label19.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Unlike the collector list, this does not set prubahan_combo, so opening it leaves the stored
    ''' comparison text unchanged.
    ''' </summary>
    Private Sub ComboBox7_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox7.MouseDown
        ComboBox7.Items.Clear()
        Dim perintah As String
        Dim cmd As MySqlCommand
        Dim query As String
        query = "select count(*) from operation_spv"


        If Val(execute_commandsql(query, "count", "")) = 0 Then
            ComboBox7.Items.Clear()
        Else

            Dim dr As MySqlDataReader
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If
            ' Sorted by spv_name but filled with spv_code, so the codes appear in name order
            ' rather than code order.
            perintah = "select *from operation_spv order by spv_name asc"
            cmd = New MySqlCommand(perintah, conn)
            dr = cmd.ExecuteReader()

            Do While dr.Read()
                ComboBox7.Items.Add(dr.GetString("spv_code"))
            Loop
            dr.Close()
            cmd.Dispose()
            conn.Close()
        End If
    End Sub


    ''' <summary>
    ''' Same picker flow as Button6_Click, listing all supervisors without any filter. The result
    ''' goes to ComboBox7 and Label19.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim perintah As String
        Dim cmd As MySqlCommand
        Dim i As Integer = 0
        conn.Close()
        Dim list_data As New list_data
        With list_data
            .Text = "Master Supervisor"
            .Label155.Text = "List Of Data"

            .ListView1.Columns.Clear()
            .ListView1.View = View.Details
            .ListView1.GridLines = True
            .ListView1.Scrollable = True
            .ListView1.FullRowSelect = True

            .ListView1.Columns.Add("SPV code", pengaturan1(25), HorizontalAlignment.Left)
            .ListView1.Columns.Add("SPV name", pengaturan1(75), HorizontalAlignment.Left)
            .ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
            .ListView1.Items.Clear()
            .ListView1.Tag = "25|75"

            conn.Open()
            ' No ORDER BY is given, so rows appear in whatever order the server returns them.
            perintah = "select *from operation_spv "

            cmd = New MySqlCommand(perintah, conn)
            Dim dr As MySqlDataReader
            dr = cmd.ExecuteReader

            While dr.Read()
                item = .ListView1.Items.Add(dr.GetString("spv_code"))
                item.SubItems.Add(dr.GetString("spv_name"))
                item.Tag = dr.GetString(0)
                .ListView1.Items(i).Tag = dr.GetString("nomor")

                If i Mod 2 = 0 Then
                    .ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                Else
                    .ListView1.Items(i).BackColor = Color.White
                End If
                i = i + 1
            End While
            dr.Close()
            cmd.Dispose()
            conn.Close()
            If .ListView1.Items.Count = 0 Then
            Else
                .ListView1.Items(0).Selected = True
            End If
            .ShowDialog()
            ' Field 0 of the chosen value becomes the code text, and field 1 (the name) fills both
            ' the Tag and Label19.
            If .value <> "" Then
                ComboBox7.Text = Split(.value, "|")(0)
                ComboBox7.Tag = Split(.value, "|")(1)
                Label19.Text = Split(.value, "|")(1)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Second supervisor entry. It mirrors ComboBox7, but Enter moves to ComboBox13 and "?" opens
    ''' Button13's picker.
    ''' </summary>
    Private Sub ComboBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox12.KeyPress
        If e.KeyChar = "?"c Then
            Button13_Click(Nothing, Nothing)
            e.KeyChar = ""
        ElseIf e.KeyChar = Chr(Keys.Enter) Then
            ComboBox13.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Same spv_detail check as ComboBox7, with the name shown in Label29.
    ''' </summary>
    Private Sub ComboBox12_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox12.LostFocus
        Dim hasil2, stat As String
        hasil2 = spv_detail(ComboBox12.Text)
        stat = Split(hasil2, "|")(0)
        If stat = "1" Then
            Label29.Text = Split(hasil2, "|")(1)
        Else
            ComboBox12.Text = ""
            Label29.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Loads the same supervisor code list as ComboBox7 into this second box.
    ''' </summary>
    Private Sub ComboBox12_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox12.MouseDown
        ComboBox12.Items.Clear()
        Dim perintah As String
        Dim cmd As MySqlCommand
        Dim query As String
        query = "select count(*) from operation_spv"


        If Val(execute_commandsql(query, "count", "")) = 0 Then
            ComboBox12.Items.Clear()
        Else

            Dim dr As MySqlDataReader
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If
            perintah = "select *from operation_spv order by spv_name asc"
            cmd = New MySqlCommand(perintah, conn)
            dr = cmd.ExecuteReader()

            Do While dr.Read()
                ComboBox12.Items.Add(dr.GetString("spv_code"))
            Loop
            dr.Close()
            cmd.Dispose()
            conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Copy of the supervisor picker that writes its result into ComboBox12 and Label29.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Dim perintah As String
        Dim cmd As MySqlCommand
        Dim i As Integer = 0
        conn.Close()
        Dim list_data As New list_data
        With list_data
            .Text = "Master Supervisor"
            .Label155.Text = "List Of Data"

            .ListView1.Columns.Clear()
            .ListView1.View = View.Details
            .ListView1.GridLines = True
            .ListView1.Scrollable = True
            .ListView1.FullRowSelect = True

            .ListView1.Columns.Add("SPV code", pengaturan1(25), HorizontalAlignment.Left)
            .ListView1.Columns.Add("SPV name", pengaturan1(75), HorizontalAlignment.Left)
            .ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
            .ListView1.Items.Clear()
            .ListView1.Tag = "25|75"

            conn.Open()
            perintah = "select *from operation_spv "

            cmd = New MySqlCommand(perintah, conn)
            Dim dr As MySqlDataReader
            dr = cmd.ExecuteReader

            While dr.Read()
                item = .ListView1.Items.Add(dr.GetString("spv_code"))
                item.SubItems.Add(dr.GetString("spv_name"))
                item.Tag = dr.GetString(0)
                .ListView1.Items(i).Tag = dr.GetString("nomor")

                If i Mod 2 = 0 Then
                    .ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                Else
                    .ListView1.Items(i).BackColor = Color.White
                End If
                i = i + 1
            End While
            dr.Close()
            cmd.Dispose()
            conn.Close()
            If .ListView1.Items.Count = 0 Then
            Else
                .ListView1.Items(0).Selected = True
            End If
            .ShowDialog()
            If .value <> "" Then
                ComboBox12.Text = Split(.value, "|")(0)
                ComboBox12.Tag = Split(.value, "|")(1)
                Label29.Text = Split(.value, "|")(1)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Province box: "?" opens the province picker and Enter moves on to ComboBox9.
    ''' </summary>
    Private Sub ComboBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox8.KeyPress
        If e.KeyChar = "?"c Then
            Button9_Click(Nothing, Nothing)
            e.KeyChar = ""
        ElseIf e.KeyChar = Chr(Keys.Enter) Then
            ComboBox9.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Resolves the province only when the text differs from the value saved at MouseDown. Field 1
    ''' of province_detail becomes the Tag. A failed lookup clears only the Tag and keeps the typed
    ''' text, unlike the supervisor and collector boxes.
    ''' </summary>
    Private Sub ComboBox8_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.LostFocus
        If prubahan_combo <> ComboBox8.Text Then
            Dim hasil2, stat As String
            hasil2 = province_detail(ComboBox8.Text)
            stat = Split(hasil2, "|")(0)
            If stat = "1" Then
                ComboBox8.Tag = Split(hasil2, "|")(1)
            Else
                ComboBox8.Tag = ""
            End If
        End If

    End Sub

    ''' <summary>
    ''' Saves the current province text before the list is rebuilt, so LostFocus and
    ''' SelectedIndexChanged can tell whether a different province was picked.
    ''' </summary>
    Private Sub ComboBox8_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox8.MouseDown
        prubahan_combo = ComboBox8.Text
        ComboBox8.Items.Clear()
        Dim perintah As String
        Dim cmd As MySqlCommand
        Dim query As String
        ' With an empty province table, the drop-down stays empty and no reader is opened.
        query = "select count(*) from master_provinsi"

        If Val(execute_commandsql(query, "count", "")) = 0 Then
            ComboBox8.Items.Clear()
        Else
            Dim dr As MySqlDataReader
            ' Opened only when closed, as in the other list loaders.
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If
            perintah = "select *from master_provinsi order by nama_provinsi asc"
            cmd = New MySqlCommand(perintah, conn)
            ComboBox8.Items.Clear()
            dr = cmd.ExecuteReader()
            Do While dr.Read()
                ' Province names, not codes, fill this list. The code reaches the Tag only through
                ' province_detail in LostFocus or through the picker.
                ComboBox8.Items.Add(dr.GetString("nama_provinsi"))
            Loop
            dr.Close()
            cmd.Dispose()
            conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' A new province makes everything below it stale, so ComboBox9 to ComboBox11 and their labels
    ''' are cleared. For example, if the box held "A" when opened and "B" is picked, the fields are
    ''' cleared; picking "A" again keeps them.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        If prubahan_combo <> ComboBox8.Text Then
            ComboBox9.Items.Clear()
            ComboBox9.Text = ""
            ComboBox10.Items.Clear()
            ComboBox10.Text = ""
            Label20.Text = ""
            ComboBox11.Items.Clear()
            ComboBox11.Text = ""
            Label21.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Province picker. Its columns show code then name, and the result is written back to
    ''' ComboBox8.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim perintah As String
        Dim cmd As MySqlCommand
        Dim i As Integer = 0
        conn.Close()
        Dim list_data As New list_data
        With list_data
            .Text = "Master Province"
            .Label155.Text = "List Of Data"

            .ListView1.Columns.Clear()
            .ListView1.View = View.Details
            .ListView1.GridLines = True
            .ListView1.Scrollable = True
            .ListView1.FullRowSelect = True

            .ListView1.Columns.Add("Province Code", pengaturan1(25), HorizontalAlignment.Left)
            .ListView1.Columns.Add("Province Name", pengaturan1(75), HorizontalAlignment.Left)
            .ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
            .ListView1.Items.Clear()
            .ListView1.Tag = "25|75"

            conn.Open()
            perintah = "select *from master_provinsi "

            cmd = New MySqlCommand(perintah, conn)
            Dim dr As MySqlDataReader
            dr = cmd.ExecuteReader

            While dr.Read()
                item = .ListView1.Items.Add(dr.GetString("kode_provinsi"))
                item.SubItems.Add(dr.GetString("nama_provinsi"))
                item.Tag = dr.GetString(0)
                .ListView1.Items(i).Tag = dr.GetString("nomor")

                If i Mod 2 = 0 Then
                    .ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                Else
                    .ListView1.Items(i).BackColor = Color.White
                End If
                i = i + 1
            End While
            dr.Close()
            cmd.Dispose()
            conn.Close()
            If .ListView1.Items.Count = 0 Then
            Else
                .ListView1.Items(0).Selected = True
            End If
            .ShowDialog()
            If .value <> "" Then
                ' The order is reversed from the other pickers: field 1 (the name) becomes the
                ' text and field 0 (the code) the Tag, matching how ComboBox8 shows names.
                ComboBox8.Text = Split(.value, "|")(1)
                ComboBox8.Tag = Split(.value, "|")(0)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Second province box: Enter skips to ComboBox15 and "?" opens Button14's picker.
    ''' </summary>
    Private Sub ComboBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox13.KeyPress
        If e.KeyChar = "?"c Then
            Button14_Click(Nothing, Nothing)
            e.KeyChar = ""
        ElseIf e.KeyChar = Chr(Keys.Enter) Then
            ComboBox15.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Same change-gated province_detail lookup as ComboBox8, which stores the code in this box's
    ''' Tag.
    ''' </summary>
    Private Sub ComboBox13_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox13.LostFocus
        If prubahan_combo <> ComboBox13.Text Then
            Dim hasil2, stat As String
            hasil2 = province_detail(ComboBox13.Text)
            stat = Split(hasil2, "|")(0)
            If stat = "1" Then
                ComboBox13.Tag = Split(hasil2, "|")(1)
            Else
                ComboBox13.Tag = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the text before reloading province names, which gives ComboBox13's change handlers
    ''' their comparison value.
    ''' </summary>
    Private Sub ComboBox13_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox13.MouseDown
        prubahan_combo = ComboBox13.Text
        ComboBox13.Items.Clear()
        Dim perintah As String
        Dim cmd As MySqlCommand
        Dim query As String
        query = "select count(*) from master_provinsi"

        If Val(execute_commandsql(query, "count", "")) = 0 Then
            ComboBox13.Items.Clear()
        Else
            Dim dr As MySqlDataReader
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If
            perintah = "select *from master_provinsi order by nama_provinsi asc"
            cmd = New MySqlCommand(perintah, conn)
            ComboBox13.Items.Clear()
            dr = cmd.ExecuteReader()
            Do While dr.Read()
                ComboBox13.Items.Add(dr.GetString("nama_provinsi"))
            Loop
            dr.Close()
            cmd.Dispose()
            conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' A changed province clears its dependents, ComboBox15 to ComboBox17 along with Label30 and
    ''' Label31. Re-picking the same province keeps them.
    ''' </summary>
    Private Sub ComboBox13_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox13.SelectedIndexChanged
        If prubahan_combo <> ComboBox13.Text Then
            ComboBox15.Items.Clear()
            ComboBox15.Text = ""
            ComboBox16.Items.Clear()
            ComboBox16.Text = ""
            Label30.Text = ""
            ComboBox17.Items.Clear()
            ComboBox17.Text = ""
            Label31.Text = ""

        End If
    End Sub

End Class
