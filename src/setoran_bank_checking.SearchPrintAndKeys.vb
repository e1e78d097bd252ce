Imports MySql.Data.MySqlClient
Partial Public Class setoran_bank_checking
    Inherits System.Windows.Forms.Form

    Private Sub cari_Click(sender As Object, e As EventArgs) Handles Cari.Click
        Dim sqlcmd As String
        Dim where_all_status As String = ""
        Dim where_all_status_print As String = ""
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        Call DataGrid_datafield()
        If ToolStripComboBox1.Tag <> 4 Then
            where_all_status = " and status = '" & ToolStripComboBox1.Tag & "' "
        End If

        'tampilkan semua deposit
        Select Case ComboBox14.Text
            Case "Account Bank"
                If kode_branc = "ADM" Then
                    commandsql_umum = "select * from setoran_bank_checking where nomor_rekening like '%" & Replace(Replace(TextBox33.Text, "\", "\\"), "'", "''") & "%' " & where_all_status & " order by cabang,nomor_urut_setoran asc "
                Else
                    commandsql_umum = "select * from setoran_bank_checking where nomor_rekening like '%" & Replace(Replace(TextBox33.Text, "\", "\\"), "'", "''") & "%' and nomor like '" & kode_branc & "-%' " & where_all_status & " order by cabang,nomor_urut_setoran asc "
                End If


                sqlcmd = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(sqlcmd, "select", "") = "done" Then
                End If

                If kode_branc = "ADM" Then
                    commandsql_umumqount = "select count(*) from setoran_bank_checking where nomor_rekening like '%" & Replace(Replace(TextBox33.Text, "\", "\\"), "'", "''") & "%' " & where_all_status & " order by cabang,nomor_urut_setoran asc "
                Else
                    commandsql_umumqount = "select count(*) from setoran_bank_checking where nomor_rekening like '%" & Replace(Replace(TextBox33.Text, "\", "\\"), "'", "''") & "%' and nomor like '" & kode_branc & "-%' " & where_all_status & " order by cabang,nomor_urut_setoran asc "
                End If
                execute_commandsql(commandsql_umumqount, "navigasi", "")


            Case "Deposit Number"

                If kode_branc = "ADM" Then
                    commandsql_umum = "select * from setoran_bank_checking where nomor_urut_setoran like '%" & Replace(Replace(TextBox33.Text, "\", "\\"), "'", "''") & "%' " & where_all_status & " order by cabang,nomor_urut_setoran asc "
                Else
                    commandsql_umum = "select * from setoran_bank_checking where nomor_urut_setoran like '%" & Replace(Replace(TextBox33.Text, "\", "\\"), "'", "''") & "%' and nomor like '" & kode_branc & "-%' " & where_all_status & " order by cabang,nomor_urut_setoran asc "
                End If

                sqlcmd = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(sqlcmd, "select", "") = "done" Then


                End If

                If kode_branc = "ADM" Then
                    commandsql_umumqount = "select count(*) from setoran_bank_checking where nomor_urut_setoran like '%" & Replace(Replace(TextBox33.Text, "\", "\\"), "'", "''") & "%' " & where_all_status & " order by cabang,nomor_urut_setoran asc "
                Else
                    commandsql_umumqount = "select count(*) from setoran_bank_checking where nomor_urut_setoran like '%" & Replace(Replace(TextBox33.Text, "\", "\\"), "'", "''") & "%' and nomor like '" & kode_branc & "-%' " & where_all_status & " order by cabang,nomor_urut_setoran asc "
                End If
                execute_commandsql(commandsql_umumqount, "navigasi", "")

        End Select
        Call autorisasi_user()
    End Sub
    Private Sub cetak_Click(sender As Object, e As EventArgs) Handles cetak.Click
        Dim sqlcmd As String

        Dim where_all_status As String = ""
        Dim where_all_status_print As String = ""
        Dim where_daterange As String = ""
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        Call DataGrid_datafield()
        If ToolStripComboBox1.Tag <> 4 Then
            where_all_status = " and status  = '" & ToolStripComboBox1.Tag & "'"
            where_all_status_print = " and {setoran_bank_checking.status} = '" & ToolStripComboBox1.Tag & "'"
        End If

        'tampilkan semua deposit
        Select Case ComboBox14.Text
            Case "Account Bank"


                If kode_branc = "ADM" Then
                    commandsql_umum = "select * from setoran_bank_checking where nomor_rekening like '%" & Replace(Replace(TextBox33.Text, "\", "\\"), "'", "''") & "%' " & where_all_status & " order by nomor asc "
                Else
                    commandsql_umum = "select * from setoran_bank_checking where nomor_rekening like '%" & Replace(Replace(TextBox33.Text, "\", "\\"), "'", "''") & "%' and nomor like '" & kode_branc & "-%' " & where_all_status & "  order by nomor asc "
                End If

                sqlcmd = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(sqlcmd, "select", "") = "done" Then


                    If kode_branc = "ADM" Then
                        where_daterange = "{setoran_bank_checking.nomor_rekening} like '*" & Replace(TextBox33.Text, "'", "''") & "*' " & where_all_status_print
                    Else
                        where_daterange = "{setoran_bank_checking.nomor_rekening} like '*" & Replace(TextBox33.Text, "'", "''") & "*' and {setoran_bank_checking.nomor} like '" & kode_branc & "-*' " & where_all_status_print

                    End If
                End If


                If kode_branc = "ADM" Then
                    commandsql_umumqount = "select count(*) from setoran_bank_checking where nomor_rekening like '%" & Replace(Replace(TextBox33.Text, "\", "\\"), "'", "''") & "%' " & where_all_status & "  order by nomor asc "
                Else
                    commandsql_umumqount = "select count(*) from setoran_bank_checking where nomor_rekening like '%" & Replace(Replace(TextBox33.Text, "\", "\\"), "'", "''") & "%' and nomor like '" & kode_branc & "-%' " & where_all_status & "  order by nomor asc "
                End If
                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Case "Deposit Number"


                If kode_branc = "ADM" Then
                    commandsql_umum = "select * from setoran_bank_checking where nomor_urut_setoran like '%" & Replace(Replace(TextBox33.Text, "\", "\\"), "'", "''") & "%' " & where_all_status & "  order by nomor asc "
                Else
                    commandsql_umum = "select * from setoran_bank_checking where nomor_urut_setoran like '%" & Replace(Replace(TextBox33.Text, "\", "\\"), "'", "''") & "%' and nomor like '" & kode_branc & "-%' " & where_all_status & "  order by nomor asc "
                End If

                sqlcmd = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(sqlcmd, "select", "") = "done" Then


                    If kode_branc = "ADM" Then

                        where_daterange = "{setoran_bank_checking.nomor_urut_setoran} like '*" & Replace(TextBox33.Text, "'", "''") & "*' " & where_all_status_print
                    Else
                        where_daterange = "{setoran_bank_checking.nomor_urut_setoran} like '*" & Replace(TextBox33.Text, "'", "''") & "*' and {setoran_bank_checking.nomor} like '" & kode_branc & "-*' " & where_all_status_print
                    End If

                End If


                If kode_branc = "ADM" Then
                    commandsql_umumqount = "select count(*) from setoran_bank_checking where nomor_urut_setoran like '%" & Replace(Replace(TextBox33.Text, "\", "\\"), "'", "''") & "%' " & where_all_status & " order by nomor asc "
                Else
                    commandsql_umumqount = "select count(*) from setoran_bank_checking where nomor_urut_setoran like '%" & Replace(Replace(TextBox33.Text, "\", "\\"), "'", "''") & "%' and nomor like '" & kode_branc & "-%' " & where_all_status & " order by nomor asc "
                End If

                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Case Else


        End Select
        If ListView1.Items.Count <> 0 Then
            hapus.Enabled = True
            ubah.Enabled = True
        Else
            hapus.Enabled = False
            ubah.Enabled = False
        End If
        Call autorisasi_user()

        form_cetak.Tag = "Print Of Deposit Bank Of Center|" & App_Path() & "setoran_bank_checking_cetak.rpt|" & where_daterange & "|" & "1"
        form_cetak.ShowDialog()
    End Sub
    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click
        Panel3.Visible = True
        ButtonX1.Visible = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Panel3.Visible = False
        ButtonX1.Visible = True
        TextBox33.Text = ""
    End Sub
    Private Sub setoran_bank_checking_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        Call DataGrid_datafield()
    End Sub
    Private Sub ListView1_ColumnClick(ByVal sender _
                                                   As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) _
         Handles ListView1.ColumnClick


        Dim new_sorting_column As ColumnHeader = _
               ListView1.Columns(e.Column)


        ' Determine the sort order.
        Dim sort_order As System.Windows.Forms.SortOrder
        If m_SortingColumn Is Nothing Then
            ' Nothing was sorted before. Sort ascending.
            sort_order = SortOrder.Ascending

        Else
            ' Something was sorted before.
            If new_sorting_column.Equals(m_SortingColumn) Then
                ' The same column. Switch the sort order.
                If m_SortingColumn.Text.StartsWith("> ") Then

                    sort_order = System.Windows.Forms.SortOrder.Descending

                Else
                    sort_order = System.Windows.Forms.SortOrder.Ascending
                End If

            Else
                ' A new column. Sort ascending.
                sort_order = System.Windows.Forms.SortOrder.Ascending
            End If

            ' Remove the old sort indicator.
            m_SortingColumn.Text = _
                    m_SortingColumn.Text.Substring(2)
        End If

        ' Display the new sort order.
        m_SortingColumn = new_sorting_column
        If sort_order = System.Windows.Forms.SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text

        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text

        End If

        ' Create a comparer.
        ListView1.ListViewItemSorter = _
             New ListViewComparer(e.Column, _
             sort_order)

        ' Sort.
        ListView1.Sort()
        ' Mewarnai Listview Selang Seling

        ListView1.BackColor = Color.White
        For i = 0 To ListView1.Items.Count - 1
            If i Mod 2 = 0 Then
                ListView1.Items(i).BackColor = Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))

            Else
                ListView1.Items(i).BackColor = Color.White
            End If
        Next
    End Sub

    Private Sub TextBox33_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox33.KeyPress
        If e.KeyChar = ChrW(13) Then
            Call cari_Click(Nothing, Nothing)
        End If

    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = ChrW(13) Then
            TextBox2.Focus()
        ElseIf e.KeyChar = ("'") Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        If (Not (e.KeyChar >= "0") Or Not (e.KeyChar <= "9")) And e.KeyChar <> ChrW(Keys.Back) And e.KeyChar <> "-" And e.KeyChar <> ChrW(13) Then
            Beep()
            e.KeyChar = ""
        Else
            If e.KeyChar = ChrW(13) Then
                ComboBox1.Focus()
            ElseIf e.KeyChar = ("'") Then
                Beep()
                e.KeyChar = ""
            End If
        End If
    End Sub
    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged
        Dim tempPos As Int32
        Dim retval As String
        Dim retInt As Int64
        If Len(TextBox2.Text) > 0 Then
            If TextBox2.Text.Substring(0, 1) = "." Then TextBox2.Text = Replace(TextBox2.Text, ".", "")
            If Not IsNumeric(TextBox2.Text) Then
                TextBox2.Text = "0"
            Else
                retInt = Int(Replace(TextBox2.Text, ",", ""))
                retval = retInt.ToString("##,#")

                If TextBox2.Text <> retval Then
                    tempPos = TextBox2.Text.Length - TextBox2.SelectionStart
                    TextBox2.Text = retval

                    If TextBox2.Text.Length - tempPos < 0 Then
                        TextBox2.SelectionStart = 0
                    Else
                        TextBox2.SelectionStart = TextBox2.Text.Length - tempPos
                    End If
                End If
            End If
        End If

    End Sub
    Public Function format_currency(nilaitxt As String) As String
        Dim tempPos As Int32
        Dim retval As String
        Dim retInt As Int64
        If Len(nilaitxt) > 0 Then
            If nilaitxt.Substring(0, 1) = "." Then nilaitxt = Replace(nilaitxt, ".", "")
            If Not IsNumeric(nilaitxt) Or nilaitxt = "0" Then
                nilaitxt = "0"
            Else
                retInt = Int(Replace(nilaitxt, ",", ""))
                retval = retInt.ToString("##,#")

                If nilaitxt <> retval Then
                    tempPos = nilaitxt.Length - TextBox2.SelectionStart
                    nilaitxt = retval

                    If nilaitxt.Length - tempPos < 0 Then
                        TextBox2.SelectionStart = 0
                    Else
                        TextBox2.SelectionStart = nilaitxt.Length - tempPos
                    End If
                End If
            End If
        End If
        Return nilaitxt
    End Function

    Private Sub ToolStripComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        Select Case ToolStripComboBox1.Text
            Case "Process"
                ToolStripComboBox1.Tag = "0"
            Case "Done"
                ToolStripComboBox1.Tag = "1"
            Case "Cancel"
                ToolStripComboBox1.Tag = "2"
            Case "All"
                ToolStripComboBox1.Tag = "4"

            Case Else
                ToolStripComboBox1.Tag = "0"


        End Select

        Call refreshall()
        Call autorisasi_user()
    End Sub


    Private Sub ComboBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox2.KeyPress
        If e.KeyChar = ChrW(13) Then
            TextBox1.Focus()
        ElseIf e.KeyChar = ("'") Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub ComboBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox1.KeyPress
        If e.KeyChar = ChrW(13) Then
            ComboBox2.Focus()
        ElseIf e.KeyChar = ("'") Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub TextBox1_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = ChrW(13) Then
            simpan.Focus()
        ElseIf e.KeyChar = ("'") Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Public Function generate_no_deposit()
        Dim hasil_counter As String = couter_inv_kui2(Split(ComboBox2.Text, " - ")(0))
        Dim nomor_baru As Integer = Int(Split(hasil_counter, "|")(3)) + 1
        Return nomor_baru
    End Function

    Public Function cekno_order(nilai As String) As String
        For i As Integer = Len(nilai) To 5
            nilai = "0" & nilai
        Next
        Return nilai
    End Function

End Class
