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
    ''' <summary>
    ''' Changing interval changes the page size everywhere: the search and refresh selects, the
    ''' paging handlers and the label in the "navigasi" case all read it. With 100, a table of 250
    ''' matching rows splits into pages 1-100, 101-200 and 201-250.
    ''' </summary>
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
        ' Setting limit_akhir back to interval matters as much as the offset: the "navigasi" case
        ' compares the row count against limit_akhir to build the label and to enable Next and
        ' Last.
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
            ' The result is not acted on. If the connection fails, the list was already cleared
            ' above, so it shows only the column headers.
            If execute_commandsql(commandsql, "select", "") = "done" Then

            End If
            ' This must use the same where clause as the select above, or the count will not match
            ' the listed rows. The order by does not change the count.
            commandsql_umumqount = "select count(*) from scheme_bonus_triwulan_demo_booker where bonus_number like '%" & Replace(TextBox33.Text, "'", "''") & "%' order by bonus_number,nomor asc "
            ' The count runs after the select and stores jumlah_record, which next1 and last1
            ' later read to move between pages.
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
        ' kriteria_cetak starts empty and stays empty when no search type matches or the select
        ' does not return "done". The report then gets an empty selection formula.
        Dim commandsql, kriteria_cetak As String
        kriteria_cetak = ""
        ' These steps repeat cari_Click so the list on screen and the printout come from the same
        ' search text and search type.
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
        ' Runs before the print form opens, so the buttons already reflect the user's rights while
        ' the dialog is shown.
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
        ' Panel3 and ButtonX1 swap visibility, so only one of them shows at a time.
        Panel3.Visible = True
        ButtonX1.Visible = False
    End Sub

    ''' <summary>
    ''' Hiding the panel also clears the search text.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Clearing TextBox33 does not re-run the search. The list keeps the last results until
        ' Cari, Enter or Refresh is used.
        Panel3.Visible = False
        ButtonX1.Visible = True
        TextBox33.Text = ""
    End Sub

    ''' <summary>
    ''' Only the columns are rebuilt. The items stay, and each column width is recomputed from the
    ''' new list width through pengaturan.
    ''' </summary>
    Private Sub product_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        ' Rebuilds the list columns whenever the form is resized.
        DataGrid_datafield()


    End Sub

    ''' <summary>
    ''' Holds the row most recently added by the "select" case of execute_commandsql. It has no
    ''' other use.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' Set by the "count" and "navigasi" cases of execute_commandsql. next1 and last1 read it, so
    ''' paging relies on the count from the most recent navigasi call.
    ''' </summary>
    Dim jumlah_record As Integer

    ''' <summary>
    ''' Called before every query. It returns True only when the connection file exists, its content
    ''' is not the "rusak" marker, and connect_database1 succeeds. Callers still have to open conn
    ''' themselves after a True result.
    ''' </summary>
    Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' The file is read again for each argument. Fields 1 to 4 of its "|"-separated
                ' content go to connect_database1 and field 0 is not used, so the content needs at
                ' least five fields or the Split index fails.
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
        ' The menu item's Tag must hold at least four "|"-separated fields. Any value other than
        ' "0", including an empty field, enables the button.
        tambah.Enabled = Split(Menu_Utama.ButtonItem123.Tag, "|")(0) <> "0"
        ubah.Enabled = Split(Menu_Utama.ButtonItem123.Tag, "|")(1) <> "0"
        hapus.Enabled = Split(Menu_Utama.ButtonItem123.Tag, "|")(2) <> "0"
        cetak.Enabled = Split(Menu_Utama.ButtonItem123.Tag, "|")(3) <> "0"
        Return True
    End Function

    ''' <summary>
    ''' Builds 20 columns: the bonus number, then four per quarter (16 in all), then target,
    ''' cumulative flag and bonus. The "select" case of execute_commandsql and
    ''' scheme_bonus_triwulan_demo_booker_datafield both index subitems in this order (17 target, 18
    ''' flag, 19 bonus).
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        ' Clears only the columns, not the items, so a resize does not empty the list. The callers
        ' that need an empty list run ListView1.Clear first.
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
        ' Nothing converts to False for a Boolean return, so callers always get False. No caller
        ' reads the value.
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the given percentage of the list's current width, rounded down. At a width of 900
    ''' pixels, pengaturan(5) gives Int(900 * 5 / 100) = 45, so every column is that wide.
    ''' </summary>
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
        ' Closing first means Open below never runs on a connection that is already open, which
        ' would throw.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            command = New MySqlCommand(commandsql, conn)
            ' Any jenis_query other than the three named cases, such as "delete" from hapus_Click,
            ' falls to Case Else. There the statement runs through ExecuteReader and the result is
            ' always "done".
            Select Case jenis_query
                Case "select"
                    ' Only the items are cleared here, so the columns made by DataGrid_datafield
                    ' stay. Paging calls this case directly without rebuilding the columns.
                    ListView1.Items.Clear()
                    dataread = command.ExecuteReader
                    Dim baris As Integer = 0
                    While dataread.Read = True
                        ' The item text is the bonus number. The sixteen quarter values follow as
                        ' subitems 1 to 16, in the same order as isian_triwulan.
                        item = ListView1.Items.Add(dataread.GetString("bonus_number"))
                        For triwulan As Integer = 1 To 4
                            item.SubItems.Add(dataread.GetString("year_awal_triwulan" & triwulan))
                            item.SubItems.Add(dataread.GetString("bulan_awal_triwulan" & triwulan))
                            item.SubItems.Add(dataread.GetString("year_akhir_triwulan" & triwulan))
                            item.SubItems.Add(dataread.GetString("bulan_akhir_triwulan" & triwulan))
                        Next
                        ' Target and bonus go through format_currency for display. simpan_Click
                        ' strips the "." separators again before saving, so the two steps have to
                        ' stay in step.
                        item.SubItems.Add(format_currency(dataread.GetString("target_per_bulan")))
                        ' The column is stored as "1" or "0" by simpan_Click. Any value other than
                        ' "1" is shown as "No".
                        If dataread.GetString("value_cummulative") = "1" Then
                            item.SubItems.Add("Yes")
                        Else
                            item.SubItems.Add("No")
                        End If
                        item.SubItems.Add(format_currency(dataread.GetString("bonus")))
                        ' The Tag keeps the row's nomor as text. ubah_Click and hapus_Click read
                        ' it back into id to target the row.
                        item.Tag = dataread.GetString("nomor")
                        ' baris counts rows within this page only. The first, third, fifth and
                        ' later odd-numbered rows on screen (baris 0, 2, 4, ...) are tinted blue.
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
                    ' Str puts a leading space before a non-negative number, so a count of 5 comes
                    ' back as " 5".
                    pesan = Str(jumlah_record)
                    command.Dispose()
                Case "navigasi"
                    jumlah_record = command.ExecuteScalar
                    ' With interval 100 and 250 rows: on page one 250 > 100 shows "1 - 100 dari
                    ' 250". On the last page, with limit_awal 200 and limit_akhir 250, the middle
                    ' branch shows "201 - 250 dari 250". With no rows the first branch shows "0 -
                    ' 0 dari 0".
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel4.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                    ElseIf jumlah_record <= limit_akhir Then
                        ToolStripLabel4.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
                    Else
                        ToolStripLabel4.Text = limit_awal + 1 & " - " & limit_akhir & " dari " & jumlah_record
                    End If
                    ' First and Previous are enabled only off page one. Next and Last are enabled
                    ' only while rows remain past limit_akhir.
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
            ' conn2 is closed as well, so after this call neither connection is left open.
            conn2.Close()
        Else
            pesan = "fail"
        End If
        Return pesan
    End Function

    ''' <summary>
    ''' Form mode: 1 while adding, 2 while editing, 10 when neither, set at load and after save or
    ''' cancel. simpan_Click writes only in modes 1 and 2.
    ''' </summary>
    Dim button As Byte
    ''' <summary>
    ''' nomor of the row being edited, or 0 while adding. Both the duplicate check and the update's
    ''' where clause use it.
    ''' </summary>
    Dim id As Integer
    ''' <summary>
    ''' Set by pengecekan and read by simpan_Click right after that call, so the check has to run
    ''' first.
    ''' </summary>
    Dim cek_valid As Boolean

    ''' <summary>
    ''' The fields of the four quarters in the column order of the list: starting year, starting
    ''' month, ending year, ending month of Triwulan I, then II, III and IV.
    ''' </summary>
    Function isian_triwulan() As Object()
        ' Order matters: index i is quarter i \ 4 + 1, and i Mod 4 picks starting year, starting
        ' month, ending year or ending month. simpan_Click builds column names from that rule. The
        ' members are read late-bound through Object.
        Return New Object() {TextBox1, ComboBox1, TextBox4, ComboBox2, TextBox5, ComboBox3, TextBox6, ComboBox4, TextBox8, ComboBox5, TextBox9, ComboBox6, TextBox10, ComboBox7, TextBox11, ComboBox8}
    End Function

    Private Sub scheme_bonus_triwulan_demo_booker_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Left = 0
            .Top = 0
            .Height = 660
            .Width = 962
        End With
        ' The search type starts on the year search, so pressing Enter in TextBox33 works before
        ' any choice is made.
        ComboBox14.Text = "Year"
        ' Mode 10 means neither add nor edit, so Save stays a no-op until Add or Edit is pressed.
        button = 10
        scheme_bonus_triwulan_demo_booker_text_kosong()
        ' Fills page one and the paging bar, and sets the buttons from the user's rights before
        ' the form is shown.
        refreshall()
        scheme_bonus_triwulan_demo_booker_Active_True()
        Panel3.Visible = False
        Me.Tag = ""
        ' Selecting the first row gives Edit and Delete a target without a click, but only when
        ' the table has rows.
        If ListView1.Items.Count <> 0 Then
            ListView1.Items(0).Selected = True
        End If
        logging("Open form of master scheme bonus triwulan demo_booker")
    End Sub

    ''' <summary>
    ''' Browse mode. It leaves Add, Edit, Delete and Print alone, because autorisasi_user sets those
    ''' from the user's rights when refreshall runs.
    ''' </summary>
    Function scheme_bonus_triwulan_demo_booker_Active_True() As Boolean
        batal.Enabled = False
        simpan.Enabled = False
        Cari.Enabled = True
        refresh1.Enabled = True
        ToolStrip3.Enabled = True
        Panel1.Visible = False
        ButtonX1.Enabled = True
        keluar.Enabled = True
        TextBox33.Enabled = True
        Return Nothing
    End Function

    ''' <summary>
    ''' Edit mode: every command that could change the list or the paging is locked. On edit
    ''' (button 2) the bonus number is read-only.
    ''' </summary>
    Function scheme_bonus_triwulan_demo_booker_Active_False() As Boolean
        ' TextBox7 holds the bonus number. During an edit it can't be changed, so the duplicate
        ' check and the update keep the same key.
        TextBox7.ReadOnly = (button = 2)
        If button = 2 Then
            TextBox7.BackColor = Color.SkyBlue
        Else
            TextBox7.BackColor = Color.White
        End If
        tambah.Enabled = False
        ubah.Enabled = False
        hapus.Enabled = False
        batal.Enabled = True
        simpan.Enabled = True
        Cari.Enabled = False
        cetak.Enabled = False
        refresh1.Enabled = False
        ToolStrip3.Enabled = False
        Panel1.Visible = True
        ButtonX1.Enabled = False
        keluar.Enabled = False
        TextBox33.Enabled = False
        Return Nothing
    End Function

    Function scheme_bonus_triwulan_demo_booker_text_kosong() As Boolean
        For Each isian As Object In isian_triwulan()
            ' Month combos reset to "January" and every other field to empty text.
            If TypeOf isian Is ComboBox Then isian.Text = "January" Else isian.Text = ""
        Next
        TextBox7.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        CheckBox1.Checked = False
        Return Nothing
    End Function

    ''' <summary>
    ''' Copies the selected row into the fields, in the column order of the "select" case of
    ''' execute_commandsql.
    ''' </summary>
    Function scheme_bonus_triwulan_demo_booker_datafield() As Boolean
        ' Needs a selected item, because SelectedItems(0) fails without one. ubah_Click checks for
        ' a selection before calling this.
        Dim isian() As Object = isian_triwulan()
        TextBox7.Text = ListView1.SelectedItems(0).Text
        ' Subitem i + 1 feeds field i. For i = 5 that is subitem 6, the Triwulan II starting
        ' month, which goes to ComboBox3.
        For i As Integer = 0 To 15
            isian(i).Text = ListView1.SelectedItems(0).SubItems(i + 1).Text
        Next
        TextBox2.Text = ListView1.SelectedItems(0).SubItems(17).Text
        ' The flag is read back from the displayed "Yes" or "No", not from the stored "1" or "0".
        CheckBox1.Checked = (ListView1.SelectedItems(0).SubItems(18).Text = "Yes")
        TextBox3.Text = ListView1.SelectedItems(0).SubItems(19).Text
        Return Nothing
    End Function

    ''' <summary>
    ''' Stops at the first empty required field, then refuses a bonus number another row already
    ''' holds (the row being edited, nomor = id, is left out). simpan_Click reads cek_valid.
    ''' </summary>
    Function pengecekan() As Boolean
        ' wajib and nama are parallel arrays, and index i names field i in the message. The month
        ' combos are not checked because they always hold a month.
        Dim wajib() As TextBox = {TextBox7, TextBox1, TextBox4, TextBox5, TextBox6, TextBox8, TextBox9, TextBox10, TextBox11, TextBox2, TextBox3}
        Dim nama() As String = {"bonus number #", "Year", "Year", "Year", "Year", "Year", "Year", "Year", "Year", "Target", "Bonus"}
        cek_valid = False
        For i As Integer = 0 To wajib.Length - 1
            ' Spaces are removed before measuring, so a field that holds only blanks counts as
            ' empty.
            If Len(Replace(wajib(i).Text, " ", "")) = 0 Then
                MsgBox("Please fill " & nama(i), MsgBoxStyle.Information, "Information")
                wajib(i).Focus()
                Return False
            End If
        Next
        conn.Close()
        ' If there is no connection, cek_valid stays False from above, so simpan_Click stops
        ' without saving.
        If konek_database() = False Then Return False
        conn.Open()
        ' Parameters keep the typed bonus number out of the SQL text. While adding, id is 0, so
        ' rows are compared against every nomor other than 0.
        Dim command As New MySqlCommand("select count(*) from scheme_bonus_triwulan_demo_booker where bonus_number = @bonus_number and nomor <> @nomor", conn)
        command.Parameters.AddWithValue("@bonus_number", TextBox7.Text)
        command.Parameters.AddWithValue("@nomor", id)
        cek_valid = (command.ExecuteScalar = 0)
        command.Dispose()
        conn.Close()
        If Not cek_valid Then
            MsgBox("This Rule, already exist", MsgBoxStyle.Information, "Information")
            TextBox7.Focus()
        End If
        Return cek_valid
    End Function

    Private Sub first1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        ' Here limit_akhir equals interval, so the page size matches the other paging handlers.
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub previous1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles previous1.Click
        ' Steps back one page but never below offset 0. From offset 200 with interval 100 the
        ' offset becomes 100 and limit_akhir 200.
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub next1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles next1.Click
        ' With 250 rows and interval 100: from limit_akhir 100, 200 <= 250 moves to offset 100 and
        ' end 200. The next press fails this test and sets end 250 and offset 200.
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub last1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles last1.Click
        ' Jumps to the offset of the last full or partial page. For 250 rows, 249 - (249 Mod 100)
        ' = 200. For 200 rows it is 100. With 100 rows or fewer it stays 0.
        If jumlah_record - interval > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        ' The count passed to limit is jumlah_record. From offset 200 with 250 rows, MySQL returns
        ' only the 50 rows that remain.
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub tambah_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tambah.Click
        ' Mode 1 makes simpan_Click insert. id = 0 keeps the duplicate check from leaving out any
        ' real row.
        button = 1
        scheme_bonus_triwulan_demo_booker_text_kosong()
        scheme_bonus_triwulan_demo_booker_Active_False()
        id = 0
        TextBox7.Focus()
        ' The list is locked so the selection can't change while a new record is typed.
        ListView1.Enabled = False
    End Sub

    Private Sub ubah_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ubah.Click
        ' An empty list turns Edit and Delete off and returns. If rows exist but none is selected,
        ' it just returns.
        If ListView1.Items.Count = 0 Then
            hapus.Enabled = False
            ubah.Enabled = False
            Return
        ElseIf ListView1.SelectedItems.Count = 0 Then
            Return
        End If
        button = 2
        scheme_bonus_triwulan_demo_booker_datafield()
        scheme_bonus_triwulan_demo_booker_Active_False()
        ' The Tag text holds nomor and is converted to Integer here. It is read after datafield so
        ' the key matches the row copied into the fields.
        id = ListView1.SelectedItems(0).Tag
        ListView1.Enabled = False
        ' Focus goes to the first year field because the bonus number is read-only in edit mode.
        TextBox1.Focus()
    End Sub

    Private Sub hapus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles hapus.Click
        If ListView1.SelectedItems.Count = 0 Then Return
        If MsgBox("Are you sure this record will be deleted?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Information") = MsgBoxResult.No Then Return
        id = ListView1.SelectedItems(0).Tag
        ' The delete goes through the Case Else path of execute_commandsql. So the "Record can not
        ' be removed" branch runs only when konek_database fails and "fail" comes back.
        If execute_commandsql("delete from scheme_bonus_triwulan_demo_booker where nomor = " & Int(id), "delete", "") = "done" Then
            ' Logging has to come before refreshall, because ListView1.Clear there removes the
            ' selected item whose text is logged.
            logging("delete data scheme bonus triwulan demo_booker [" & ListView1.SelectedItems(0).Text & "," & ListView1.SelectedItems(0).SubItems(1).Text & "," & ListView1.SelectedItems(0).SubItems(2).Text & "]")
            refreshall()
            MsgBox("Done", MsgBoxStyle.Information, "Information")
        Else
            refreshall()
            MsgBox("Record can not be removed", MsgBoxStyle.Information, "Information")
        End If
    End Sub

    Private Sub refresh1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles refresh1.Click
        refreshall()
    End Sub

    ''' <summary>
    ''' Back to every record on page one: rebuilds the columns, reloads the list, the rights and
    ''' the paging bar.
    ''' </summary>
    Function refreshall() As Boolean
        ' Also resets the shared search strings to the unfiltered query, so paging after a refresh
        ' walks the whole table instead of the last search.
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()
        commandsql_umum = "select * from scheme_bonus_triwulan_demo_booker order by bonus_number,nomor asc "
        ' On failure it returns before the rights and paging bar are updated, so those keep their
        ' previous state.
        If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") <> "done" Then Return False
        autorisasi_user()
        commandsql_umumqount = "select count(*) from scheme_bonus_triwulan_demo_booker order by bonus_number,nomor asc"
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        Return True
    End Function

    Private Sub batal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles batal.Click
        ' Cancel goes back to mode 10 and reloads page one, dropping any search filter and any
        ' edits typed in.
        button = 10
        scheme_bonus_triwulan_demo_booker_text_kosong()
        scheme_bonus_triwulan_demo_booker_Active_True()
        ListView1.Enabled = True
        refreshall()
    End Sub

    Private Sub keluar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles keluar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' button 1 adds, 2 updates the row nomor = id; the target and bonus are stored without the
    ''' "." thousands separators.
    ''' </summary>
    Private Sub simpan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles simpan.Click
        ' Any other mode skips the write but still clears the fields and reloads the list below.
        If button = 1 Or button = 2 Then
            ' The return value is ignored. The result comes back through cek_valid, which
            ' pengecekan sets on every path.
            pengecekan()
            If cek_valid = False Then Return
            Dim isian() As Object = isian_triwulan()
            Dim command As New MySqlCommand("", conn)
            Dim kolom As String = "bonus_number = @bonus_number, target_per_bulan = @target_per_bulan, value_cummulative = @value_cummulative, bonus = @bonus"
            command.Parameters.AddWithValue("@bonus_number", TextBox7.Text)
            ' Removing "." turns a displayed "1.500.000" back into "1500000" before storing.
            command.Parameters.AddWithValue("@target_per_bulan", Replace(TextBox2.Text, ".", ""))
            command.Parameters.AddWithValue("@value_cummulative", If(CheckBox1.Checked, "1", "0"))
            command.Parameters.AddWithValue("@bonus", Replace(TextBox3.Text, ".", ""))
            For i As Integer = 0 To 15
                ' For i = 5, i Mod 4 = 1 picks "bulan_awal" and 5 \ 4 + 1 = 2, giving
                ' bulan_awal_triwulan2 with the value of isian(5), ComboBox3.
                Dim nama As String = Split("year_awal,bulan_awal,year_akhir,bulan_akhir", ",")(i Mod 4) & "_triwulan" & (i \ 4 + 1)
                kolom = kolom & ", " & nama & " = @" & nama
                command.Parameters.AddWithValue("@" & nama, isian(i).Text)
            Next
            If button = 1 Then
                ' MySQL's INSERT ... SET form uses the same column list as the update, so one
                ' kolom string serves both statements.
                command.CommandText = "insert into scheme_bonus_triwulan_demo_booker set " & kolom
            Else
                command.CommandText = "update scheme_bonus_triwulan_demo_booker set " & kolom & " where nomor = @nomor"
                command.Parameters.AddWithValue("@nomor", id)
            End If
            conn.Close()
            If konek_database() = False Then Return
            conn.Open()
            command.ExecuteNonQuery()
            command.Dispose()
            conn.Close()
            If button = 1 Then
                logging("add data scheme bonus triwulan demo_booker [" & TextBox7.Text & "," & TextBox1.Text & "," & ComboBox1.Text & "]")
            Else
                ' The old values come from the still-selected list row, which refreshall clears
                ' further down, so this log line must stay before it.
                logging("edit data scheme bonus triwulan demo_booker [" & TextBox7.Text & "," & TextBox1.Text & "," & ComboBox1.Text & "] and Old data [" & ListView1.SelectedItems(0).Text & "," & ListView1.SelectedItems(0).SubItems(1).Text & "," & ListView1.SelectedItems(0).SubItems(2).Text & "]")
            End If
        End If
        scheme_bonus_triwulan_demo_booker_text_kosong()
        scheme_bonus_triwulan_demo_booker_Active_True()
        refreshall()
        ListView1.Enabled = True
        button = 10
    End Sub

    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        ' Character 13 is Enter. cari_Click does not use its arguments, so passing Nothing is
        ' enough to run the search.
        If e.KeyChar = ChrW(13) Then
            cari_Click(Nothing, Nothing)
        End If
    End Sub
End Class
