' Lets the user pick a province, kabupaten, kecamatan and desa in four linked combo boxes, each
' holding the display name in Text and its code in Tag. A value can be typed, chosen from the
' dropdown, or picked from a list_data dialog opened by a button or by typing '?'. Leaving a box
' resolves the typed name to its code through a count query and a lookup against the MySQL master
' tables. Each level filters on the codes held by the levels above it, so they must be filled in
' order, and a change at one level clears and reloads the levels below. All queries share the
' form's conn, which these handlers open and close around their own readers.
Imports MySql.Data.MySqlClient
Partial Public Class report_populasi_product
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns any value into text escaped for a quoted MySQL literal, so a name containing an
    ''' apostrophe cannot end the string early; a Tag that is Nothing becomes an empty string.
    ''' </summary>
    Private Function sql_text(ByVal value As Object) As String
        Return MySqlHelper.EscapeString(Convert.ToString(value))
    End Function

    ''' <summary>
    ''' Opens the province picker. It fills a list_data dialog with every master_provinsi row, shows
    ''' the dialog modally, and copies the chosen code and name into ComboBox8, whose Tag the
    ''' lower-level lookups filter on.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Closing first means the Open below won't throw if an earlier handler left the shared
        ' connection open.
        conn.Close()
        Dim cmd As MySqlCommand
        Dim sql As String
        Dim nomor As Integer
        Dim reader As MySqlDataReader
        Dim list_form As list_data
        list_form = New list_data()
        list_form.Text = "Master Province"
        list_form.Label155.Text = "List Of Data"
        list_form.ListView1.Columns.Clear()
        list_form.ListView1.View = View.Details
        list_form.ListView1.GridLines = True
        list_form.ListView1.Scrollable = True
        list_form.ListView1.FullRowSelect = True
        ' Column widths come from pengaturan1 with the numbers 25 and 75, and the same numbers are
        ' stored pipe-separated in ListView1.Tag below.
        list_form.ListView1.Columns.Add("Province Code", pengaturan1(25), HorizontalAlignment.Left)
        list_form.ListView1.Columns.Add("Province Name", pengaturan1(75), HorizontalAlignment.Left)
        list_form.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        list_form.ListView1.Items.Clear()
        list_form.ListView1.Tag = "25|75"
        conn.Open()
        sql = "select *from master_provinsi "
        cmd = New MySqlCommand(sql, conn)
        reader = cmd.ExecuteReader

        nomor = 0

        Do While reader.Read
            ' item is not declared in this method; it holds the row just added so that its
            ' subitems and Tag can be set.
            item = list_form.ListView1.Items.Add(reader.GetString("kode_provinsi"))
            item.SubItems.Add(reader.GetString("nama_provinsi"))
            item.Tag = reader.GetString(0)

            ' nomor counts the rows read so far, so Items(nomor) is the row just added, with index
            ' 0 for the first row.
            list_form.ListView1.Items(nomor).Tag = reader.GetString("nomor")

            ' Stripes the rows: even indexes get light blue and odd ones white, so rows 0 and 2
            ' are blue and row 1 is white.
            If (nomor Mod 2) = 0 Then
                list_form.ListView1.Items(nomor).BackColor = Color.FromArgb(223, 237, 254)
            Else
                list_form.ListView1.Items(nomor).BackColor = Color.White
            End If
            nomor = nomor + 1
        Loop

        reader.Close()
        cmd.Dispose()
        conn.Close()

        ' When there are rows, the first one is preselected so the dialog opens with a current
        ' choice; an empty table leaves nothing selected.
        If list_form.ListView1.Items.Count = 0 Then
        Else
            list_form.ListView1.Items(0).Selected = True
        End If

        list_form.ShowDialog()
        ' An empty value means no choice was returned, and ComboBox8 is left as it was. Otherwise
        ' field 0 of the pipe-separated value is read as the code and field 1 as the name, the
        ' same order as the two columns.
        If list_form.value = "" Then
        Else
            ComboBox8.Text = Split(list_form.value, "|")(1)
            ComboBox8.Tag = Split(list_form.value, "|")(0)
        End If
    End Sub

    ''' <summary>
    ''' Typing '?' (character 63) in the kabupaten box opens the kabupaten picker, and Enter moves
    ''' focus on to the kecamatan box.
    ''' </summary>
    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        If e.KeyChar = Chr(63) Then
            Button3_Click(Nothing, Nothing)
            ' Setting the key to character 0 swallows the '?' so it does not end up in the typed
            ' name.
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox6.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Resolves a typed kabupaten name to its code, matching only within the province in
    ''' ComboBox8.Tag. If the name has no match, this box and the kecamatan and desa boxes are
    ''' emptied and their Tags set to "0". If it matches, kode_kabupaten goes into the Tag and the
    ''' kecamatan list is reloaded. An empty box runs no query.
    ''' </summary>
    Private Sub ComboBox7_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.LostFocus
        If ComboBox7.Text = "" Then
        Else
            Dim sqlcount As String
            Dim sql As String
            Dim cmd As MySqlCommand
            Dim reader As MySqlDataReader
            sqlcount = "select count(*) from master_kabupaten where nama_kabupaten = '" & sql_text(ComboBox7.Text) & "' and kode_provinsi = '" & sql_text(ComboBox8.Tag) & "'"

            ' Val reads the leading number of the returned text, so an empty or non-numeric result
            ' counts as zero and takes the clearing branch.
            If Val(execute_commandsql(sqlcount, "count", "")) = 0 Then
                ComboBox7.Text = ""
                ComboBox7.Tag = "0"
                ComboBox6.Items.Clear()
                ComboBox6.Text = ""
                ComboBox6.Tag = "0"
                ComboBox4.Items.Clear()
                ComboBox4.Text = ""
                ComboBox4.Tag = "0"
            Else
                conn.Open()
                sql = "select *from master_kabupaten where nama_kabupaten = '" & sql_text(ComboBox7.Text) & "' and kode_provinsi = '" & sql_text(ComboBox8.Tag) & "' limit 1"
                cmd = New MySqlCommand(sql, conn)
                ' The query ends in limit 1, so this loop runs at most once and the Tag takes the
                ' first matching row.
                reader = cmd.ExecuteReader
                Do While reader.Read
                    ComboBox7.Tag = reader.GetString("kode_kabupaten")
                Loop
                reader.Close()
                cmd.Dispose()
                conn.Close()
                ' The kecamatan box is cleared before the reload, so a kecamatan from a different
                ' kabupaten cannot stay selected.
                ComboBox6.Items.Clear()
                ComboBox6.Text = ""
                ComboBox6.Tag = "0"

                sqlcount = "select count(*) from master_kecamatan where kode_provinsi = '" & sql_text(ComboBox8.Tag) & "' and kode_kabupaten = '" & sql_text(ComboBox7.Tag) & "'"
                ' When the count is zero, the list stays empty and no reader is opened.
                If Val(execute_commandsql(sqlcount, "count", "")) = 0 Then

                Else
                    conn.Open()
                    ' Names are added in nama_kecamatan order, which is the order the dropdown
                    ' shows them.
                    sql = "select *from master_kecamatan where kode_provinsi = '" & sql_text(ComboBox8.Tag) & "' and kode_kabupaten = '" & sql_text(ComboBox7.Tag) & "' order by nama_kecamatan asc"
                    cmd = New MySqlCommand(sql, conn)
                    reader = cmd.ExecuteReader
                    Do While reader.Read
                        ComboBox6.Items.Add(reader.GetString("nama_kecamatan"))
                    Loop
                    reader.Close()
                    cmd.Dispose()
                    conn.Close()
                End If
                ' The desa level is reset once the kabupaten resolves, since desa codes depend on
                ' the kecamatan that was just cleared.
                ComboBox4.Items.Clear()
                ComboBox4.Text = ""
                ComboBox4.Tag = "0"
            End If
        End If
    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        ' When the name matches, the lookup call already clears and refills ComboBox6 and resets
        ' ComboBox4, so the steps below repeat that work with the same Tags.
        ComboBox7_LostFocus(Nothing, Nothing)
        ' Picking from the dropdown clears the kecamatan field and rebuilds its list from the code
        ' of the picked kabupaten, looked up first by ComboBox7_LostFocus.
        ComboBox6.Items.Clear()
        ComboBox6.Text = ""
        ComboBox6.Tag = "0"

        Dim sqlcount As String
        Dim sql As String
        Dim cmd As MySqlCommand
        Dim reader As MySqlDataReader
        sqlcount = "select count(*) from master_kecamatan where kode_provinsi = '" & sql_text(ComboBox8.Tag) & "' and kode_kabupaten = '" & sql_text(ComboBox7.Tag) & "'"

        If Val(execute_commandsql(sqlcount, "count", "")) = 0 Then

        Else
            conn.Open()
            sql = "select *from master_kecamatan where kode_provinsi = '" & sql_text(ComboBox8.Tag) & "' and kode_kabupaten = '" & sql_text(ComboBox7.Tag) & "' order by nama_kecamatan asc"
            cmd = New MySqlCommand(sql, conn)
            reader = cmd.ExecuteReader
            Do While reader.Read
                ComboBox6.Items.Add(reader.GetString("nama_kecamatan"))
            Loop
            reader.Close()
            cmd.Dispose()
            conn.Close()
        End If
        ComboBox4.Items.Clear()
        ComboBox4.Text = ""

        sqlcount = "select count(*) from master_desa where kode_provinsi = '" & sql_text(ComboBox8.Tag) & "' and kode_kabupaten = '" & sql_text(ComboBox7.Tag) & "' and kode_kecamatan = '" & sql_text(ComboBox6.Tag) & "'"
        If Val(execute_commandsql(sqlcount, "count", "")) = 0 Then

        Else
            conn.Open()
            sql = "select *from master_desa where kode_provinsi = '" & sql_text(ComboBox8.Tag) & "' and kode_kabupaten = '" & sql_text(ComboBox7.Tag) & "' and kode_kecamatan = '" & sql_text(ComboBox6.Tag) & "' order by nama_desa asc"
            cmd = New MySqlCommand(sql, conn)
            reader = cmd.ExecuteReader
            Do While reader.Read
                ComboBox4.Items.Add(reader.GetString("nama_desa"))
            Loop
            reader.Close()
            cmd.Dispose()
            conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the kabupaten picker, which lists only the master_kabupaten rows whose kode_provinsi
    ''' equals ComboBox8.Tag.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        conn.Close()
        Dim cmd As MySqlCommand
        Dim sql As String
        Dim nomor As Integer
        Dim reader As MySqlDataReader
        Dim list_form As list_data
        list_form = New list_data()
        list_form.Text = "Master Kabupaten"
        list_form.Label155.Text = "List Of Data"
        list_form.ListView1.Columns.Clear()
        list_form.ListView1.View = View.Details
        list_form.ListView1.GridLines = True
        list_form.ListView1.Scrollable = True
        list_form.ListView1.FullRowSelect = True
        list_form.ListView1.Columns.Add("Province Code", pengaturan1(15), HorizontalAlignment.Left)
        list_form.ListView1.Columns.Add("Province Name", pengaturan1(35), HorizontalAlignment.Left)
        list_form.ListView1.Columns.Add("Kabupaten Code", pengaturan1(15), HorizontalAlignment.Left)
        list_form.ListView1.Columns.Add("Kabupaten Name", pengaturan1(35), HorizontalAlignment.Left)
        list_form.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        list_form.ListView1.Items.Clear()
        list_form.ListView1.Tag = "15|35|15|35"
        conn.Open()
        sql = "select *from master_kabupaten where kode_provinsi = '" & sql_text(ComboBox8.Tag) & "'"
        cmd = New MySqlCommand(sql, conn)
        reader = cmd.ExecuteReader

        nomor = 0

        Do While reader.Read
            item = list_form.ListView1.Items.Add(reader.GetString("kode_provinsi"))
            ' The province name column is field 1 of the pipe-separated text that province_detail1
            ' returns for the row's province code.
            item.SubItems.Add(Split(province_detail1(reader.GetString("kode_provinsi")), "|")(1))
            item.SubItems.Add(reader.GetString("kode_kabupaten"))
            item.SubItems.Add(reader.GetString("nama_kabupaten"))
            item.Tag = reader.GetString("nomor")

            list_form.ListView1.Items(nomor).Tag = reader.GetString("nomor")

            If (nomor Mod 2) = 0 Then
                list_form.ListView1.Items(nomor).BackColor = Color.FromArgb(223, 237, 254)
            Else
                list_form.ListView1.Items(nomor).BackColor = Color.White
            End If
            nomor = nomor + 1
        Loop

        reader.Close()
        cmd.Dispose()
        conn.Close()

        If list_form.ListView1.Items.Count = 0 Then
        Else
            list_form.ListView1.Items(0).Selected = True
        End If
        list_form.ShowDialog()
        If list_form.value = "" Then
        Else
            ' Fields 3 and 2 line up with the Kabupaten Name and Kabupaten Code columns, so only
            ' the kabupaten part of the chosen row is copied and ComboBox8 is not changed.
            ComboBox7.Text = Split(list_form.value, "|")(3)
            ComboBox7.Tag = Split(list_form.value, "|")(2)
        End If
    End Sub

    ''' <summary>
    ''' The kecamatan box uses the same key handling: '?' opens its picker and Enter moves focus to
    ''' the desa box.
    ''' </summary>
    Private Sub ComboBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox6.KeyPress
        If e.KeyChar = Chr(63) Then
            Button4_Click(Nothing, Nothing)
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox4.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Resolves a typed kecamatan name within the kabupaten and province codes in ComboBox7.Tag and
    ''' ComboBox8.Tag. If there is no match, only this box is emptied and its Tag set to "0", and
    ''' the desa list is left as it was. If there is a match, kode_kecamatan goes into the Tag and
    ''' the desa list is rebuilt for that code.
    ''' </summary>
    Private Sub ComboBox6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox6.LostFocus
        If ComboBox6.Text = "" Then
        Else
            Dim sqlcount As String
            Dim sql As String
            Dim cmd As MySqlCommand
            Dim reader As MySqlDataReader
            sqlcount = "select count(*) from master_kecamatan where kode_kabupaten = '" & sql_text(ComboBox7.Tag) & "' and kode_provinsi = '" & sql_text(ComboBox8.Tag) & "' and nama_kecamatan = '" & sql_text(ComboBox6.Text) & "'"

            If Val(execute_commandsql(sqlcount, "count", "")) = 0 Then
                ComboBox6.Text = ""
                ComboBox6.Tag = "0"
            Else
                conn.Open()
                sql = "select *from master_kecamatan where kode_kabupaten = '" & sql_text(ComboBox7.Tag) & "' and kode_provinsi = '" & sql_text(ComboBox8.Tag) & "' and nama_kecamatan = '" & sql_text(ComboBox6.Text) & "' limit 1"
                cmd = New MySqlCommand(sql, conn)
                reader = cmd.ExecuteReader
                Do While reader.Read
                    ComboBox6.Tag = reader.GetString("kode_kecamatan")
                Loop
                reader.Close()
                cmd.Dispose()
                conn.Close()

                ' Desa text and items are cleared only after the new kecamatan code is in the Tag,
                ' so the reload below filters on it and no name from the previous kecamatan
                ' remains.
                ComboBox4.Items.Clear()
                ComboBox4.Text = ""

                sqlcount = "select count(*) from master_desa where kode_provinsi = '" & sql_text(ComboBox8.Tag) & "' and kode_kabupaten = '" & sql_text(ComboBox7.Tag) & "' and kode_kecamatan = '" & sql_text(ComboBox6.Tag) & "'"
                ' All three codes must match for a desa row to be listed; when the count is zero,
                ' the list stays empty and no reader is opened.
                If Val(execute_commandsql(sqlcount, "count", "")) = 0 Then

                Else
                    conn.Open()
                    sql = "select *from master_desa where kode_provinsi = '" & sql_text(ComboBox8.Tag) & "' and kode_kabupaten = '" & sql_text(ComboBox7.Tag) & "' and kode_kecamatan= '" & sql_text(ComboBox6.Tag) & "' order by nama_desa asc"
                    cmd = New MySqlCommand(sql, conn)
                    reader = cmd.ExecuteReader
                    Do While reader.Read
                        ComboBox4.Items.Add(reader.GetString("nama_desa"))
                    Loop
                    reader.Close()
                    cmd.Dispose()
                    conn.Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The village list is rebuilt from the code of the picked kecamatan, looked up first by
    ''' ComboBox6_LostFocus, under the province and kabupaten Tags.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        ' When the name matches, the lookup call already clears and refills ComboBox4, so the
        ' steps below rebuild the same list from the Tag it set.
        ComboBox6_LostFocus(Nothing, Nothing)
        ComboBox4.Items.Clear()
        ComboBox4.Text = ""

        Dim sqlcount As String
        Dim sql As String
        Dim cmd As MySqlCommand
        Dim reader As MySqlDataReader
        sqlcount = "select count(*) from master_desa where kode_provinsi = '" & sql_text(ComboBox8.Tag) & "' and kode_kabupaten = '" & sql_text(ComboBox7.Tag) & "' and kode_kecamatan = '" & sql_text(ComboBox6.Tag) & "'"

        If Val(execute_commandsql(sqlcount, "count", "")) = 0 Then

        Else
            conn.Open()
            sql = "select *from master_desa where kode_provinsi = '" & sql_text(ComboBox8.Tag) & "' and kode_kabupaten = '" & sql_text(ComboBox7.Tag) & "' and kode_kecamatan = '" & sql_text(ComboBox6.Tag) & "' order by nama_desa asc"
            cmd = New MySqlCommand(sql, conn)
            reader = cmd.ExecuteReader
            Do While reader.Read
                ComboBox4.Items.Add(reader.GetString("nama_desa"))
            Loop
            reader.Close()
            cmd.Dispose()
            conn.Close()
        End If
    End Sub


    ''' <summary>
    ''' Opens the kecamatan picker, filtered on both codes above it, so a kabupaten must already be
    ''' resolved into ComboBox7.Tag for any rows to match.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        conn.Close()
        Dim cmd As MySqlCommand
        Dim sql As String
        Dim nomor As Integer
        Dim reader As MySqlDataReader
        Dim list_form As list_data
        list_form = New list_data()
        list_form.Text = "Master Kecamatan"
        list_form.Label155.Text = "List Of Data"
        list_form.ListView1.Columns.Clear()
        list_form.ListView1.View = View.Details
        list_form.ListView1.GridLines = True
        list_form.ListView1.Scrollable = True
        list_form.ListView1.FullRowSelect = True
        list_form.ListView1.Columns.Add("Province Code", pengaturan1(15), HorizontalAlignment.Left)
        list_form.ListView1.Columns.Add("Province Name", pengaturan1(20), HorizontalAlignment.Left)
        list_form.ListView1.Columns.Add("Kabupaten Code", pengaturan1(15), HorizontalAlignment.Left)
        list_form.ListView1.Columns.Add("Kabupaten Name", pengaturan1(20), HorizontalAlignment.Left)
        list_form.ListView1.Columns.Add("Kecamatan Code", pengaturan1(15), HorizontalAlignment.Left)
        list_form.ListView1.Columns.Add("Kecamatan Name", pengaturan1(15), HorizontalAlignment.Left)
        list_form.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        list_form.ListView1.Items.Clear()
        list_form.ListView1.Tag = "15|20|15|20|15|20"
        conn.Open()
        sql = "select *from master_kecamatan where kode_provinsi = '" & sql_text(ComboBox8.Tag) & "' and kode_kabupaten = '" & sql_text(ComboBox7.Tag) & "'"
        cmd = New MySqlCommand(sql, conn)
        reader = cmd.ExecuteReader

        nomor = 0

        Do While reader.Read
            item = list_form.ListView1.Items.Add(reader.GetString("kode_provinsi"))
            item.SubItems.Add(Split(province_detail1(reader.GetString("kode_provinsi")), "|")(1))
            item.SubItems.Add(reader.GetString("kode_kabupaten"))
            ' The kabupaten name is field 1 of kabupaten_detail1's pipe-separated result, which is
            ' looked up by the province and kabupaten codes together.
            item.SubItems.Add(Split(kabupaten_detail1(reader.GetString("kode_provinsi"), reader.GetString("kode_kabupaten")), "|")(1))
            item.SubItems.Add(reader.GetString("kode_kecamatan"))
            item.SubItems.Add(reader.GetString("nama_kecamatan"))

            ' Each row is tagged with its nomor column value, and the stripe colour follows the
            ' same even/odd rule as the other pickers.
            list_form.ListView1.Items(nomor).Tag = reader.GetString("nomor")

            If (nomor Mod 2) = 0 Then
                list_form.ListView1.Items(nomor).BackColor = Color.FromArgb(223, 237, 254)
            Else
                list_form.ListView1.Items(nomor).BackColor = Color.White
            End If
            nomor = nomor + 1
        Loop

        reader.Close()
        cmd.Dispose()
        conn.Close()

        If list_form.ListView1.Items.Count = 0 Then
        Else
            list_form.ListView1.Items(0).Selected = True
        End If
        list_form.ShowDialog()
        If list_form.value = "" Then
        Else
            ' Fields 5 and 4 line up with the Kecamatan Name and Kecamatan Code columns, and the
            ' province and kabupaten boxes are left unchanged.
            ComboBox6.Text = Split(list_form.value, "|")(5)
            ComboBox6.Tag = Split(list_form.value, "|")(4)
        End If
    End Sub

    ''' <summary>
    ''' In the desa box, '?' opens the desa picker through Button5_Click, and Enter moves focus to
    ''' TextBox3.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        If e.KeyChar = Chr(63) Then
            Button5_Click(Nothing, Nothing)
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Resolves a typed desa name under all three codes above it and stores kode_desa in the Tag.
    ''' This is the lowest level, so no list is reloaded.
    ''' </summary>
    Private Sub ComboBox4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.LostFocus
        If ComboBox4.Text = "" Then
        Else
            Dim sqlcount As String
            Dim sql As String
            Dim cmd As MySqlCommand
            Dim reader As MySqlDataReader
            sqlcount = "select count(*) from master_desa where kode_provinsi = '" & sql_text(ComboBox8.Tag) & "' and kode_kabupaten = '" & sql_text(ComboBox7.Tag) & "' and kode_kecamatan = '" & sql_text(ComboBox6.Tag) & "' and nama_desa = '" & sql_text(ComboBox4.Text) & "'"
            ' If there is no match, the text is cleared and the Tag is set to an empty string,
            ' unlike the "0" that the other levels use.
            If Val(execute_commandsql(sqlcount, "count", "")) = 0 Then
                ComboBox4.Text = ""
                ComboBox4.Tag = ""
            Else
                conn.Open()
                sql = "select *from master_desa where kode_provinsi = '" & sql_text(ComboBox8.Tag) & "' and kode_kabupaten = '" & sql_text(ComboBox7.Tag) & "' and kode_kecamatan = '" & sql_text(ComboBox6.Tag) & "' and nama_desa = '" & sql_text(ComboBox4.Text) & "' limit 1"
                cmd = New MySqlCommand(sql, conn)
                reader = cmd.ExecuteReader
                ' limit 1 again means this loop runs at most once.
                Do While reader.Read
                    ComboBox4.Tag = reader.GetString("kode_desa")
                Loop
                reader.Close()
                cmd.Dispose()
                conn.Close()
            End If
        End If
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

    End Sub

End Class
