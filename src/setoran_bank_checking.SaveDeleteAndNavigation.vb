' Manages bank deposit records in the setoran_bank_checking table: adding or editing a deposit,
' cancelling one, and paging through the list. simpan_Click picks add or edit from the shared
' button field, and hapus_Click cancels a selected row by setting its status rather than deleting
' it. After each change, refreshall rebuilds commandsql_umum and commandsql_umumqount from the
' user's branch and the status filter, then loads the first page. The paging handlers move
' limit_awal and limit_akhir and reuse those two query strings, so refreshall must run before any
' of them.
Imports MySql.Data.MySqlClient
Partial Public Class setoran_bank_checking
    Inherits System.Windows.Forms.Form

    ' VARIABELE AWAL 

    'LOGIN
    ' LIMIT 

#Region "KLIK"

    Private Sub hapus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hapus.Click
        Dim sqlcmd As String
        Dim status As Boolean = True

        Dim ms As Integer

        Dim commandsql() As String

        If ListView1.SelectedItems.Count = 0 Then
        Else
            If ListView1.Items.Count <> 0 Then
                If ListView1.SelectedItems.Count = 0 Then
                    Exit Sub
                Else
                    ' Only rows whose status column (third from the right) reads "Process" can be
                    ' cancelled; any other status stops here.
                    If ListView1.SelectedItems(0).SubItems(ListView1.Columns.Count - 3).Text <> "Process" Then
                        MsgBox("Sorry, Access denied !!!")
                        Exit Sub
                    End If


                    ms = MsgBox("Are you sure No. Deposit " & ListView1.SelectedItems(0).Text & " will be canceled?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Information")

                    If ms = vbNo Then
                        Exit Sub
                    End If

                    ' The last column holds the row id, which is stored in the shared id field.
                    id = ListView1.SelectedItems(0).SubItems(ListView1.Columns.Count - 1).Text

                    ' The deposit cannot be cancelled while any nomor_bank row still refers to its
                    ' number, i.e. the list item's own text.
                    sqlcmd = "select count(*) from nomor_bank where no_deposit = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).Text) & "'"
                    If Val(execute_commandsql(sqlcmd, "count", "")) = 0 Then

                        ' The row is matched on sequence number, branch (column 9) and amount
                        ' (column 2). The amount has its thousands dots removed, so "1.500.000" is
                        ' compared as 1500000. Status '2' marks the row as cancelled; the row
                        ' itself stays in the table.
                        sqlcmd = "update setoran_bank_checking set status = '2' where nomor_urut_setoran = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).Text) & "' and cabang = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).SubItems(9).Text) & "' and jumlah_setoran_bank = '" & MySqlHelper.EscapeString(Replace(ListView1.SelectedItems(0).SubItems(2).Text, ".", "")) & "'"
                        If execute_commandsql(sqlcmd, "update", "") = "done" Then
                            Call logging("update data deposit bank checking [" & ListView1.SelectedItems(0).Text & "," & ListView1.SelectedItems(0).SubItems(1).Text & "]")
                            MsgBox("Done", vbInformation, "Information")
                            refreshall()

                        Else
                            refreshall()
                            MsgBox("Record can not be removed", vbInformation, "Information")
                            MsgBox("Record can not be canceled", vbInformation, "Information")
                        End If
                    Else
                        MsgBox("Record can not be removed, because record still in used", vbInformation, "Information")
                    End If
                End If

            Else
                hapus.Enabled = False
                ubah.Enabled = False
                MsgBox("Sorry,Record does not exist", vbInformation, "Information")
            End If
            ' The navigation count query runs again after every path that reaches here. The early
            ' Exit Subs above skip it.
            execute_commandsql(commandsql_umumqount, "navigasi", "")

        End If

    End Sub

    '————————————————————————————————————————
    'batal dan refresh
    Private Sub refresh1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refresh1.Click
        refreshall()
        autorisasi_user()
    End Sub
    ''' <summary>
    ''' Resets paging to the first page and rebuilds both shared queries. Returns False when the
    ''' page query fails, in which case autorisasi_user and the count query are skipped.
    ''' </summary>
    Function refreshall()

        limit_awal = 0
        limit_akhir = interval
        conn.Close()

        ListView1.Clear()

        DataGrid_datafield()

        ' ADM sees every branch. Any other user is limited to rows whose nomor starts with their
        ' branch code and a dash, which matches how simpan_Click builds nomor.
        If kode_branc = "ADM" Then
            ' A status filter Tag of 4 means all statuses; any other Tag is used directly as the
            ' status value.
            If ToolStripComboBox1.Tag <> 4 Then
                commandsql_umum = "select * from setoran_bank_checking where status  = '" & ToolStripComboBox1.Tag & "'"
            Else
                commandsql_umum = "select * from setoran_bank_checking "

            End If

        Else
            If ToolStripComboBox1.Tag <> 4 Then
                commandsql_umum = "select * from setoran_bank_checking where nomor like '" & kode_branc & "-%' and status  = '" & ToolStripComboBox1.Tag & "'"
            Else
                commandsql_umum = "select * from setoran_bank_checking where nomor like '" & kode_branc & "-%' "
            End If

        End If
        Dim sqlcmd As String
        ' The first page starts at offset 0 and holds interval rows.
        sqlcmd = commandsql_umum + " limit " & limit_awal & "," & interval
        If execute_commandsql(sqlcmd, "select", "") = "done" Then

        Else
            Return False
        End If

        autorisasi_user()
        If kode_branc = "ADM" Then
            If ToolStripComboBox1.Tag <> 4 Then
                commandsql_umumqount = "select count(*) from setoran_bank_checking where status  = '" & ToolStripComboBox1.Tag & "'"
            Else
                commandsql_umumqount = "select count(*) from setoran_bank_checking order by tanggal_bank asc "
            End If

        Else
            If ToolStripComboBox1.Tag <> 4 Then
                commandsql_umumqount = "select count(*) from setoran_bank_checking where nomor like '" & kode_branc & "-%' and status  = '" & ToolStripComboBox1.Tag & "' "
            Else
                commandsql_umumqount = "select count(*) from setoran_bank_checking where nomor like '" & kode_branc & "-%' "
            End If
        End If

        execute_commandsql(commandsql_umumqount, "navigasi", "")
        Return True
    End Function
    ''batal
    Private Sub batal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles batal.Click
        ' 10 matches neither case in simpan_Click, so a later save does nothing until add or edit
        ' sets button again.
        button = 10
        setoran_bank_checking_text_kosong()
        setoran_bank_checking_Active_True()
        ListView1.Enabled = True
        refreshall()
    End Sub

    Private Sub keluar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles keluar.Click
        Me.Close()
    End Sub


    Private Sub simpan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles simpan.Click

        Dim sqlcmd As String
        Dim no_deposit As String = ""
        Dim no_nomor As String = ""
        Dim no_nomor_urut_setoran As String = ""

        ' button is set outside this file: 1 inserts a new deposit, 2 edits the selected row.
        Select Case button
            Case 1 'tambah
                pengecekan()

                ' pengecekan sets cek_valid. If it is False, nothing is saved and the form is left
                ' as it is.
                If cek_valid = True Then
                    Dim rd As New Random
