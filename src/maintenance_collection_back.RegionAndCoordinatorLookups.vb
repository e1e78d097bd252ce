' Lookup handlers for two parallel chains of pickers: province, kabupaten and coordinator. One
' chain uses ComboBox8, ComboBox9 and ComboBox10 with the supervisor code typed in ComboBox7. The
' other uses ComboBox13, ComboBox15 and ComboBox16 with ComboBox12. The province and kabupaten
' codes sit in their combo's Tag and filter the next level's queries, so the province must be
' resolved before kabupaten lists fill, and both before coordinator lists do. MouseDown fills a
' dropdown and records the prior text in the shared field prubahan_combo, which
' SelectedIndexChanged and LostFocus compare against to clear dependents or re-resolve codes.
' Typing ? or clicking a button opens a list_data dialog whose pipe-separated value is split back
' into the combo's Text and Tag.
Imports MySql.Data.MySqlClient

Partial Public Class maintenance_collection_back
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens a province picker over every master_provinsi row and writes the chosen row into
    ''' ComboBox13, the province combo of the second chain.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        ' Opening a connection that is already open throws, so it is closed first, and closed
        ' again once the list is read.
        conn.Close()
        Dim command1 As MySqlCommand
        Dim sql1 As String
        Dim hitung1 As Integer
        Dim reader1 As MySqlDataReader
        ' A fresh list_data dialog is built on each click, and its ListView is fully configured
        ' and filled before ShowDialog.
        Dim frm_list1 As New list_data
        frm_list1.Text = "Master Province"
        frm_list1.Label155.Text = "List Of Data"

        'clear listview
        frm_list1.ListView1.Columns.Clear()

        'groupview
        frm_list1.ListView1.View = View.Details
        frm_list1.ListView1.GridLines = True
        frm_list1.ListView1.Scrollable = True
        frm_list1.ListView1.FullRowSelect = True

        'header listview
        frm_list1.ListView1.Columns.Add("Province Code", pengaturan1(25), HorizontalAlignment.Left)
        ' Widths come from pengaturan1 given 25 and 75, the same numbers stored in the ListView
        ' Tag below.
        frm_list1.ListView1.Columns.Add("Province Name", pengaturan1(75), HorizontalAlignment.Left)
        'kolom
        frm_list1.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

        'clear
        frm_list1.ListView1.Items.Clear() 'clear
        ' Tag records the column percentages pipe-joined in column order, so two columns give two
        ' fields.
        frm_list1.ListView1.Tag = "25|75"

        conn.Open() 'start connection
        ' No WHERE or ORDER BY, so every province is listed in whatever order the server returns.
        sql1 = "select *from master_provinsi "
        command1 = New MySqlCommand(sql1, conn)
        reader1 = command1.ExecuteReader
        ' Items was cleared above, so hitung1 always equals the index of the row just added, and
        ' Items(hitung1) is that new row.
        hitung1 = 0 'mulai nomor data dari 0
        While reader1.Read 'menjalankan perintah query
            'menampilkan listview dengan value database
            item = frm_list1.ListView1.Items.Add(reader1.GetString("kode_provinsi")) 'yang dicari
            item.SubItems.Add(reader1.GetString("nama_provinsi"))
            item.Tag = reader1.GetString(0)
            ' This writes the Tag of the same item set on the previous statement, so the nomor
            ' column is what the row finally carries.
            frm_list1.ListView1.Items(hitung1).Tag = reader1.GetString("nomor")
            'warna bergantian
            If hitung1 Mod 2 = 0 Then frm_list1.ListView1.Items(hitung1).BackColor = Color.FromArgb(223, 237, 254) Else frm_list1.ListView1.Items(hitung1).BackColor = Color.White
            ' The counter drives the alternating colours: rows 0, 2 and 4 get the light blue, rows
            ' 1 and 3 white.
            hitung1 += 1
        End While
        ' The reader is closed before the connection, and the connection is left closed so the
        ' next lookup can open it.
        reader1.Close()
        command1.Dispose()
        conn.Close()

        'otomatis pilih index pertama
        If frm_list1.ListView1.Items.Count <> 0 Then frm_list1.ListView1.Items(0).Selected = True
        ' ShowDialog blocks until the list closes; an empty value afterwards means no row was
        ' taken and the combo is left as it was.
        frm_list1.ShowDialog()

        'hasil dari list 
        If frm_list1.value <> "" Then
            ' Split fields line up with the two columns added above: field 1, the name, goes to
            ' Text and field 0, the code, goes to Tag, which the ComboBox15 queries filter on.
            ComboBox13.Text = Split(frm_list1.value, "|")(1)
            ComboBox13.Tag = Split(frm_list1.value, "|")(0)
        End If
    End Sub

    ''' <summary>
    ''' ? opens the kabupaten list, Enter moves to the coordinator combo, and a single quote is
    ''' refused with a beep.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        If e.KeyChar = "?"c Then
            ' The handler never reads its sender or event arguments, so Nothing is passed for
            ' both.
            Button10_Click(Nothing, Nothing)
            ' Assigning an empty string to a Char gives character code zero, which replaces the
            ' typed question mark.
            e.KeyChar = ""
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox10.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Re-resolves the kabupaten code only when the text differs from the snapshot taken at
    ''' MouseDown.
    ''' </summary>
    Private Sub ComboBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.LostFocus
        If prubahan_combo <> ComboBox9.Text Then
            ' kabupaten_detail gets the province text, not its Tag, plus the kabupaten text; its
            ' result is read as flag|code, with flag 1 meaning a match.
            Dim hasil1 As String = kabupaten_detail(ComboBox8.Text, ComboBox9.Text)
            If Split(hasil1, "|")(0) = "1" Then
                ComboBox9.Tag = Split(hasil1, "|")(1)
            Else
                ' An unmatched name empties the Tag, so coordinator queries then filter on an
                ' empty kabupaten code rather than a stale one.
                ComboBox9.Tag = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refills the kabupaten dropdown for the province code in ComboBox8.Tag each time the combo is
    ''' clicked.
    ''' </summary>
    Private Sub ComboBox9_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox9.MouseDown
        ' Snapshot read by the LostFocus and SelectedIndexChanged handlers; one field serves every
        ' combo here, so it holds whichever combo was clicked last.
        prubahan_combo = ComboBox9.Text

        Dim command1 As MySqlCommand
        Dim sql1 As String
        Dim reader1 As MySqlDataReader
        ComboBox9.Items.Clear()

        Dim cek As String
        ' The count query is string-built with escaping, unlike the parameterised select that
        ' follows.
        cek = "select count(*) from master_kabupaten where kode_provinsi = '" & MySqlHelper.EscapeString(CStr(ComboBox8.Tag)) & "'"
        ' Val turns the count text into a number, so a zero, empty or non-numeric result leaves
        ' the dropdown empty and skips the select.
        If Val(execute_commandsql(cek, "count", "")) <> 0 Then
            ' Open is skipped when the connection is already open, since opening it again throws.
            If conn.State <> ConnectionState.Open Then
                conn.Open() 'start connection
            End If
            ' Names are sorted so the dropdown reads alphabetically; only nama_kabupaten is
            ' loaded, and the code is resolved later on LostFocus.
            sql1 = "select *from master_kabupaten where kode_provinsi = @kode_provinsi order by nama_kabupaten asc"
            command1 = New MySqlCommand(sql1, conn) 'membuat combobox 1
            command1.Parameters.AddWithValue("@kode_provinsi", CStr(ComboBox8.Tag))
            ComboBox9.Items.Clear()
            reader1 = command1.ExecuteReader() 'reader untuk combobox 1
            While reader1.Read()
                ComboBox9.Items.Add(reader1.GetString("nama_kabupaten"))
            End While
            reader1.Close()
            command1.Dispose()
            conn.Close()
        Else
            ComboBox9.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' A real change of kabupaten empties the coordinator combos and their labels, because those
    ''' values were chosen under the old kabupaten.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If prubahan_combo <> ComboBox9.Text Then
            ComboBox10.Items.Clear()
            ComboBox10.Text = ""
            Label20.Text = ""
            ComboBox11.Items.Clear()
            ComboBox11.Text = ""
            Label21.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Opens a kabupaten picker limited to the province code in ComboBox8.Tag and writes the choice
    ''' back into ComboBox9.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        conn.Close()
        Dim command1 As MySqlCommand
        Dim sql1 As String
        Dim hitung1 As Integer
        Dim reader1 As MySqlDataReader
        Dim frm_list1 As New list_data
        frm_list1.Text = "Master Kabupaten"
        frm_list1.Label155.Text = "List Of Data"

        'clear listview
        frm_list1.ListView1.Columns.Clear()

        'groupview
        frm_list1.ListView1.View = View.Details
        frm_list1.ListView1.GridLines = True
        frm_list1.ListView1.Scrollable = True
        frm_list1.ListView1.FullRowSelect = True

        'header listview
        frm_list1.ListView1.Columns.Add("Province Code", pengaturan1(15), HorizontalAlignment.Left)
        ' The four widths, 15, 35, 15 and 35, add up to 100 and match the Tag string below.
        frm_list1.ListView1.Columns.Add("Province Name", pengaturan1(35), HorizontalAlignment.Left)
        frm_list1.ListView1.Columns.Add("Kabupaten Code", pengaturan1(15), HorizontalAlignment.Left)
        frm_list1.ListView1.Columns.Add("Kabupaten Name", pengaturan1(35), HorizontalAlignment.Left)
        'kolom
        frm_list1.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

        'clear
        frm_list1.ListView1.Items.Clear() 'clear
        ' Four pipe-joined fields, one per column.
        frm_list1.ListView1.Tag = "15|35|15|35"

        conn.Open() 'start connection
        ' Filtered by province code only, with no ordering, unlike the dropdown query.
        sql1 = "select *from master_kabupaten where kode_provinsi = @kode_provinsi"
        command1 = New MySqlCommand(sql1, conn)
        command1.Parameters.AddWithValue("@kode_provinsi", CStr(ComboBox8.Tag))
        reader1 = command1.ExecuteReader
        hitung1 = 0 'mulai nomor data dari 0
        While reader1.Read 'menjalankan perintah query
            'menampilkan listview dengan value database
            item = frm_list1.ListView1.Items.Add(reader1.GetString("kode_provinsi")) 'yang dicari
            ' The province name is not in master_kabupaten, so province_detail1 is called once per
            ' row with the code, and field 1 of its pipe result is shown.
            item.SubItems.Add(Split(province_detail1(reader1.GetString("kode_provinsi")), "|")(1))
            item.SubItems.Add(reader1.GetString("kode_kabupaten"))
            item.SubItems.Add(reader1.GetString("nama_kabupaten"))
            ' Both statements store nomor on the same item.
            item.Tag = reader1.GetString("nomor")
            frm_list1.ListView1.Items(hitung1).Tag = reader1.GetString("nomor")
            'warna bergantian
            If hitung1 Mod 2 = 0 Then frm_list1.ListView1.Items(hitung1).BackColor = Color.FromArgb(223, 237, 254) Else frm_list1.ListView1.Items(hitung1).BackColor = Color.White
            hitung1 += 1
        End While
        reader1.Close()
        command1.Dispose()
        conn.Close()

        'otomatis pilih index pertama
        If frm_list1.ListView1.Items.Count <> 0 Then frm_list1.ListView1.Items(0).Selected = True
        frm_list1.ShowDialog()

        'hasil dari list 
        If frm_list1.value <> "" Then
            ' Fields follow the four columns, so field 3 is the kabupaten name for Text and field
            ' 2 its code for Tag; fields 0 and 1 are not used.
            ComboBox9.Text = Split(frm_list1.value, "|")(3)
            ComboBox9.Tag = Split(frm_list1.value, "|")(2)
        End If
    End Sub

    ''' <summary>
    ''' Same key handling as ComboBox9 for the second chain: ? opens the Button15 list and Enter
    ''' moves to ComboBox16.
    ''' </summary>
    Private Sub ComboBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox15.KeyPress
        If e.KeyChar = "?"c Then
            Button15_Click(Nothing, Nothing)
            ' The question mark is replaced by character code zero after the list closes.
            e.KeyChar = ""
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox16.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Resolves the second chain's kabupaten code from ComboBox13's text, leaving the Tag empty
    ''' when nothing matches.
    ''' </summary>
    Private Sub ComboBox15_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox15.LostFocus
        If prubahan_combo <> ComboBox15.Text Then
            Dim hasil1 As String = kabupaten_detail(ComboBox13.Text, ComboBox15.Text)
            If Split(hasil1, "|")(0) = "1" Then
                ComboBox15.Tag = Split(hasil1, "|")(1)
            Else
                ComboBox15.Tag = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refills the second chain's kabupaten dropdown for the code in ComboBox13.Tag, which Button14
    ''' sets.
    ''' </summary>
    Private Sub ComboBox15_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox15.MouseDown
        prubahan_combo = ComboBox15.Text

        Dim command1 As MySqlCommand
        Dim sql1 As String
        Dim reader1 As MySqlDataReader
        ComboBox15.Items.Clear()

        Dim cek As String
        ' A zero count skips the select and leaves the dropdown empty.
        cek = "select count(*) from master_kabupaten where kode_provinsi = '" & MySqlHelper.EscapeString(CStr(ComboBox13.Tag)) & "'"
        If Val(execute_commandsql(cek, "count", "")) <> 0 Then
            If conn.State <> ConnectionState.Open Then
                conn.Open() 'start connection
            End If
            sql1 = "select *from master_kabupaten where kode_provinsi = @kode_provinsi order by nama_kabupaten asc"
            command1 = New MySqlCommand(sql1, conn) 'membuat combobox 1
            command1.Parameters.AddWithValue("@kode_provinsi", CStr(ComboBox13.Tag))
            ' The second clear runs after the count check, just before reading.
            ComboBox15.Items.Clear()
            reader1 = command1.ExecuteReader() 'reader untuk combobox 1
            While reader1.Read()
                ComboBox15.Items.Add(reader1.GetString("nama_kabupaten"))
            End While
            reader1.Close()
            command1.Dispose()
            conn.Close()
        Else
            ComboBox15.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Clears the second chain's coordinator combos and labels when the kabupaten text differs from
    ''' the MouseDown snapshot.
    ''' </summary>
    Private Sub ComboBox15_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox15.SelectedIndexChanged
        If prubahan_combo <> ComboBox15.Text Then
            ComboBox16.Items.Clear()
            ComboBox16.Text = ""
            Label30.Text = ""
            ComboBox17.Items.Clear()
            ComboBox17.Text = ""
            Label31.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Kabupaten picker for the second chain, filtered by ComboBox13.Tag, with the same four
    ''' columns as Button10.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        conn.Close()
        Dim command1 As MySqlCommand
        Dim sql1 As String
        Dim hitung1 As Integer
        Dim reader1 As MySqlDataReader
        Dim frm_list1 As New list_data
        frm_list1.Text = "Master Kabupaten"
        frm_list1.Label155.Text = "List Of Data"

        'clear listview
        frm_list1.ListView1.Columns.Clear()

        'groupview
        frm_list1.ListView1.View = View.Details
        frm_list1.ListView1.GridLines = True
        frm_list1.ListView1.Scrollable = True
        frm_list1.ListView1.FullRowSelect = True

        'header listview
        frm_list1.ListView1.Columns.Add("Province Code", pengaturan1(15), HorizontalAlignment.Left)
        frm_list1.ListView1.Columns.Add("Province Name", pengaturan1(35), HorizontalAlignment.Left)
        frm_list1.ListView1.Columns.Add("Kabupaten Code", pengaturan1(15), HorizontalAlignment.Left)
        frm_list1.ListView1.Columns.Add("Kabupaten Name", pengaturan1(35), HorizontalAlignment.Left)
        'kolom
        frm_list1.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

        'clear
        frm_list1.ListView1.Items.Clear() 'clear
        frm_list1.ListView1.Tag = "15|35|15|35"

        conn.Open() 'start connection
        sql1 = "select *from master_kabupaten where kode_provinsi = @kode_provinsi"
        command1 = New MySqlCommand(sql1, conn)
        ' Empty or missing province codes are passed as CStr of the Tag, so the query then filters
        ' on that value as given.
        command1.Parameters.AddWithValue("@kode_provinsi", CStr(ComboBox13.Tag))
        reader1 = command1.ExecuteReader
        hitung1 = 0 'mulai nomor data dari 0
        While reader1.Read 'menjalankan perintah query
            'menampilkan listview dengan value database
            item = frm_list1.ListView1.Items.Add(reader1.GetString("kode_provinsi")) 'yang dicari
            ' The province name is fetched per row, as in the first chain.
            item.SubItems.Add(Split(province_detail1(reader1.GetString("kode_provinsi")), "|")(1))
            item.SubItems.Add(reader1.GetString("kode_kabupaten"))
            item.SubItems.Add(reader1.GetString("nama_kabupaten"))
            item.Tag = reader1.GetString("nomor")
            frm_list1.ListView1.Items(hitung1).Tag = reader1.GetString("nomor")
            'warna bergantian
            If hitung1 Mod 2 = 0 Then frm_list1.ListView1.Items(hitung1).BackColor = Color.FromArgb(223, 237, 254) Else frm_list1.ListView1.Items(hitung1).BackColor = Color.White
            hitung1 += 1
        End While
        reader1.Close()
        command1.Dispose()
        conn.Close()

        'otomatis pilih index pertama
        If frm_list1.ListView1.Items.Count <> 0 Then frm_list1.ListView1.Items(0).Selected = True
        frm_list1.ShowDialog()

        'hasil dari list 
        If frm_list1.value <> "" Then
            ' Field 3 becomes the kabupaten name and field 2 its code.
            ComboBox15.Text = Split(frm_list1.value, "|")(3)
            ComboBox15.Tag = Split(frm_list1.value, "|")(2)
        End If
    End Sub

    ''' <summary>
    ''' ? opens the coordinator list, Enter moves to ComboBox11, and a single quote is refused.
    ''' </summary>
    Private Sub ComboBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox10.KeyPress
        If e.KeyChar = "?"c Then
            ' Arguments are unused by Button11_Click.
            Button11_Click(Nothing, Nothing)
            e.KeyChar = ""
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox11.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Unlike the kabupaten handler, this runs on every focus loss with no snapshot comparison.
    ''' </summary>
    Private Sub ComboBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox10.LostFocus
        ' coordinator_detail is given the coordinator code, the province and kabupaten Tags, and
        ' the supervisor text; flag 1 means the four match one coordinator.
        Dim hasil1 As String = coordinator_detail(ComboBox10.Text, ComboBox8.Tag, ComboBox9.Tag, ComboBox7.Text)
        If Split(hasil1, "|")(0) = "1" Then
            Label20.Text = Split(hasil1, "|")(1)
        Else
            ' A code with no match for that supervisor, province and kabupaten is wiped along with
            ' its name label.
            ComboBox10.Text = ""
            Label20.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Lists coordinator codes that match all three filters: supervisor from ComboBox7, province
    ''' and kabupaten from the Tags.
    ''' </summary>
    Private Sub ComboBox10_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox10.MouseDown
        prubahan_combo = ComboBox10.Text

        Dim command1 As MySqlCommand
        Dim sql1 As String
        Dim reader1 As MySqlDataReader
        ComboBox10.Items.Clear()

        Dim cek As String
        ' All three values must match for the count to be non-zero; an empty Tag counts only rows
        ' with an empty code.
        cek = "select count(*) from operation_coordinator where kode_spv = '" & MySqlHelper.EscapeString(ComboBox7.Text) & "' and " & _
        "kode_provinsi = '" & MySqlHelper.EscapeString(CStr(ComboBox8.Tag)) & "' and kode_kabupaten = '" & MySqlHelper.EscapeString(CStr(ComboBox9.Tag)) & "'"
        If Val(execute_commandsql(cek, "count", "")) <> 0 Then
            If conn.State <> ConnectionState.Open Then
                conn.Open() 'start connection
            End If
            ' Sorted by coordinator code, the value shown in the dropdown.
            sql1 = "select *from operation_coordinator where kode_spv = @kode_spv and " & _
            "kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten order by kode_coordinator asc"
            command1 = New MySqlCommand(sql1, conn) 'membuat combobox 1
            command1.Parameters.AddWithValue("@kode_spv", ComboBox7.Text)
            command1.Parameters.AddWithValue("@kode_provinsi", CStr(ComboBox8.Tag))
            command1.Parameters.AddWithValue("@kode_kabupaten", CStr(ComboBox9.Tag))
            ComboBox10.Items.Clear()
            reader1 = command1.ExecuteReader() 'reader untuk combobox 1
            While reader1.Read()
                ' Only codes are loaded; Label20 receives the name later through LostFocus.
                ComboBox10.Items.Add(reader1.GetString("kode_coordinator"))
            End While
            reader1.Close()
            command1.Dispose()
            conn.Close()
        Else
            ComboBox10.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' A new coordinator clears ComboBox11 and Label21, which depend on it.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        If prubahan_combo <> ComboBox10.Text Then
            ComboBox11.Items.Clear()
            ComboBox11.Text = ""
            Label21.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Opens the coordinator picker under the same three filters and fills ComboBox10 and Label20.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        conn.Close()
        Dim command1 As MySqlCommand
        Dim sql1 As String
        Dim hitung1 As Integer
        Dim reader1 As MySqlDataReader
        Dim frm_list1 As New list_data
        frm_list1.Text = "Master Coordinator"
        frm_list1.Label155.Text = "List Of Data"

        'clear listview
        frm_list1.ListView1.Columns.Clear()

        'groupview
        frm_list1.ListView1.View = View.Details
        frm_list1.ListView1.GridLines = True
        frm_list1.ListView1.Scrollable = True
        frm_list1.ListView1.FullRowSelect = True

        'header listview
        frm_list1.ListView1.Columns.Add("Coordinator code", pengaturan1(25), HorizontalAlignment.Left)
        frm_list1.ListView1.Columns.Add("Coordinator name", pengaturan1(75), HorizontalAlignment.Left)
        frm_list1.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

        'clear
        frm_list1.ListView1.Items.Clear() 'clear
        ' Two columns at 25 and 75 percent.
        frm_list1.ListView1.Tag = "25|75"

        conn.Open() 'start connection
        ' Same filter as the dropdown but unordered.
        sql1 = "select *from operation_coordinator where kode_spv = @kode_spv and " & _
        "kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten"
        command1 = New MySqlCommand(sql1, conn)
        command1.Parameters.AddWithValue("@kode_spv", ComboBox7.Text)
        command1.Parameters.AddWithValue("@kode_provinsi", CStr(ComboBox8.Tag))
        command1.Parameters.AddWithValue("@kode_kabupaten", CStr(ComboBox9.Tag))
        reader1 = command1.ExecuteReader
        hitung1 = 0 'mulai nomor data dari 0
        While reader1.Read 'menjalankan perintah query
            'menampilkan listview dengan value database
            item = frm_list1.ListView1.Items.Add(reader1.GetString("kode_coordinator")) 'yang dicari
            item.SubItems.Add(reader1.GetString("nama_coordinator"))
            ' Overwritten on the next statement by nomor.
            item.Tag = reader1.GetString(0)
            frm_list1.ListView1.Items(hitung1).Tag = reader1.GetString("nomor")
            'warna bergantian
            If hitung1 Mod 2 = 0 Then frm_list1.ListView1.Items(hitung1).BackColor = Color.FromArgb(223, 237, 254) Else frm_list1.ListView1.Items(hitung1).BackColor = Color.White
            hitung1 += 1
        End While
        reader1.Close()
        command1.Dispose()
        conn.Close()

        'otomatis pilih index pertama
        If frm_list1.ListView1.Items.Count <> 0 Then frm_list1.ListView1.Items(0).Selected = True
        frm_list1.ShowDialog()

        'hasil dari list 
        If frm_list1.value <> "" Then
            ' Here field 0, the code, goes to Text, while field 1, the name, goes to both Tag and
            ' Label20, so this Tag holds a name rather than a code.
            ComboBox10.Text = Split(frm_list1.value, "|")(0)
            ComboBox10.Tag = Split(frm_list1.value, "|")(1)
            Label20.Text = Split(frm_list1.value, "|")(1)
        End If
    End Sub

    ''' <summary>
    ''' Second-chain coordinator keys: ? opens the Button16 list and Enter moves to ComboBox17.
    ''' </summary>
    Private Sub ComboBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox16.KeyPress
        If e.KeyChar = "?"c Then
            Button16_Click(Nothing, Nothing)
            e.KeyChar = ""
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox17.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Validates the second chain's coordinator against ComboBox13 and ComboBox15 Tags and
    ''' supervisor ComboBox12, clearing text and Label30 on failure.
    ''' </summary>
    Private Sub ComboBox16_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox16.LostFocus
        Dim hasil1 As String = coordinator_detail(ComboBox16.Text, ComboBox13.Tag, ComboBox15.Tag, ComboBox12.Text)
        If Split(hasil1, "|")(0) = "1" Then
            Label30.Text = Split(hasil1, "|")(1)
        Else
            ComboBox16.Text = ""
            Label30.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Refills the second chain's coordinator codes using ComboBox12 as supervisor and the province
    ''' and kabupaten Tags.
    ''' </summary>
    Private Sub ComboBox16_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox16.MouseDown
        prubahan_combo = ComboBox16.Text

        Dim command1 As MySqlCommand
        Dim sql1 As String
        Dim reader1 As MySqlDataReader
        ComboBox16.Items.Clear()

        Dim cek As String
        ' A zero or non-numeric count leaves the dropdown empty.
        cek = "select count(*) from operation_coordinator where kode_spv = '" & MySqlHelper.EscapeString(ComboBox12.Text) & "' and " & _
        "kode_provinsi = '" & MySqlHelper.EscapeString(CStr(ComboBox13.Tag)) & "' and kode_kabupaten = '" & MySqlHelper.EscapeString(CStr(ComboBox15.Tag)) & "'"
        If Val(execute_commandsql(cek, "count", "")) <> 0 Then
            If conn.State <> ConnectionState.Open Then
                conn.Open() 'start connection
            End If
            sql1 = "select *from operation_coordinator where kode_spv = @kode_spv and " & _
            "kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten order by kode_coordinator asc"
            command1 = New MySqlCommand(sql1, conn) 'membuat combobox 1
            command1.Parameters.AddWithValue("@kode_spv", ComboBox12.Text)
            command1.Parameters.AddWithValue("@kode_provinsi", CStr(ComboBox13.Tag))
            command1.Parameters.AddWithValue("@kode_kabupaten", CStr(ComboBox15.Tag))
            ' Cleared again just before the reader fills it.
            ComboBox16.Items.Clear()
            reader1 = command1.ExecuteReader() 'reader untuk combobox 1
            While reader1.Read()
                ComboBox16.Items.Add(reader1.GetString("kode_coordinator"))
            End While
            reader1.Close()
            command1.Dispose()
            conn.Close()
        Else
            ComboBox16.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' A changed coordinator empties ComboBox17 and Label31.
    ''' </summary>
    Private Sub ComboBox16_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox16.SelectedIndexChanged
        If prubahan_combo <> ComboBox16.Text Then
            ComboBox17.Items.Clear()
            ComboBox17.Text = ""
            Label31.Text = ""
        End If
    End Sub
    'end of agent
End Class
