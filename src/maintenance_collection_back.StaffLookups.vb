' Staff lookups for two parallel chains of fields on this form. The first chain is ComboBox7 for
' kode_spv, the Tags of ComboBox8 and ComboBox9 for kode_provinsi and kode_kabupaten, coordinator
' ComboBox10 and collector ComboBox11. The second is ComboBox12, the Tags of ComboBox13 and
' ComboBox15, coordinator ComboBox16 and collector ComboBox17. Each collector box is filled on
' mouse-down from operation_collector, checked through collector_detail on lost focus, and can be
' picked from a list_data dialog opened by a button or by Escape. Every handler opens and closes
' the shared connection conn itself, and each later box only finds rows once the earlier boxes in
' its chain are filled.
Imports MySql.Data.MySqlClient
Partial Public Class maintenance_collection_back
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label12 As System.Windows.Forms.Label

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        ' The shared connection is closed first so that the Open below never runs on a connection
        ' another handler left open, because opening an already open connection throws.
        conn.Close()
        Dim query As String
        Dim cmd As MySqlCommand
        Dim rd As MySqlDataReader
        Dim row As Integer

        Dim x_data As New list_data
        x_data.Text = "Master Coordinator"
        x_data.Label155.Text = "List Of Data"
        x_data.ListView1.Columns.Clear()
        x_data.ListView1.View = View.Details
        x_data.ListView1.GridLines = True
        x_data.ListView1.Scrollable = True
        x_data.ListView1.FullRowSelect = True
        ' Both column widths come from pengaturan1 applied to 25 and 75, and the list's Tag below
        ' repeats that pair as "25|75".
        x_data.ListView1.Columns.Add("Coordinator code", pengaturan1(25), HorizontalAlignment.Left)
        x_data.ListView1.Columns.Add("Coordinator name", pengaturan1(75), HorizontalAlignment.Left)
        x_data.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        x_data.ListView1.Items.Clear()
        x_data.ListView1.Tag = "25|75"

        conn.Open()
        ' Only coordinators that match the second chain's supervisor text and the province and
        ' district codes kept in the Tags of ComboBox13 and ComboBox15 are listed. The Tags go
        ' through Convert.ToString because Tag is typed Object.
        query = "select *from operation_coordinator where kode_spv = @kode_spv and kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten"
        cmd = New MySqlCommand(query, conn)
        cmd.Parameters.AddWithValue("@kode_spv", ComboBox12.Text)
        cmd.Parameters.AddWithValue("@kode_provinsi", Convert.ToString(ComboBox13.Tag))
        cmd.Parameters.AddWithValue("@kode_kabupaten", Convert.ToString(ComboBox15.Tag))
        rd = cmd.ExecuteReader

        row = 0
        Do While rd.Read
            ' row starts at 0 and rises in step with Items.Add, so Items(row) in the lines below
            ' is always the item just added.
            item = x_data.ListView1.Items.Add(rd.GetString("kode_coordinator"))
            item.SubItems.Add(rd.GetString("nama_coordinator"))
            item.Tag = rd.GetString(0)
            x_data.ListView1.Items(row).Tag = rd.GetString("nomor")
            ' Rows alternate backgrounds: even indexes 0, 2, 4 get the tinted colour and odd
            ' indexes get white.
            If row Mod 2 = 0 Then
                x_data.ListView1.Items(row).BackColor = Color.FromArgb(223, 237, 254)
            Else
                x_data.ListView1.Items(row).BackColor = Color.White
            End If
            row = row + 1
        Loop
        rd.Close()
        cmd.Dispose()
        conn.Close()
        ' When any rows came back, the first one is pre-selected so the dialog opens with a
        ' current row. With no rows, nothing is selected.
        If x_data.ListView1.Items.Count <> 0 Then
            x_data.ListView1.Items(0).Selected = True
        End If


        ' ShowDialog blocks until list_data closes. An empty value is treated as no choice, and
        ' any other value must contain at least one "|" because element (1) of the split is read.
        ' For example, "A|B" puts "A" in ComboBox16.Text and "B" in both ComboBox16.Tag and
        ' Label30.
        x_data.ShowDialog()
        If x_data.value <> "" Then
            ComboBox16.Text = Split(x_data.value, "|")(0)
            ComboBox16.Tag = Split(x_data.value, "|")(1)
            Label30.Text = Split(x_data.value, "|")(1)
        End If
    End Sub


    Private Sub ComboBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox11.KeyPress
        ' Escape opens the first chain's collector picker, and Nothing is passed for sender and
        ' args because Button12_Click reads neither. Enter jumps to the second chain's supervisor
        ' box. Character 39, the apostrophe, beeps and has its character replaced.
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            Button12_Click(Nothing, Nothing)
            e.KeyChar = ""
        ElseIf e.KeyChar = Convert.ToChar(Keys.Enter) Then
            ComboBox12.Focus()
        ElseIf e.KeyChar = Convert.ToChar(39) Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub ComboBox11_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox11.LostFocus
        Dim value As String
        ' collector_detail receives the collector code, then the first chain's province Tag,
        ' district Tag, supervisor and coordinator. Its result is split on "|": a flag of "1"
        ' keeps the entry and shows the second part, so "1|X" sets Label21 to "X". Any other flag
        ' blanks both the box and the label.
        value = collector_detail(ComboBox11.Text, ComboBox8.Tag, ComboBox9.Tag, ComboBox7.Text, ComboBox10.Text)
        If Split(value, "|")(0) = "1" Then
            Label21.Text = Split(value, "|")(1)
        Else
            ComboBox11.Text = ""
            Label21.Text = ""
        End If
    End Sub

    Private Sub ComboBox11_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox11.MouseDown
        prubahan_combo = ComboBox11.Text
        Dim cmd2 As MySqlCommand
        Dim rda As MySqlDataReader
        Dim query, pesan As String
        ComboBox11.Items.Clear()
        ' A count runs first. Because this query is built by concatenation rather than parameters,
        ' every value goes through MySqlHelper.EscapeString. A count of 0 leaves the list empty
        ' and skips the second query.
        query = "select count(*) from operation_collector where  kode_coordinator = '" & MySqlHelper.EscapeString(ComboBox10.Text) & "' and kode_spv = '" & MySqlHelper.EscapeString(ComboBox7.Text) & "' and kode_provinsi = '" & MySqlHelper.EscapeString(Convert.ToString(ComboBox8.Tag)) & "' and kode_kabupaten = '" & MySqlHelper.EscapeString(Convert.ToString(ComboBox9.Tag)) & "'"
        pesan = execute_commandsql(query, "count", "")
        ' pesan is a String compared with the number 0, so Visual Basic converts it to a number
        ' before comparing.
        If pesan = 0 Then
            ComboBox11.Items.Clear()
        Else
            ' This parses as (conn.State = ConnectionState.Open) = False, so Open is called only
            ' when the connection is not already open. The count above ran through
            ' execute_commandsql, so the state is checked rather than assumed.
            If conn.State = ConnectionState.Open = False Then
                conn.Open()
            End If
            ' The second query uses the same four filters as the count and adds codes in ascending
            ' kode_collector order.
            query = "select *from operation_collector where kode_coordinator = @kode_coordinator and kode_spv = @kode_spv and kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten order by kode_collector asc"
            cmd2 = New MySqlCommand(query, conn)
            cmd2.Parameters.AddWithValue("@kode_coordinator", ComboBox10.Text)
            cmd2.Parameters.AddWithValue("@kode_spv", ComboBox7.Text)
            cmd2.Parameters.AddWithValue("@kode_provinsi", Convert.ToString(ComboBox8.Tag))
            cmd2.Parameters.AddWithValue("@kode_kabupaten", Convert.ToString(ComboBox9.Tag))
            ComboBox11.Items.Clear()
            rda = cmd2.ExecuteReader()
            Do While rda.Read
                ComboBox11.Items.Add(rda.GetString("kode_collector"))
            Loop
            rda.Close()
            cmd2.Dispose()
            conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Collector picker for the first set, filtered by ComboBox7, the Tags of ComboBox8 and
    ''' ComboBox9, and coordinator ComboBox10. The choice goes to ComboBox11 and Label21.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        conn.Close()
        Dim query As String
        Dim cmd As MySqlCommand
        Dim rd As MySqlDataReader
        Dim row As Integer

        Dim x_data As New list_data
        x_data.Text = "Master Collector"
        x_data.Label155.Text = "List Of Data"
        x_data.ListView1.Columns.Clear()
        x_data.ListView1.View = View.Details
        x_data.ListView1.GridLines = True
        x_data.ListView1.Scrollable = True
        x_data.ListView1.FullRowSelect = True
        x_data.ListView1.Columns.Add("Collector code", pengaturan1(25), HorizontalAlignment.Left)
        x_data.ListView1.Columns.Add("Collector name", pengaturan1(75), HorizontalAlignment.Left)
        x_data.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        x_data.ListView1.Items.Clear()
        x_data.ListView1.Tag = "25|75"

        conn.Open()
        ' The filters are the same as in ComboBox11's mouse-down list, but this query has no order
        ' by and it also reads nama_collector for the second column.
        query = "select *from operation_collector where kode_spv = @kode_spv and kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten and kode_coordinator = @kode_coordinator "
        cmd = New MySqlCommand(query, conn)
        cmd.Parameters.AddWithValue("@kode_spv", ComboBox7.Text)
        cmd.Parameters.AddWithValue("@kode_provinsi", Convert.ToString(ComboBox8.Tag))
        cmd.Parameters.AddWithValue("@kode_kabupaten", Convert.ToString(ComboBox9.Tag))
        cmd.Parameters.AddWithValue("@kode_coordinator", ComboBox10.Text)
        rd = cmd.ExecuteReader

        row = 0
        Do While rd.Read
            item = x_data.ListView1.Items.Add(rd.GetString("kode_collector"))
            item.SubItems.Add(rd.GetString("nama_collector"))
            item.Tag = rd.GetString(0)
            x_data.ListView1.Items(row).Tag = rd.GetString("nomor")
            If row Mod 2 = 0 Then
                x_data.ListView1.Items(row).BackColor = Color.FromArgb(223, 237, 254)
            Else
                x_data.ListView1.Items(row).BackColor = Color.White
            End If
            row = row + 1
        Loop
        rd.Close()
        cmd.Dispose()
        conn.Close()
        If x_data.ListView1.Items.Count <> 0 Then
            x_data.ListView1.Items(0).Selected = True
        End If


        x_data.ShowDialog()
        If x_data.value <> "" Then
            ' The chosen code becomes the box text, and the second part of the value goes to both
            ' the Tag and Label21. This is the same label the lost-focus check fills.
            ComboBox11.Text = Split(x_data.value, "|")(0)
            ComboBox11.Tag = Split(x_data.value, "|")(1)
            Label21.Text = Split(x_data.value, "|")(1)
        End If
    End Sub

    Private Sub ComboBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox17.KeyPress
        ' The key handling matches ComboBox11, but Escape opens the second chain's collector
        ' picker and Enter moves focus to simpan, the step after the last lookup.
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            Button17_Click(Nothing, Nothing)
            e.KeyChar = ""
        ElseIf e.KeyChar = Convert.ToChar(Keys.Enter) Then
            simpan.Focus()
        ElseIf e.KeyChar = Convert.ToChar(39) Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub ComboBox17_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox17.LostFocus
        Dim value As String
        ' The check runs against the second chain: province and district come from the Tags of
        ' ComboBox13 and ComboBox15, the supervisor from ComboBox12 and the coordinator from
        ' ComboBox16.
        value = collector_detail(ComboBox17.Text, ComboBox13.Tag, ComboBox15.Tag, ComboBox12.Text, ComboBox16.Text)
        If Split(value, "|")(0) = "1" Then
            Label31.Text = Split(value, "|")(1)
        Else
            ComboBox17.Text = ""
            Label31.Text = ""
        End If
    End Sub

    Private Sub ComboBox17_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox17.MouseDown
        prubahan_combo = ComboBox17.Text
        Dim cmd2 As MySqlCommand
        Dim rda As MySqlDataReader
        Dim query, pesan As String
        ComboBox17.Items.Clear()
        ' This mirrors ComboBox11's mouse-down with the second chain's filters, so ComboBox17
        ' stays empty until ComboBox12, ComboBox13, ComboBox15 and ComboBox16 match at least one
        ' collector.
        query = "select count(*) from operation_collector where  kode_coordinator = '" & MySqlHelper.EscapeString(ComboBox16.Text) & "' and kode_spv = '" & MySqlHelper.EscapeString(ComboBox12.Text) & "' and kode_provinsi = '" & MySqlHelper.EscapeString(Convert.ToString(ComboBox13.Tag)) & "' and kode_kabupaten = '" & MySqlHelper.EscapeString(Convert.ToString(ComboBox15.Tag)) & "'"
        pesan = execute_commandsql(query, "count", "")
        If pesan = 0 Then
            ComboBox17.Items.Clear()
        Else
            If conn.State = ConnectionState.Open = False Then
                conn.Open()
            End If
            query = "select *from operation_collector where kode_coordinator = @kode_coordinator and kode_spv = @kode_spv and kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten order by kode_collector asc"
            cmd2 = New MySqlCommand(query, conn)
            cmd2.Parameters.AddWithValue("@kode_coordinator", ComboBox16.Text)
            cmd2.Parameters.AddWithValue("@kode_spv", ComboBox12.Text)
            cmd2.Parameters.AddWithValue("@kode_provinsi", Convert.ToString(ComboBox13.Tag))
            cmd2.Parameters.AddWithValue("@kode_kabupaten", Convert.ToString(ComboBox15.Tag))
            ComboBox17.Items.Clear()
            rda = cmd2.ExecuteReader()
            Do While rda.Read
                ComboBox17.Items.Add(rda.GetString("kode_collector"))
            Loop
            rda.Close()
            cmd2.Dispose()
            conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Collector picker for the second chain. It differs from Button12_Click only in reading
    ''' ComboBox12, the Tags of ComboBox13 and ComboBox15, and ComboBox16, and in writing the choice
    ''' to ComboBox17 and Label31.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        conn.Close()
        Dim query As String
        Dim cmd As MySqlCommand
        Dim rd As MySqlDataReader
        Dim row As Integer

        Dim x_data As New list_data
        x_data.Text = "Master Collector"
        x_data.Label155.Text = "List Of Data"
        x_data.ListView1.Columns.Clear()
        x_data.ListView1.View = View.Details
        x_data.ListView1.GridLines = True
        x_data.ListView1.Scrollable = True
        x_data.ListView1.FullRowSelect = True
        x_data.ListView1.Columns.Add("Collector code", pengaturan1(25), HorizontalAlignment.Left)
        x_data.ListView1.Columns.Add("Collector name", pengaturan1(75), HorizontalAlignment.Left)
        x_data.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        x_data.ListView1.Items.Clear()
        x_data.ListView1.Tag = "25|75"

        conn.Open()
        query = "select *from operation_collector where kode_spv = @kode_spv and kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten and kode_coordinator = @kode_coordinator "
        cmd = New MySqlCommand(query, conn)
        cmd.Parameters.AddWithValue("@kode_spv", ComboBox12.Text)
        cmd.Parameters.AddWithValue("@kode_provinsi", Convert.ToString(ComboBox13.Tag))
        cmd.Parameters.AddWithValue("@kode_kabupaten", Convert.ToString(ComboBox15.Tag))
        cmd.Parameters.AddWithValue("@kode_coordinator", ComboBox16.Text)
        rd = cmd.ExecuteReader

        row = 0
        Do While rd.Read
            item = x_data.ListView1.Items.Add(rd.GetString("kode_collector"))
            item.SubItems.Add(rd.GetString("nama_collector"))
            item.Tag = rd.GetString(0)
            x_data.ListView1.Items(row).Tag = rd.GetString("nomor")
            If row Mod 2 = 0 Then
                x_data.ListView1.Items(row).BackColor = Color.FromArgb(223, 237, 254)
            Else
                x_data.ListView1.Items(row).BackColor = Color.White
            End If
            row = row + 1
        Loop
        rd.Close()
        cmd.Dispose()
        conn.Close()
        If x_data.ListView1.Items.Count <> 0 Then
            x_data.ListView1.Items(0).Selected = True
        End If


        x_data.ShowDialog()
        If x_data.value <> "" Then
            ComboBox17.Text = Split(x_data.value, "|")(0)
            ComboBox17.Tag = Split(x_data.value, "|")(1)
            Label31.Text = Split(x_data.value, "|")(1)

        End If
    End Sub

    ''' <summary>
    ''' Clicking ComboBox3 refills it with every supervisor code, with no province or district
    ''' filter.
    ''' </summary>
    Private Sub ComboBox3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox3.MouseDown
        ' Unlike the collector boxes, this handler does not save the previous text in
        ' prubahan_combo before clearing the items.
        Dim cmd2 As MySqlCommand
        Dim rda As MySqlDataReader
        Dim query, pesan As String
        ComboBox3.Items.Clear()
        query = "select count(*) from operation_spv"
        pesan = execute_commandsql(query, "count", "")
        If pesan = 0 Then
            ComboBox3.Items.Clear()
        Else
            If conn.State = ConnectionState.Open = False Then
                conn.Open()
            End If
            ' The rows are sorted by spv_name but each added entry is the spv_code, so the codes
            ' appear in name order rather than in code order.
            query = "select *from operation_spv order by spv_name asc"
            cmd2 = New MySqlCommand(query, conn)
            rda = cmd2.ExecuteReader()
            Do While rda.Read
                ComboBox3.Items.Add(rda.GetString("spv_code"))
            Loop
            rda.Close()
            cmd2.Dispose()
            conn.Close()
        End If
    End Sub

    Private Sub TextBox33_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox33.TextChanged

    End Sub
End Class