restart1:
                    Dim a = rd.Next
                    ' nomor is built from the branch code (the text before " - " in ComboBox2), a
                    ' dash, the random number, the current day, month, year, hour, minute and
                    ' second without padding, and the amount without dots. Str adds a leading
                    ' space for a non-negative number, so rd.Next giving 12345 for branch JKT
                    ' starts the key as "JKT- 12345".
                    no_nomor = Split(ComboBox2.Text, " - ")(0) & "-" & Str(a) & Microsoft.VisualBasic.Day(Microsoft.VisualBasic.Now) & Microsoft.VisualBasic.Month(Microsoft.VisualBasic.Now) & Microsoft.VisualBasic.Year(Microsoft.VisualBasic.Now) & Microsoft.VisualBasic.Hour(Microsoft.VisualBasic.Now) & Microsoft.VisualBasic.Minute(Microsoft.VisualBasic.Now) & Microsoft.VisualBasic.Second(Microsoft.VisualBasic.Now) & Replace(TextBox2.Text, ".", "")

                    sqlcmd = "select *from setoran_bank_checking where nomor = '" & MySqlHelper.EscapeString(no_nomor) & "' limit 1"
                    ' If the lookup returns a nonzero count, the key is taken, and control jumps
                    ' back to draw a new random number.
                    If Val(execute_commandsql(sqlcmd, "count", "")) = 0 Then

                    Else
                        GoTo restart1
                    End If

                    ' The new deposit counter is kept in Label3.Tag so that the same value is
                    ' written to master_cabang after the insert.
                    Label3.Tag = generate_no_deposit()
                    ' The visible sequence number has the form "branch - year - " followed by the
                    ' result of cekno_order applied to the counter.
                    no_nomor_urut_setoran = Split(ComboBox2.Text, " - ")(0) & " - " & Microsoft.VisualBasic.Year(Microsoft.VisualBasic.Now) & " - " & cekno_order(Label3.Tag)

                    ' ComboBox1 must read "bankcode - account": element (1) of the split becomes
                    ' nomor_rekening. A new row starts with jumlah_pelunasan 0, margin equal to
                    ' the full amount, and status '0'.
                    sqlcmd = "insert into setoran_bank_checking (nomor, nomor_urut_setoran, tanggal_bank,jumlah_setoran_bank,kode_bank,nomor_rekening, cabang,keterangan_setoran,jumlah_pelunasan,margin,status) values ('" & MySqlHelper.EscapeString(no_nomor) & "','" & MySqlHelper.EscapeString(no_nomor_urut_setoran) & "','" & toSQLDate(DateTimePicker1.Value.Date()) & "','" & MySqlHelper.EscapeString(Replace(TextBox2.Text, ".", "")) & "','" & MySqlHelper.EscapeString(Split(ComboBox1.Text, " - ")(0)) & "','" & MySqlHelper.EscapeString(Split(ComboBox1.Text, " - ")(1)) & "','" & MySqlHelper.EscapeString(Split(ComboBox2.Text, " - ")(0)) & "','" & MySqlHelper.EscapeString(TextBox1.Text) & "','0','" & MySqlHelper.EscapeString(Replace(TextBox2.Text, ".", "")) & "','0')"
                    If execute_commandsql(sqlcmd, "insert", "") <> "done" Then
                        MsgBox("Record can not be saved", vbInformation, "Information")
                        Exit Sub
                    End If
                    ' Stores the counter on the branch row. A failed insert exits before this
                    ' point, so the counter only moves when the insert succeeds.
                    sqlcmd = "update master_cabang set deposit_bank = '" & Label3.Tag & "' where kode_cabang = '" & MySqlHelper.EscapeString(Split(ComboBox2.Text, " - ")(0)) & "'"
                    execute_commandsql(sqlcmd, "update", "")
                    Call logging("add data fo Deposit Bank Checking [" & toSQLDate(DateTimePicker1.Value.Date()) & " , " & ComboBox2.Text & " , " & no_nomor_urut_setoran & " , " & TextBox2.Text & "]")
                Else
                    Exit Sub
                End If
            Case 2 : 'ubah
                pengecekan()
                If cek_valid = True Then

                    ' Editing reads the first selected row, so a row must still be selected when
                    ' the user saves.
                    id = ListView1.SelectedItems(0).SubItems(ListView1.Columns.Count - 1).Text
                    ' ComboBox2.Tag holds the branch the row was loaded with. Changing branch
                    ' gives the row a new nomor and sequence number, built the same way as on
                    ' insert.
                    If Split(ComboBox2.Text, " - ")(0) <> ComboBox2.Tag Then
                        Dim rd As New Random
