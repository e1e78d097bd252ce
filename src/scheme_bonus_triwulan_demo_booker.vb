Partial Public Class scheme_bonus_triwulan_demo_booker
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox14 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX

    ''' <summary>
    ''' Paging state: limit_awal is the row offset and interval the page size. With interval = 20,
    ''' the first page is "limit 0,20", which is rows 1 to 20.
    ''' </summary>
    Dim limit_awal, limit_akhir As Integer
    Dim interval As Integer = 100
    ''' <summary>
    ''' Kept at form level so they outlive this click. commandsql_umum has no limit clause, so a
    ''' page can be added to it later. commandsql_umumqount counts the same rows.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String

    ''' <summary>
    ''' Runs the search chosen in ComboBox14 and shows the first page of matches. Paging always
    ''' restarts at row 0.
    ''' </summary>
    Private Sub cari_Click(sender As System.Object, e As System.EventArgs) Handles Cari.Click
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ' ListView.Clear removes the columns as well as the items, so DataGrid_datafield has to
        ' rebuild them before any rows are added.
        ListView1.Clear()
        DataGrid_datafield()
        Dim commandsql As String
        ' Matched against exact captions. Any other text runs no query and leaves the list with
        ' only its columns.
        Dim pil As String = ComboBox14.Text
        If pil = "Bonus Number" Then
            ' Doubling single quotes keeps the typed text inside the SQL literal. Any % or _ the
            ' user types still act as LIKE wildcards.
            commandsql_umum = "select * from scheme_bonus_triwulan_demo_booker where bonus_number like '%" & Replace(TextBox33.Text, "'", "''") & "%'  order by bonus_number,nomor asc "
            ' MySQL "limit offset,count" takes interval as the count, not limit_akhir.
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql, "select", "") = "done" Then

            End If
            ' This must use the same where clause as the select above, or the count will not match
            ' the listed rows. The order by does not change the count.
            commandsql_umumqount = "select count(*) from scheme_bonus_triwulan_demo_booker where bonus_number like '%" & Replace(TextBox33.Text, "'", "''") & "%' order by bonus_number,nomor asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
            If pil = "Year" Then
                ' A row matches when any of the eight quarter start or end years contains the
                ' text. Typing "2" matches every year that contains a 2.
                commandsql_umum = "select * from scheme_bonus_triwulan_demo_booker where year_awal_triwulan1 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_akhir_triwulan1 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_awal_triwulan2 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_akhir_triwulan2 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_awal_triwulan3 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_akhir_triwulan3 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_awal_triwulan4 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_akhir_triwulan4 like '%" & Replace(TextBox33.Text, "'", "''") & "%' order by bonus_number,nomor asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then

                End If
                ' Keep these eight conditions in step with the select above.
                commandsql_umumqount = "select count(*) from scheme_bonus_triwulan_demo_booker where year_awal_triwulan1 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_akhir_triwulan1 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_awal_triwulan2 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_akhir_triwulan2 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_awal_triwulan3 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_akhir_triwulan3 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_awal_triwulan4 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_akhir_triwulan4 like '%" & Replace(TextBox33.Text, "'", "''") & "%' order by bonus_number,nomor asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Else
                If pil = "Month" Then
                    ' Same as the year search, but across the eight month columns.
                    commandsql_umum = "select * from scheme_bonus_triwulan_demo_booker where bulan_awal_triwulan1 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_akhir_triwulan1 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_awal_triwulan2 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_akhir_triwulan2 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_awal_triwulan3 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_akhir_triwulan3 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_awal_triwulan4 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_akhir_triwulan4 like '%" & Replace(TextBox33.Text, "'", "''") & "%' order by bonus_number,nomor asc "
                    commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                    If execute_commandsql(commandsql, "select", "") = "done" Then

                    End If
                    commandsql_umumqount = "select count(*) from scheme_bonus_triwulan_demo_booker where bulan_awal_triwulan1 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_akhir_triwulan1 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_awal_triwulan2 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_akhir_triwulan2 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_awal_triwulan3 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_akhir_triwulan3 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_awal_triwulan4 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_akhir_triwulan4 like '%" & Replace(TextBox33.Text, "'", "''") & "%' order by bonus_number,nomor asc "
                    execute_commandsql(commandsql_umumqount, "navigasi", "")
                Else

                End If
            End If
        End If
        ' Runs after every branch, including when no search type matched.
        autorisasi_user()
    End Sub

    ''' <summary>
    ''' Refreshes the list the same way as the search, then opens the report with a matching filter.
    ''' The report filter has no page limit.
    ''' </summary>
    Private Sub cetak_Click(sender As System.Object, e As System.EventArgs) Handles cetak.Click
        Dim commandsql, kriteria_cetak As String
        kriteria_cetak = ""
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()
        Dim pil As String = ComboBox14.Text
        If pil = "Bonus Number" Then
            commandsql_umum = "select * from scheme_bonus_triwulan_demo_booker where bonus_number like '%" & Replace(TextBox33.Text, "'", "''") & "%'  order by bonus_number,nomor asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql, "select", "") = "done" Then
                ' Crystal selection formulas use * as the wildcard, not %. kriteria_cetak is set
                ' only when the select returns "done". Otherwise it stays empty.
                kriteria_cetak = "{scheme_bonus_triwulan_demo_booker.bonus_number} like '*" & Replace(TextBox33.Text, "'", "''") & "*' "
            End If
            commandsql_umumqount = "select count(*) from scheme_bonus_triwulan_demo_booker where bonus_number like '%" & Replace(TextBox33.Text, "'", "''") & "%' order by bonus_number,nomor asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
            If pil = "Year" Then
                commandsql_umum = "select * from scheme_bonus_triwulan_demo_booker where year_awal_triwulan1 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_akhir_triwulan1 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_awal_triwulan2 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_akhir_triwulan2 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_awal_triwulan3 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_akhir_triwulan3 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_awal_triwulan4 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_akhir_triwulan4 like '%" & Replace(TextBox33.Text, "'", "''") & "%' order by bonus_number,nomor asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                    ' Must test the same eight columns as the SQL in this branch, so the printout
                    ' matches the list.
                    kriteria_cetak = "{scheme_bonus_triwulan_demo_booker.year_awal_triwulan1} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {scheme_bonus_triwulan_demo_booker.year_akhir_triwulan1} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {scheme_bonus_triwulan_demo_booker.year_awal_triwulan2} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {scheme_bonus_triwulan_demo_booker.year_akhir_triwulan2} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {scheme_bonus_triwulan_demo_booker.year_awal_triwulan3} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {scheme_bonus_triwulan_demo_booker.year_akhir_triwulan3} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {scheme_bonus_triwulan_demo_booker.year_awal_triwulan4} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {scheme_bonus_triwulan_demo_booker.year_akhir_triwulan4} like '*" & Replace(TextBox33.Text, "'", "''") & "*'"

                End If
                commandsql_umumqount = "select count(*) from scheme_bonus_triwulan_demo_booker where year_awal_triwulan1 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_akhir_triwulan1 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_awal_triwulan2 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_akhir_triwulan2 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_awal_triwulan3 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_akhir_triwulan3 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_awal_triwulan4 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or year_akhir_triwulan4 like '%" & Replace(TextBox33.Text, "'", "''") & "%' order by bonus_number,nomor asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Else
                If pil = "Month" Then
                    commandsql_umum = "select * from scheme_bonus_triwulan_demo_booker where bulan_awal_triwulan1 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_akhir_triwulan1 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_awal_triwulan2 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_akhir_triwulan2 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_awal_triwulan3 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_akhir_triwulan3 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_awal_triwulan4 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_akhir_triwulan4 like '%" & Replace(TextBox33.Text, "'", "''") & "%'  order by bonus_number,nomor asc "
                    commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                    If execute_commandsql(commandsql, "select", "") = "done" Then
                        ' Must test the same eight month columns as the SQL in this branch.
                        kriteria_cetak = "{scheme_bonus_triwulan_demo_booker.bulan_awal_triwulan1} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {scheme_bonus_triwulan_demo_booker.bulan_akhir_triwulan1} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {scheme_bonus_triwulan_demo_booker.bulan_awal_triwulan2} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {scheme_bonus_triwulan_demo_booker.bulan_akhir_triwulan2} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {scheme_bonus_triwulan_demo_booker.bulan_awal_triwulan3} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {scheme_bonus_triwulan_demo_booker.bulan_akhir_triwulan3} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {scheme_bonus_triwulan_demo_booker.bulan_awal_triwulan4} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {scheme_bonus_triwulan_demo_booker.bulan_akhir_triwulan4} like '*" & Replace(TextBox33.Text, "'", "''") & "*'"

                    End If
                    commandsql_umumqount = "select count(*) from scheme_bonus_triwulan_demo_booker where bulan_awal_triwulan1 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_akhir_triwulan1 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_awal_triwulan2 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_akhir_triwulan2 like '%" & Replace(TextBox33.Text, "'", "''") & "%'  or bulan_awal_triwulan3 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_akhir_triwulan3 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_awal_triwulan4 like '%" & Replace(TextBox33.Text, "'", "''") & "%' or bulan_akhir_triwulan4 like '%" & Replace(TextBox33.Text, "'", "''") & "%' order by bonus_number,nomor asc "
                    execute_commandsql(commandsql_umumqount, "navigasi", "")
                Else

                End If
            End If
        End If
        autorisasi_user()
        ' The fields are separated by "|" in this order: title, report file path, selection
        ' formula, then "1".
        form_cetak.Tag = "Print Of Bonus Triwulan Demo Booker|" & App_Path() & "scheme_bonus_triwulan_demo_booker_cetak.rpt|" & kriteria_cetak & "|1"
        ' Blocks until the print form is closed.
        form_cetak.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shows the search panel and hides the button that opened it.
    ''' </summary>
    Private Sub ButtonX1_Click(sender As System.Object, e As System.EventArgs) Handles ButtonX1.Click
        Panel3.Visible = True
        ButtonX1.Visible = False
    End Sub

    ''' <summary>
    ''' Hiding the panel also clears the search text.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Panel3.Visible = False
        ButtonX1.Visible = True
        TextBox33.Text = ""
    End Sub

    Private Sub product_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        ' Rebuilds the list columns whenever the form is resized.
        DataGrid_datafield()


    End Sub

    Dim item As ListViewItem
    Dim jumlah_record As Integer

    Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                If connect_database1(Split(baca_file_koneksi("vndlnx.dll"), "|")(1), Split(baca_file_koneksi("vndlnx.dll"), "|")(2), Split(baca_file_koneksi("vndlnx.dll"), "|")(3), Split(baca_file_koneksi("vndlnx.dll"), "|")(4)) Then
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
    ''' Fields 0 to 3 of the menu item's Tag drive Add, Edit, Delete and Print; "0" disables.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        tambah.Enabled = Split(Menu_Utama.ButtonItem123.Tag, "|")(0) <> "0"
        ubah.Enabled = Split(Menu_Utama.ButtonItem123.Tag, "|")(1) <> "0"
        hapus.Enabled = Split(Menu_Utama.ButtonItem123.Tag, "|")(2) <> "0"
        cetak.Enabled = Split(Menu_Utama.ButtonItem123.Tag, "|")(3) <> "0"
        Return True
    End Function

    Function DataGrid_datafield() As Boolean
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("Nomor Bonus", pengaturan(5), HorizontalAlignment.Center)
        For Each triwulan As String In New String() {"I", "II", "III", "IV"}
            ListView1.Columns.Add("Triwulan " & triwulan & " starting Year", pengaturan(5), HorizontalAlignment.Center)
            ListView1.Columns.Add("Triwulan " & triwulan & " starting Month", pengaturan(5), HorizontalAlignment.Center)
            ListView1.Columns.Add("Triwulan " & triwulan & " Ending Year", pengaturan(5), HorizontalAlignment.Center)
            ListView1.Columns.Add("Triwulan " & triwulan & " Ending Month", pengaturan(5), HorizontalAlignment.Center)
        Next
        ListView1.Columns.Add("Target (100%)", pengaturan(5), HorizontalAlignment.Right)
        ListView1.Columns.Add("Value Cummulative", pengaturan(5), HorizontalAlignment.Center)
        ListView1.Columns.Add("Bonus", pengaturan(5), HorizontalAlignment.Right)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        Return Nothing
    End Function

    Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Returns "done", "fail" (no connection) or, for "count", the count as text. "select" fills
    ''' ListView1 and "navigasi" sets the paging label and buttons.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim command As MySqlCommand
        Dim dataread As MySqlDataReader
        Dim pesan As String = ""
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            command = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ListView1.Items.Clear()
                    dataread = command.ExecuteReader
                    Dim baris As Integer = 0
                    While dataread.Read = True
                        item = ListView1.Items.Add(dataread.GetString("bonus_number"))
                        For triwulan As Integer = 1 To 4
                            item.SubItems.Add(dataread.GetString("year_awal_triwulan" & triwulan))
                            item.SubItems.Add(dataread.GetString("bulan_awal_triwulan" & triwulan))
                            item.SubItems.Add(dataread.GetString("year_akhir_triwulan" & triwulan))
                            item.SubItems.Add(dataread.GetString("bulan_akhir_triwulan" & triwulan))
                        Next
                        item.SubItems.Add(format_currency(dataread.GetString("target_per_bulan")))
                        If dataread.GetString("value_cummulative") = "1" Then
                            item.SubItems.Add("Yes")
                        Else
                            item.SubItems.Add("No")
                        End If
                        item.SubItems.Add(format_currency(dataread.GetString("bonus")))
                        item.Tag = dataread.GetString("nomor")
                        If baris Mod 2 = 0 Then
                            item.BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            item.BackColor = Color.White
                        End If
                        baris = baris + 1
                    End While
                    dataread.Close()
                    command.Dispose()
                    pesan = "done"
                Case "count"
                    jumlah_record = command.ExecuteScalar
                    pesan = Str(jumlah_record)
                    command.Dispose()
                Case "navigasi"
                    jumlah_record = command.ExecuteScalar
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel4.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                    ElseIf jumlah_record <= limit_akhir Then
                        ToolStripLabel4.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
                    Else
                        ToolStripLabel4.Text = limit_awal + 1 & " - " & limit_akhir & " dari " & jumlah_record
                    End If
                    first1.Enabled = limit_awal > 0
                    previous1.Enabled = limit_awal > 0
                    next1.Enabled = jumlah_record > limit_akhir
                    last1.Enabled = jumlah_record > limit_akhir
                    command.Dispose()
                    pesan = "done"
                Case Else
                    dataread = command.ExecuteReader
                    dataread.Close()
                    command.Dispose()
                    pesan = "done"
            End Select
            conn.Close()
            conn2.Close()
        Else
            pesan = "fail"
        End If
        Return pesan
    End Function
End Class
