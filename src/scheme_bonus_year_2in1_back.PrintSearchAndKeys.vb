Partial Public Class scheme_bonus_year_2in1_back
    Inherits System.Windows.Forms.Form

    Private Sub cetak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cetak.Click
        Dim where_clause As String = ""
        limit_awal = 0
        limit_akhir = interval
        connect.conn.Close()
        ListView1.Clear()
        DataGrid_datafield()


        If ComboBox14.Text = "Bonus Number" Then
            commandsql_umum = "select * from scheme_bonus_year_2in1 where bonus_number like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by bonus_number,nomor asc "
            If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") = "done" Then
                where_clause = "{scheme_bonus_year_2in1.bonus_number} like '*" & Replace(TextBox33.Text, "'", "''") & "*' "
            End If
            commandsql_umumqount = "select count(*) from scheme_bonus_year_2in1 where bonus_number like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by bonus_number,nomor asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")

        ElseIf ComboBox14.Text = "Year" Then
            commandsql_umum = "select * from scheme_bonus_year_2in1 where year_awal_interval1 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or year_akhir_interval1 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or year_awal_interval2 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or year_akhir_interval2 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by bonus_number,nomor asc "
            If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") = "done" Then
                where_clause = "{scheme_bonus_year_2in1.year_awal_interval1} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {scheme_bonus_year_2in1.year_akhir_interval1} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {scheme_bonus_year_2in1.year_awal_interval2} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {scheme_bonus_year_2in1.year_akhir_interval2} like '*" & Replace(TextBox33.Text, "'", "''") & "*'"
            End If
            commandsql_umumqount = "select count(*) from scheme_bonus_year_2in1 where year_awal_interval1 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or year_akhir_interval1 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or year_awal_interval2 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or year_akhir_interval2 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by bonus_number,nomor asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")

        ElseIf ComboBox14.Text = "Month" Then
            commandsql_umum = "select * from scheme_bonus_year_2in1 where bulan_awal_interval1 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or bulan_akhir_interval1 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or bulan_awal_interval2 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or bulan_akhir_interval2 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by bonus_number,nomor asc "
            If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") = "done" Then
                where_clause = "{scheme_bonus_year_2in1.bulan_awal_interval1} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {scheme_bonus_year_2in1.bulan_akhir_interval1} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {scheme_bonus_year_2in1.bulan_awal_interval2} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {scheme_bonus_year_2in1.bulan_akhir_interval2} like '*" & Replace(TextBox33.Text, "'", "''") & "*'"
            End If
            commandsql_umumqount = "select count(*) from scheme_bonus_year_2in1 where bulan_awal_interval1 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or bulan_akhir_interval1 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or bulan_awal_interval2 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or bulan_akhir_interval2 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by bonus_number,nomor asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
        End If
        autorisasi_user()
        form_cetak.Tag = "Print Of Month Target 2 in 1" & "|" & App_Path() & "scheme_bonus_year_2in1_cetak.rpt" & "|" & where_clause & "|1"
        form_cetak.ShowDialog()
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
    Private Sub product_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        Dim new_sorting_column As ColumnHeader = ListView1.Columns(e.Column)
        Dim sort_order As System.Windows.Forms.SortOrder

        If m_SortingColumn Is Nothing Then
            sort_order = System.Windows.Forms.SortOrder.Ascending
        Else

            If new_sorting_column.Equals(m_SortingColumn) Then
                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = System.Windows.Forms.SortOrder.Descending
                Else
                    sort_order = System.Windows.Forms.SortOrder.Ascending
                End If
            Else
                sort_order = System.Windows.Forms.SortOrder.Ascending
            End If

            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If
        m_SortingColumn = new_sorting_column

        If sort_order = System.Windows.Forms.SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & _
                    m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & _
                    m_SortingColumn.Text
        End If
        Me.ListView1.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)
        Me.ListView1.Sort()
        ListView1.BackColor = Color.White
        For i As Integer = 0 To ListView1.Items.Count - 1
            If i Mod 2 = 0 Then
                ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items(i).BackColor = Color.White
            End If
        Next
    End Sub
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        If e.KeyChar = ChrW(13) Then
            Call cari_Click(Nothing, Nothing)
        End If
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox1.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox2.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            CheckBox1.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox3.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox4.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            CheckBox2.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox5.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            TextBox8.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox6.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            TextBox9.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox7.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            TextBox13.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox8.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            TextBox15.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox9.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            TextBox17.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox10.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If

    End Sub
End Class
