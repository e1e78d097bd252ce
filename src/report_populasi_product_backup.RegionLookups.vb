' Keeps four cascading region combo boxes in step: ComboBox8 is the province, ComboBox7 the
' kabupaten, ComboBox6 the kecamatan and ComboBox4 the desa, and each shows a name in Text while
' keeping its code in Tag. LostFocus handlers turn a typed name into a code by matching it against
' the master tables under the parent codes taken from the Tags. SelectedIndexChanged and LostFocus
' handlers then refill the next list down and clear the deeper levels. Button3 and Button4 open a
' list_data dialog for picking a kabupaten or kecamatan, and the backtick or tilde key calls the
' Button4 or Button5 click handler from the keyboard. Every query runs on the shared conn, which
' each block opens and closes itself, so conn cannot be left open between handlers.
Imports MySql.Data.MySqlClient

Partial Public Class report_populasi_product_backup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves the typed kabupaten name to its code within the province in ComboBox8.Tag; a name
    ''' that matches no row clears the kabupaten and both lower levels, so a mistyped name does not
    ''' keep an old code.
    ''' </summary>
    Private Sub ComboBox7_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.LostFocus
        ' An empty box is left alone, so clearing the text keeps the earlier Tag and child lists.
        If ComboBox7.Text = "" Then Exit Sub
        Dim sqlcommand As MySqlCommand
        Dim sqlstring As String
        Dim sqlreader As MySqlDataReader
        sqlstring = "select count(*) from master_kabupaten where nama_kabupaten = '" & MySqlHelper.EscapeString(ComboBox7.Text) & "' and kode_provinsi = '" & ComboBox8.Tag & "'"
        ' The count comes back from execute_commandsql as text, and Val turns it into a number, so
        ' zero rows or a non-numeric result both take the Else branch.
        If Val(execute_commandsql(sqlstring, "count", "")) <> 0 Then
            ' conn is opened only after execute_commandsql has returned and is closed again after
            ' the reader, because calling Open on a connection that is already open throws.
            conn.Open()
            sqlstring = "select *from master_kabupaten where nama_kabupaten = '" & MySqlHelper.EscapeString(ComboBox7.Text) & "' and kode_provinsi = '" & ComboBox8.Tag & "' limit 1"
            sqlcommand = New MySqlCommand(sqlstring, conn)
            sqlreader = sqlcommand.ExecuteReader
            ' With limit 1 the loop runs at most once, so Tag gets the code of the single matching
            ' row.
            While sqlreader.Read
                ComboBox7.Tag = sqlreader.GetString("kode_kabupaten")
            End While
            sqlreader.Close()
            sqlcommand.Dispose()
            conn.Close()
            ' A new kabupaten makes the old kecamatan invalid, so ComboBox6 is emptied and its Tag
            ' reset to "0" before it is refilled from the new code.
            ComboBox6.Items.Clear()
            ComboBox6.Text = ""
            ComboBox6.Tag = "0"
            sqlstring = "select count(*) from master_kecamatan where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "'"
            ' The kecamatan list is read only when the count is non-zero, so ComboBox6 stays empty
            ' for a kabupaten with no kecamatan rows.
            If Val(execute_commandsql(sqlstring, "count", "")) <> 0 Then
                conn.Open()
                sqlstring = "select *from master_kecamatan where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' order by nama_kecamatan asc"
                sqlcommand = New MySqlCommand(sqlstring, conn)
                sqlreader = sqlcommand.ExecuteReader
                While sqlreader.Read
                    ComboBox6.Items.Add(sqlreader.GetString("nama_kecamatan"))

                End While
                sqlreader.Close()
                sqlcommand.Dispose()
                conn.Close()
            End If
            ' The desa list is cleared but not refilled, because no kecamatan has been chosen yet;
            ' ComboBox6_LostFocus or ComboBox6_SelectedIndexChanged fills it later.
            ComboBox4.Items.Clear()
            ComboBox4.Text = ""
            ComboBox4.Tag = "0"

        Else
            ComboBox7.Text = ""
            ComboBox7.Tag = "0"
            ComboBox6.Items.Clear()
            ComboBox6.Text = ""
            ComboBox6.Tag = "0"
            ComboBox4.Items.Clear()
            ComboBox4.Text = ""
            ComboBox4.Tag = "0"
        End If
    End Sub

    ''' <summary>
    ''' Reloads the kecamatan list for the code already in ComboBox7.Tag, which this handler does
    ''' not change; that Tag is set by ComboBox7_LostFocus or by the Button3 picker.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        ComboBox6.Items.Clear()
        ComboBox6.Text = ""
        Dim sqlstring As String
        sqlstring = "select count(*) from master_kecamatan where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "'"
        If Val(execute_commandsql(sqlstring, "count", "")) <> 0 Then
            conn.Open()
            Dim sqlcommand As MySqlCommand
            Dim sqlreader As MySqlDataReader

            sqlstring = "select *from master_kecamatan where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' order by nama_kecamatan asc"
            sqlcommand = New MySqlCommand(sqlstring, conn)
            sqlreader = sqlcommand.ExecuteReader
            While sqlreader.Read
                ComboBox6.Items.Add(sqlreader.GetString("nama_kecamatan"))

            End While
            sqlreader.Close()
            sqlcommand.Dispose()
            conn.Close()

        End If
        ComboBox4.Items.Clear()
        ComboBox4.Text = ""

        ' Filters by whatever kecamatan code ComboBox6.Tag holds at this point, because this
        ' handler empties ComboBox6's text and items but leaves its Tag.
        sqlstring = "select count(*) from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "'"
        If Val(execute_commandsql(sqlstring, "count", "")) <> 0 Then
            conn.Open()
            Dim sqlcommand As MySqlCommand
            Dim sqlreader As MySqlDataReader

            sqlstring = "select *from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "' order by nama_desa asc"
            sqlcommand = New MySqlCommand(sqlstring, conn)
            sqlreader = sqlcommand.ExecuteReader
            While sqlreader.Read
                ComboBox4.Items.Add(sqlreader.GetString("nama_desa"))

            End While
            sqlreader.Close()
            sqlcommand.Dispose()
            conn.Close()

        End If
    End Sub


    ''' <summary>
    ''' Lists every kabupaten of the province in ComboBox8.Tag in a modal list_data dialog and
    ''' copies the chosen row back into ComboBox7.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Closing first lets the Open below succeed even if an earlier handler left conn open,
        ' since closing a connection that is already closed does nothing.
        conn.Close()
        Dim sqlcommand As MySqlCommand
        Dim sqlstring As String
        Dim sqlread As MySqlDataReader
        Dim i As Integer


        Dim list_form As New list_data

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
        ' The Tag repeats the width arguments passed to pengaturan1 for each column, in column
        ' order.
        list_form.ListView1.Tag = "15|35|15|35"

        conn.Open()
        sqlstring = "select *from master_kabupaten where kode_provinsi = '" & ComboBox8.Tag & "'"
        sqlcommand = New MySqlCommand(sqlstring, conn)
        sqlread = sqlcommand.ExecuteReader
        i = 0
        While sqlread.Read = True
            item = list_form.ListView1.Items.Add(sqlread.GetString("kode_provinsi"))
            ' Field 1 of province_detail1's "|"-separated result is shown as the province name.
            item.SubItems.Add(Split(province_detail1(sqlread.GetString("kode_provinsi")), "|")(1))
            item.SubItems.Add(sqlread.GetString("kode_kabupaten"))
            item.SubItems.Add(sqlread.GetString("nama_kabupaten"))
            item.Tag = sqlread.GetString("nomor")

            ' Items(i) is the row just added, because the list was cleared and i counts each added
            ' row, so this sets the same nomor already placed on item.
            list_form.ListView1.Items(i).Tag = sqlread.GetString("nomor")
            ' Rows alternate colours by index: rows 0 and 2 are light blue and row 1 is white.
            If (i Mod 2 = 0) Then
                list_form.ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                list_form.ListView1.Items(i).BackColor = Color.White
            End If
            i = i + 1
        End While
        sqlread.Close()
        sqlcommand.Dispose()
        conn.Close()

        ' The first row is preselected only when one exists, because Items(0) on an empty list
        ' would throw.
        If list_form.ListView1.Items.Count = 0 Then
        Else
            list_form.ListView1.Items(0).Selected = True
        End If
        list_form.ShowDialog()

        ' list_form.value is read after the dialog closes, and an empty value is treated as no choice. Its
        ' "|" fields follow the column order, so for "a|b|c|d" the Text becomes "d" and the Tag
        ' becomes "c".
        If list_form.value <> "" Then
            ComboBox7.Text = Split(list_form.value, "|")(3)
            ComboBox7.Tag = Split(list_form.value, "|")(2)
        End If

    End Sub




    ''' <summary>
    ''' Backtick or tilde opens the kecamatan picker instead of typing the character. Enter moves
    ''' focus to ComboBox4, which raises ComboBox6.LostFocus, so the typed name is resolved and the
    ''' desa list is loaded.
    ''' </summary>
    Private Sub ComboBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox6.KeyPress
        If e.KeyChar = "`"c OrElse e.KeyChar = "~"c Then
            Call Button4_Click(Nothing, Nothing)
            ' Assigning an empty string yields the null character, so the trigger key is not
            ' inserted into the text.
            e.KeyChar = ""
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox4.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Performs the same lookup as ComboBox7_LostFocus one level down: the name is matched under
    ''' both parent codes, and on a match the desa list is rebuilt from the new kecamatan code.
    ''' </summary>
    Private Sub ComboBox6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox6.LostFocus
        If ComboBox6.Text = "" Then Exit Sub
        Dim sqlcommand As MySqlCommand
        Dim sqlstring As String
        Dim sqlreader As MySqlDataReader
        ' Both parent codes are part of the match, so a name is accepted only under the kabupaten
        ' and province currently chosen.
        sqlstring = "select count(*) from master_kecamatan where kode_kabupaten = '" & ComboBox7.Tag & "' and kode_provinsi = '" & ComboBox8.Tag & "' and nama_kecamatan = '" & MySqlHelper.EscapeString(ComboBox6.Text) & "'"
        If Val(execute_commandsql(sqlstring, "count", "")) <> 0 Then
            conn.Open()
            sqlstring = "select *from master_kecamatan where kode_kabupaten = '" & ComboBox7.Tag & "' and kode_provinsi = '" & ComboBox8.Tag & "' and nama_kecamatan = '" & MySqlHelper.EscapeString(ComboBox6.Text) & "' limit 1"
            sqlcommand = New MySqlCommand(sqlstring, conn)
            sqlreader = sqlcommand.ExecuteReader
            While sqlreader.Read
                ComboBox6.Tag = sqlreader.GetString("kode_kecamatan")
            End While
            sqlreader.Close()
            sqlcommand.Dispose()
            conn.Close()
            ComboBox4.Items.Clear()
            ComboBox4.Text = ""
            sqlstring = "select count(*) from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "'"
            ' Desa rows are read only when the count is non-zero; otherwise ComboBox4 stays
            ' cleared.
            If Val(execute_commandsql(sqlstring, "count", "")) <> 0 Then
                conn.Open()
                sqlstring = "select *from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan= '" & ComboBox6.Tag & "' order by nama_desa asc"
                sqlcommand = New MySqlCommand(sqlstring, conn)
                sqlreader = sqlcommand.ExecuteReader
                While sqlreader.Read
                    ComboBox4.Items.Add(sqlreader.GetString("nama_desa"))

                End While
                sqlreader.Close()
                sqlcommand.Dispose()
                conn.Close()

            End If

        Else
            ' On no match the kecamatan is reset, but any desa list filled earlier is left as it
            ' was.
            ComboBox6.Text = ""
            ComboBox6.Tag = "0"
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the desa list from the three Tags as they stand when the selection changes;
    ''' ComboBox6.Tag itself is set only by ComboBox6_LostFocus or the Button4 picker.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        ComboBox4.Items.Clear()
        ComboBox4.Text = ""
        Dim sqlstring As String

        sqlstring = "select count(*) from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "'"
        If Val(execute_commandsql(sqlstring, "count", "")) <> 0 Then
            conn.Open()
            Dim sqlcommand As MySqlCommand
            Dim sqlreader As MySqlDataReader

            sqlstring = "select *from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "' order by nama_desa asc"
            sqlcommand = New MySqlCommand(sqlstring, conn)
            sqlreader = sqlcommand.ExecuteReader
            While sqlreader.Read
                ComboBox4.Items.Add(sqlreader.GetString("nama_desa"))

            End While
            sqlreader.Close()
            sqlcommand.Dispose()
            conn.Close()

        End If
    End Sub

    ''' <summary>
    ''' Follows the same picker pattern as Button3_Click, this time for kecamatan rows under both
    ''' parent codes, and adds the kabupaten name through kabupaten_detail1.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        conn.Close()
        Dim sqlcommand As MySqlCommand
        Dim sqlstring As String
        Dim sqlread As MySqlDataReader
        Dim i As Integer


        Dim list_form As New list_data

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
        sqlstring = "select *from master_kecamatan where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "'"
        sqlcommand = New MySqlCommand(sqlstring, conn)
        sqlread = sqlcommand.ExecuteReader
        i = 0
        While sqlread.Read = True
            item = list_form.ListView1.Items.Add(sqlread.GetString("kode_provinsi"))
            item.SubItems.Add(Split(province_detail1(sqlread.GetString("kode_provinsi")), "|")(1))
            item.SubItems.Add(sqlread.GetString("kode_kabupaten"))
            ' kabupaten_detail1 receives both codes, and field 1 of its "|"-separated result is
            ' shown as the kabupaten name.
            item.SubItems.Add(Split(kabupaten_detail1(sqlread.GetString("kode_provinsi"), sqlread.GetString("kode_kabupaten")), "|")(1))
            item.SubItems.Add(sqlread.GetString("kode_kecamatan"))
            item.SubItems.Add(sqlread.GetString("nama_kecamatan"))

            list_form.ListView1.Items(i).Tag = sqlread.GetString("nomor")
            If (i Mod 2 = 0) Then
                list_form.ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                list_form.ListView1.Items(i).BackColor = Color.White
            End If
            i = i + 1
        End While
        sqlread.Close()
        sqlcommand.Dispose()
        conn.Close()

        If list_form.ListView1.Items.Count = 0 Then
        Else
            list_form.ListView1.Items(0).Selected = True
        End If
        list_form.ShowDialog()

        ' Here value has six "|" fields, so "p|pn|k|kn|c|cn" gives Text "cn" and Tag "c";
        ' ComboBox7 and ComboBox8 are not changed.
        If list_form.value <> "" Then
            ComboBox6.Text = Split(list_form.value, "|")(5)
            ComboBox6.Tag = Split(list_form.value, "|")(4)
        End If

    End Sub

    ''' <summary>
    ''' Backtick or tilde calls Button5_Click and drops the character. Enter moves focus to
    ''' TextBox3, which raises ComboBox4.LostFocus so the desa code is resolved.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        If e.KeyChar = "`"c OrElse e.KeyChar = "~"c Then
            Call Button5_Click(Nothing, Nothing)
            e.KeyChar = ""
        ElseIf e.KeyChar = Chr(13) Then
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Resolves the typed desa name to kode_desa under all three parent codes; there is no lower
    ''' level to reload.
    ''' </summary>
    Private Sub ComboBox4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.LostFocus
        If ComboBox4.Text = "" Then Exit Sub
        Dim sqlcommand As MySqlCommand
        Dim sqlstring As String
        Dim sqlreader As MySqlDataReader

        sqlstring = "select count(*) from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "' and nama_desa = '" & MySqlHelper.EscapeString(ComboBox4.Text) & "'"
        If Val(execute_commandsql(sqlstring, "count", "")) <> 0 Then
            conn.Open()
            sqlstring = "select *from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "' and nama_desa = '" & MySqlHelper.EscapeString(ComboBox4.Text) & "' limit 1"
            sqlcommand = New MySqlCommand(sqlstring, conn)
            sqlreader = sqlcommand.ExecuteReader
            While sqlreader.Read
                ComboBox4.Tag = sqlreader.GetString("kode_desa")
            End While
            sqlreader.Close()
            sqlcommand.Dispose()
            conn.Close()

        Else
            ' Unlike the higher levels, an unmatched desa sets its Tag to "" rather than "0".
            ComboBox4.Text = ""
            ComboBox4.Tag = ""

        End If
    End Sub


    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
    End Sub

End Class
