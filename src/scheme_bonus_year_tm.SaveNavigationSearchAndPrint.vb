' Implements the save, paging, search and print handlers of the team manager yearly bonus scheme
' form, all working on the scheme_bonus_year_tm table through execute_commandsql. The save handler
' branches on the shared button value (1 adds, 2 edits), checks the input through pengecekan and
' cek_valid, builds escaped SQL, logs the change and resets the form. The paging handlers share
' limit_awal, limit_akhir, interval and jumlah_record, and reuse the commandsql_umum and
' commandsql_umumqount strings. Search and print overwrite those strings with a filtered query, so
' paging after a search stays inside the filtered rows. Print also builds a report selection
' formula and hands it to form_cetak through its Tag.
Imports Scripting
Imports System.io
Imports MySql.Data.MySqlClient
Partial Public Class scheme_bonus_year_tm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Search text for cari_Click and cetak_Click, placed inside LIKE patterns; Button1_Click
    ''' clears it.
    ''' </summary>
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Opens the search panel; ButtonX1_Click hides it while Panel3 is shown and Button1_Click
    ''' shows it again.
    ''' </summary>
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    ''' <summary>
    ''' Stored as masa_6bulan_value_cummulative, written as the literal "1" when checked and "0"
    ''' otherwise.
    ''' </summary>
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Stored as masa_12bulan_value_cummulative, with the same "1"/"0" mapping as CheckBox1.
    ''' </summary>
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Amount for masa_6bulan_200_bonus; dots are removed before saving.
    ''' </summary>
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Amount for masa_6bulan_150_bonus; dots are removed before saving.
    ''' </summary>
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Amount for masa_12bulan_200_bonus; dots are removed before saving.
    ''' </summary>
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Amount for masa_12bulan_150_bonus; dots are removed before saving.
    ''' </summary>
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox



    ''' <summary>
    ''' Saves according to the shared button value: 1 inserts and 2 updates. When validation fails,
    ''' Exit Sub leaves the form as it is so the user can correct the input. With any other value
    ''' the Select does nothing and only the reset steps at the end run.
    ''' </summary>
    Private Sub simpan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles simpan.Click
        Dim commandsql As String
        Dim cumulativevalue As String = ""
        ' Both flags start at "0" and are set again in each branch before they are used.
        Dim target_cumulative_interval1 As String = "0"
        Dim target_cumulative_interval2 As String = "0"
        Select Case button
            Case 1 'saat button tambah di klik
                ' The validation result is read from cek_valid right after this call, so the call
                ' must come before the check.
                pengecekan() 'menjalankan sub pengecekan
                If cek_valid = True Then  ' jika cek data valid

                    ' The flags can only be "1" or "0", which is why they are concatenated without
                    ' EscapeString.
                    If CheckBox1.Checked Then
                        target_cumulative_interval1 = "1"
                    Else
                        target_cumulative_interval1 = "0"
                    End If

                    If CheckBox2.Checked Then
                        target_cumulative_interval2 = "1"
                    Else
                        target_cumulative_interval2 = "0"
                    End If
                    ' Nineteen columns pair with nineteen values in the same order, so a column
                    ' added or moved must be matched in both lists. Replace strips dots from the
                    ' amount fields, for example "1.500.000" becomes "1500000". Every value,
                    ' including the numbers, is sent as a quoted literal.
                    commandsql = "insert into scheme_bonus_year_tm " + _
                           "(bonus_number, year_awal_interval1,bulan_awal_interval1,year_akhir_interval1," + _
                           "bulan_akhir_interval1,target_per_bulan_interval1,year_awal_interval2,bulan_awal_interval2," + _
                           "year_akhir_interval2,bulan_akhir_interval2,target_per_bulan_interval2,masa_6bulan_100_bonus," + _
                           " masa_6bulan_150_bonus, masa_6bulan_200_bonus,masa_6bulan_value_cummulative,masa_12bulan_100_bonus," + _
                           " masa_12bulan_150_bonus, masa_12bulan_200_bonus,masa_12bulan_value_cummulative)" + _
                           " values ('" + MySqlHelper.EscapeString(TextBox19.Text) + "','" + MySqlHelper.EscapeString(TextBox1.Text) + "','" + MySqlHelper.EscapeString(ComboBox1.Text) + "','" + _
                           MySqlHelper.EscapeString(TextBox4.Text) + "','" + MySqlHelper.EscapeString(ComboBox2.Text) + "','" + MySqlHelper.EscapeString(Replace(TextBox2.Text, ".", "")) + "','" + _
                           MySqlHelper.EscapeString(TextBox5.Text) + "','" + MySqlHelper.EscapeString(ComboBox3.Text) + "','" + MySqlHelper.EscapeString(TextBox6.Text) + "','" + MySqlHelper.EscapeString(ComboBox4.Text) + "','" + _
                           MySqlHelper.EscapeString(Replace(TextBox7.Text, ".", "")) + "','" + MySqlHelper.EscapeString(Replace(TextBox3.Text, ".", "")) + "','" + _
                           MySqlHelper.EscapeString(Replace(TextBox8.Text, ".", "")) + "','" + MySqlHelper.EscapeString(Replace(TextBox9.Text, ".", "")) + "','" + _
                           target_cumulative_interval1 + "','" + MySqlHelper.EscapeString(Replace(TextBox13.Text, ".", "")) + "','" + MySqlHelper.EscapeString(Replace(TextBox15.Text, ".", "")) + "','" + _
                           MySqlHelper.EscapeString(Replace(TextBox17.Text, ".", "")) + "','" + target_cumulative_interval2 + "')"
                    ' The "insert" mode tells execute_commandsql how to treat this statement.
                    execute_commandsql(commandsql, "insert", "")
                    ' The log uses the raw, unescaped text of the bonus number, the first
                    ' interval's year and both of its months.
                    logging("add data scheme bonus year team manager [" + TextBox19.Text + TextBox1.Text + "," + ComboBox1.Text _
                                                            + "," + TextBox4.Text + "," + ComboBox2.Text + "]")


                Else
                    Exit Sub
                End If
            ' The edit path mirrors the add path, with the same validation and the same checkbox
            ' mapping.
            Case 2 'saat button ubah di klik
                pengecekan()
                If cek_valid = True Then
                    If CheckBox1.Checked Then
                        target_cumulative_interval1 = "1"
                    Else
                        target_cumulative_interval1 = "0"
                    End If

                    If CheckBox2.Checked Then
                        target_cumulative_interval2 = "1"
                    Else
                        target_cumulative_interval2 = "0"
                    End If
                    ' Every column is rewritten, bonus_number included. The row is chosen by nomor
                    ' = Int(id), so id must hold the number of the row being edited; Int makes the
                    ' key numeric, which is why it is appended without quotes.
                    commandsql = "update scheme_bonus_year_tm set " + _
                            "bonus_number = '" + MySqlHelper.EscapeString(TextBox19.Text) + "', " + _
                            "year_awal_interval1 = '" + MySqlHelper.EscapeString(TextBox1.Text) + "'," + _
                            "bulan_awal_interval1 = '" + MySqlHelper.EscapeString(ComboBox1.Text) + "'," + _
                            "year_akhir_interval1 = '" + MySqlHelper.EscapeString(TextBox4.Text) + "'," + _
                            "bulan_akhir_interval1 = '" + MySqlHelper.EscapeString(ComboBox2.Text) + "'," + _
                            "target_per_bulan_interval1 = '" + MySqlHelper.EscapeString(Replace(TextBox2.Text, ".", "")) + "'," + _
                             "year_awal_interval2 = '" + MySqlHelper.EscapeString(TextBox5.Text) + "'," + _
                            "bulan_awal_interval2 = '" + MySqlHelper.EscapeString(ComboBox3.Text) + "'," + _
                            "year_akhir_interval2 = '" + MySqlHelper.EscapeString(TextBox6.Text) + "'," + _
                            "bulan_akhir_interval2 = '" + MySqlHelper.EscapeString(ComboBox4.Text) + "', " + _
                            "target_per_bulan_interval2 = '" + MySqlHelper.EscapeString(Replace(TextBox7.Text, ".", "")) + "', " + _
                            "masa_6bulan_100_bonus = '" + MySqlHelper.EscapeString(Replace(TextBox3.Text, ".", "")) + "', " + _
                            "masa_6bulan_150_bonus = '" + MySqlHelper.EscapeString(Replace(TextBox8.Text, ".", "")) + "', " + _
                            "masa_6bulan_200_bonus = '" + MySqlHelper.EscapeString(Replace(TextBox9.Text, ".", "")) + "', " + _
                            "masa_6bulan_value_cummulative = '" + target_cumulative_interval1 + "', " + _
                            "masa_12bulan_100_bonus = '" + MySqlHelper.EscapeString(Replace(TextBox13.Text, ".", "")) + "', " + _
                            "masa_12bulan_150_bonus = '" + MySqlHelper.EscapeString(Replace(TextBox15.Text, ".", "")) + "', " + _
                            "masa_12bulan_200_bonus = '" + MySqlHelper.EscapeString(Replace(TextBox17.Text, ".", "")) + "'," + _
                            "masa_12bulan_value_cummulative = '" + target_cumulative_interval2 + "' " + _
                            "where nomor = " & Int(id)

                    ' The "update" mode is passed so execute_commandsql treats this as a
                    ' modification.
                    execute_commandsql(commandsql, "update", "")
                    ' The old values are read from ListView1.SelectedItems(0), so an item must
                    ' still be selected here; this happens after the update has already run.
                    logging("edit data scheme bonus year team manager [" + TextBox19.Text + TextBox1.Text + "," + ComboBox1.Text _
                                            + "," + TextBox4.Text + "," + ComboBox2.Text + "] and Old data [" + ListView1.SelectedItems(0).Text + _
                                            "," + ListView1.SelectedItems(0).SubItems(1).Text + "," + ListView1.SelectedItems(0).SubItems(2).Text _
                                            + "," + ListView1.SelectedItems(0).SubItems(3).Text + "]")
                Else
                    Exit Sub
                End If
        End Select
        ''''''''''''''''''''''' scheme_bonus_year_tm '''''''''''''''''''''''
        scheme_bonus_year_tm_text_kosong()
        ' The reset order is: clear the inputs, restore the control states, reload the list, then
        ' re-enable ListView1.
        scheme_bonus_year_tm_Active_True()
        refreshall()
        ListView1.Enabled = True
        ' Setting button to 10 means a second click on simpan matches neither case and cannot
        ' repeat the insert or update.
        button = 10

        Exit Sub
    End Sub

    ''' <summary>
    ''' Jumps to the last page. The start offset is rounded down to a multiple of interval, for
    ''' example 23 records with an interval of 10 gives 22 - (22 Mod 10) = 20. When the records fit
    ''' in one page the offset is 0.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        Dim add_commadsql As String

        If jumlah_record - interval > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        ' LIMIT takes offset,count, and because this is the last page, passing the total as the
        ' count still returns only the remaining rows, for example rows 20 to 22.
        limit_akhir = jumlah_record
        add_commadsql = commandsql_umum + " limit " + CStr(limit_awal) + "," + CStr(limit_akhir)
        execute_commandsql(add_commadsql, "select", "")
        ' The count query runs in "navigasi" mode after every page change, using the same filter
        ' as the listing.
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps back one page and clamps at the start. For example, offset 20 with interval 10 gives
    ''' offset 10 and end 20, while offset 5 gives offset 0 and end 10.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        Dim add_commadsql As String

        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        add_commadsql = commandsql_umum + " limit " + CStr(limit_awal) + "," + CStr(interval)
        execute_commandsql(add_commadsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Advances one page when a full page still fits. For example, end 10 with interval 10 and 23
    ''' records gives end 20 and offset 10. From end 20, adding 30 exceeds 23, so end becomes 23 and
    ''' offset becomes 20.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        Dim add_commadsql As String

        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        add_commadsql = commandsql_umum + " limit " + CStr(limit_awal) + "," + CStr(interval)
        execute_commandsql(add_commadsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Starts a new search on the first page. It closes the shared connection and clears ListView1,
    ''' then rebuilds its columns before querying. It stores the filtered select and count strings
    ''' so the paging handlers keep using this filter.
    ''' </summary>
    Private Sub cari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cari.Click
        Dim add_commadsql As String
        limit_awal = 0
        limit_akhir = interval
        Call connect.conn.Close()
        ListView1.Clear()
        Call DataGrid_datafield()
        Select Case ComboBox14.Text
            Case "Bonus Number"
                ' A '%' on both sides of the text makes this a substring match, and the results
                ' are ordered by bonus_number and then nomor.
                commandsql_umum = "select * from scheme_bonus_year_tm where bonus_number like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' order by bonus_number,nomor asc "
                add_commadsql = commandsql_umum + " limit " + CStr(limit_awal) + "," + CStr(interval)
                If execute_commandsql(add_commadsql, "select", "") = "done" Then
                End If
                ' The count uses the same WHERE clause as the listing, so the total matches the
                ' filtered rows that paging walks through.
                commandsql_umumqount = "select count(*) from scheme_bonus_year_tm where bonus_number like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' order by bonus_number,nomor asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case "Year"
                ' A Year search matches the text in any of the four year columns of both
                ' intervals, combined with OR.
                commandsql_umum = "select * from scheme_bonus_year_tm where year_awal_interval1 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' or year_akhir_interval1 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + _
                "%' or year_awal_interval2 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' or year_akhir_interval2 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' order by bonus_number,nomor asc "
                add_commadsql = commandsql_umum + " limit " + CStr(limit_awal) + "," + CStr(interval)
                If execute_commandsql(add_commadsql, "select", "") = "done" Then
                End If
                commandsql_umumqount = "select count(*) from scheme_bonus_year_tm where year_awal_interval1 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' or year_akhir_interval1 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + _
               "%' or year_awal_interval2 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' or year_akhir_interval2 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' order by bonus_number,nomor asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case "Month"
                ' A Month search checks the four month columns, which hold the text picked in the
                ' month combo boxes when saving.
                commandsql_umum = "select * from scheme_bonus_year_tm where bulan_awal_interval1 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' or bulan_akhir_interval1 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + _
                "%' or bulan_awal_interval2 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' or bulan_akhir_interval2 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' order by bonus_number,nomor asc "
                add_commadsql = commandsql_umum + " limit " + CStr(limit_awal) + "," + CStr(interval)
                If execute_commandsql(add_commadsql, "select", "") = "done" Then
                End If
                commandsql_umumqount = "select count(*) from scheme_bonus_year_tm where bulan_awal_interval1 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' or bulan_akhir_interval1 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + _
               "%' or bulan_awal_interval2 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' or bulan_akhir_interval2 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' order by bonus_number,nomor asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")

            ' For any other choice no query runs, but the list has already been cleared and the
            ' previous query strings stay in use for paging.
            Case Else
        End Select
        ' The user's permissions are applied again after the list has been reloaded.
        Call autorisasi_user()
    End Sub

    ''' <summary>
    ''' Runs the same search as cari_Click and then opens the report. The report filter is built
    ''' only when the select returns "done"; otherwise textfilter stays empty.
    ''' </summary>
    Private Sub cetak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cetak.Click
        Dim add_commadsql As String
        Dim textfilter As String = ""
        limit_awal = 0
        limit_akhir = interval
        Call connect.conn.Close()
        ListView1.Clear()
        Call DataGrid_datafield()
        Select Case ComboBox14.Text
            Case "Bonus Number"
                commandsql_umum = "select * from scheme_bonus_year_tm where bonus_number like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' order by bonus_number,nomor asc "
                add_commadsql = commandsql_umum + " limit " + CStr(limit_awal) + "," + CStr(interval)
                If execute_commandsql(add_commadsql, "select", "") = "done" Then
                    ' This string is a report selection formula rather than MySQL, so it uses
                    ' field references in braces, the * wildcard in place of %, and doubled single
                    ' quotes in place of EscapeString.
                    textfilter = "{scheme_bonus_year_tm.bonus_number} like '*" + Replace(TextBox33.Text, "'", "''") + "*' "
                End If
                commandsql_umumqount = "select count(*) from scheme_bonus_year_tm where bonus_number like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' order by bonus_number,nomor asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case "Year"
                commandsql_umum = "select * from scheme_bonus_year_tm where year_awal_interval1 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' or year_akhir_interval1 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + _
              "%' or year_awal_interval2 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' or year_akhir_interval2 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' order by bonus_number,nomor asc "
                add_commadsql = commandsql_umum + " limit " + CStr(limit_awal) + "," + CStr(interval)
                If execute_commandsql(add_commadsql, "select", "") = "done" Then
                    ' The Year formula mirrors the SQL by checking all four year columns with OR.
                    textfilter = "{scheme_bonus_year_tm.year_awal_interval1} like '*" + Replace(TextBox33.Text, "'", "''") + _
                  "*' or {scheme_bonus_year_tm.year_akhir_interval1} like '*" + Replace(TextBox33.Text, "'", "''") + _
                  "*' or {scheme_bonus_year_tm.year_awal_interval2} like '*" + Replace(TextBox33.Text, "'", "''") + _
                  "*' or {scheme_bonus_year_tm.year_akhir_interval2} like '*" + Replace(TextBox33.Text, "'", "''") + "*'"

                End If
                commandsql_umumqount = "select count(*) from scheme_bonus_year_tm where year_awal_interval1 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' or year_akhir_interval1 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + _
               "%' or year_awal_interval2 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' or year_akhir_interval2 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' order by bonus_number,nomor asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case "Month"
                commandsql_umum = "select * from scheme_bonus_year_tm where bulan_awal_interval1 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' or bulan_akhir_interval1 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + _
               "%' or bulan_awal_interval2 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' or bulan_akhir_interval2 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' order by bonus_number,nomor asc "
                add_commadsql = commandsql_umum + " limit " + CStr(limit_awal) + "," + CStr(interval)
                If execute_commandsql(add_commadsql, "select", "") = "done" Then
                    ' The Month formula mirrors the SQL by checking all four month columns with
                    ' OR.
                    textfilter = "{scheme_bonus_year_tm.bulan_awal_interval1} like '*" + Replace(TextBox33.Text, "'", "''") + _
                     "*' or {scheme_bonus_year_tm.bulan_akhir_interval1} like '*" + Replace(TextBox33.Text, "'", "''") + _
                     "*' or {scheme_bonus_year_tm.bulan_awal_interval2} like '*" + Replace(TextBox33.Text, "'", "''") + _
                     "*' or {scheme_bonus_year_tm.bulan_akhir_interval2} like '*" + Replace(TextBox33.Text, "'", "''") + "*'"

                End If
                commandsql_umumqount = "select count(*) from scheme_bonus_year_tm where bulan_awal_interval1 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' or bulan_akhir_interval1 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + _
                "%' or bulan_awal_interval2 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' or bulan_akhir_interval2 like '%" + MySqlHelper.EscapeString(TextBox33.Text) + "%' order by bonus_number,nomor asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Case Else
        End Select
        Call autorisasi_user()
        ' The Tag packs the report title, the report file path under App_Path, the filter and "1",
        ' separated by "|". It is set before ShowDialog so it is in place when the dialog opens.
        form_cetak.Tag = "Print Of Month Target team manager|" + App_Path() + "scheme_bonus_year_tm_cetak.rpt|" & textfilter & "|1"
        form_cetak.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shows the search panel and hides the button that opened it.
    ''' </summary>
    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        Panel3.Visible = True
        ButtonX1.Visible = False
    End Sub

    ''' <summary>
    ''' Closes the search panel and clears the search text, without reloading the list.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Panel3.Visible = False
        ButtonX1.Visible = True
        TextBox33.Text = ""
    End Sub

    ''' <summary>
    ''' Rebuilds the list columns whenever the form is resized.
    ''' </summary>
    Private Sub product_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

End Class