restart2:
                        Dim a = rd.Next
                        no_nomor = Split(ComboBox2.Text, " - ")(0) & "-" & Str(a) & Microsoft.VisualBasic.Day(Microsoft.VisualBasic.Now) & Microsoft.VisualBasic.Month(Microsoft.VisualBasic.Now) & Microsoft.VisualBasic.Year(Microsoft.VisualBasic.Now) & Microsoft.VisualBasic.Hour(Microsoft.VisualBasic.Now) & Microsoft.VisualBasic.Minute(Microsoft.VisualBasic.Now) & Microsoft.VisualBasic.Second(Microsoft.VisualBasic.Now) & Replace(TextBox2.Text, ".", "")

                        sqlcmd = "select *from setoran_bank_checking where nomor = '" & MySqlHelper.EscapeString(no_nomor) & "' limit 1"
                        If Val(execute_commandsql(sqlcmd, "count", "")) = 0 Then

                        Else
                            GoTo restart2
                        End If

                        Label3.Tag = generate_no_deposit()
                        no_nomor_urut_setoran = Split(ComboBox2.Text, " - ")(0) & " - " & Microsoft.VisualBasic.Year(Microsoft.VisualBasic.Now) & " - " & cekno_order(Label3.Tag)


                        ' margin is the new amount minus column 6 of the selected row. For
                        ' example, "1.500.000" minus "1.000.000" gives 500000. Int fails if either
                        ' text is not numeric once its dots are removed.
                        sqlcmd = "update setoran_bank_checking set nomor = '" & MySqlHelper.EscapeString(no_nomor) & "', nomor_urut_setoran = '" & MySqlHelper.EscapeString(no_nomor_urut_setoran) & "', tanggal_bank = '" & toSQLDate(DateTimePicker1.Value.Date()) & "',jumlah_setoran_bank = '" & MySqlHelper.EscapeString(Replace(TextBox2.Text, ".", "")) & "',kode_bank = '" & MySqlHelper.EscapeString(Split(ComboBox1.Text, " - ")(0)) & "',nomor_rekening = '" & MySqlHelper.EscapeString(Split(ComboBox1.Text, " - ")(1)) & "',cabang = '" & MySqlHelper.EscapeString(Split(ComboBox2.Text, " - ")(0)) & "',keterangan_setoran = '" & MySqlHelper.EscapeString(TextBox1.Text) & _
                        "', margin = '" & Int(Replace(TextBox2.Text, ".", "")) - Int(Replace(ListView1.SelectedItems(0).SubItems(6).Text, ".", "")) & "' where nomor_urut_setoran = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).Text) & "' and cabang = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).SubItems(9).Text) & "' and jumlah_setoran_bank = '" & MySqlHelper.EscapeString(Replace(ListView1.SelectedItems(0).SubItems(2).Text, ".", "")) & "'"
                        If execute_commandsql(sqlcmd, "update", "") <> "done" Then
                            MsgBox("Record can not be updated", vbInformation, "Information")
                            Exit Sub
                        End If
                        sqlcmd = "update master_cabang set deposit_bank = '" & Label3.Tag & "' where kode_cabang = '" & MySqlHelper.EscapeString(Split(ComboBox2.Text, " - ")(0)) & "'"
                        execute_commandsql(sqlcmd, "update", "")

                    Else
                        ' When the branch is unchanged, nomor, nomor_urut_setoran and cabang keep
                        ' their old values, and only the date, amount, bank, account, note and
                        ' margin are rewritten.
                        sqlcmd = "update setoran_bank_checking set tanggal_bank = '" & toSQLDate(DateTimePicker1.Value.Date()) & "',jumlah_setoran_bank = '" & MySqlHelper.EscapeString(Replace(TextBox2.Text, ".", "")) & "',kode_bank = '" & MySqlHelper.EscapeString(Split(ComboBox1.Text, " - ")(0)) & "',nomor_rekening = '" & MySqlHelper.EscapeString(Split(ComboBox1.Text, " - ")(1)) & "',keterangan_setoran = '" & MySqlHelper.EscapeString(TextBox1.Text) & _
                        "', margin = '" & Int(Replace(TextBox2.Text, ".", "")) - Int(Replace(ListView1.SelectedItems(0).SubItems(6).Text, ".", "")) & "' where nomor_urut_setoran = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).Text) & "' and cabang = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).SubItems(9).Text) & "' and jumlah_setoran_bank = '" & MySqlHelper.EscapeString(Replace(ListView1.SelectedItems(0).SubItems(2).Text, ".", "")) & "'"
                        execute_commandsql(sqlcmd, "update", "")

                    End If

                    ' The old values are read from the list before refreshall clears it, which is
                    ' why the log is written at this point.
                    Call logging("edit data of Deposit Bank Checking [" & ListView1.SelectedItems(0).SubItems(ListView1.Columns.Count - 1).Text & "," & toSQLDate(DateTimePicker1.Value.Date()) & "," & TextBox2.Text & "," & ComboBox2.Text & "] and Old data [" & ListView1.SelectedItems(0).Text & "," & ListView1.SelectedItems(0).SubItems(2).Text & "]")
                Else
                    Exit Sub
                End If

        End Select
        ' These calls clear the inputs, restore control states, reload the first page and reset
        ' button to 10, so the next save needs add or edit chosen again.
        setoran_bank_checking_text_kosong()
        setoran_bank_checking_Active_True()
        refreshall()
        ListView1.Enabled = True
        button = 10
    End Sub

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        Dim sqlcmd As String
        ' The last page starts at the largest multiple of interval below jumlah_record. For
        ' example, with 25 records and an interval of 10, (24) - (24 Mod 10) gives 20.
        If jumlah_record - interval > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        ' The row count in the LIMIT clause is jumlah_record rather than interval. Starting at
        ' offset 20 of 25, this still returns only the last 5 rows.
        limit_akhir = jumlah_record
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'memanggil limit perbaris dan cek navigasi record
        sqlcmd = commandsql_umum + " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(sqlcmd, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        Dim sqlcmd As String
        ' The page moves back one interval. If that would go below zero it stays on the first
        ' page, so limit_awal 5 becomes 0 rather than -5.
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'memanggil limit perbaris dan cek navigasi record
        sqlcmd = commandsql_umum + " limit " & limit_awal & "," & interval
        execute_commandsql(sqlcmd, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        Dim sqlcmd As String
        ' With 25 records and an interval of 10, limit_akhir 10 moves to 20 and limit_awal to 10.
        ' From 20, 30 would pass 25, so limit_akhir is clamped to 25 and limit_awal becomes 20.
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'memanggil limit perbaris dan cek navigasi record
        sqlcmd = commandsql_umum + " limit " & limit_awal & "," & interval
        execute_commandsql(sqlcmd, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
#End Region
End Class
