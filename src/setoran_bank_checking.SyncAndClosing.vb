' Recalculates and closes bank deposit records in setoran_bank_checking. For a deposit, it reads
' the matching nomor_bank rows by no_deposit. For each bank_number it sums pay from
' entry_collection joined to its items where status_LHI is '1', and falls back to the backup
' tables when that sum is 0. The total is written back as jumlah_pelunasan, with margin set to the
' deposit amount minus that total. Recalculation runs over all deposits with status '0', over
' checked rows or over the selected row, and closing sets status '1' for selected or checked rows.
' Two toolbar buttons switch ListView1's checkbox mode, which the batch handlers require, and the
' handlers share the connections conn, conn2 and conn3, closing them and calling refreshall when
' done.
Imports MySql.Data.MySqlClient
Partial Public Class setoran_bank_checking
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recalculates every deposit whose status is '0', taking the deposit number and amount from
    ''' the database rather than from ListView1. It ends by closing all three connections and
    ''' calling refreshall, so the list shows the stored figures.
    ''' </summary>
    Private Sub ButtonItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem2.Click
        Dim sqlcommand1, sqlcommand3, sqlcommand4 As MySqlCommand
        Dim data_sekarang1, data_setoran, data_sekarang3 As MySqlDataReader
        Dim sqlcommand2 As MySqlCommand
        Dim data_sekarang2 As MySqlDataReader
        Dim query, query1, query2 As String
        Dim amount_total As Double
        ' conn2 carries the outer deposit reader, conn3 the bank-number reader and conn the sums
        ' and updates. A MySQL connection allows only one open data reader at a time, so the
        ' nested reads and writes need three connections while data_setoran stays open.
        If conn2.State <> ConnectionState.Open Then
            conn2.Open()
        End If
        ' Only rows still at status '0' are picked up; the closing handlers below set status to
        ' '1', which removes a row from this pass.
        query1 = "select * from setoran_bank_checking where status = '0' "
        sqlcommand3 = New MySqlCommand(query1, conn2)
        data_setoran = sqlcommand3.ExecuteReader()
        If conn3.State <> ConnectionState.Open Then
            conn3.Open()
        End If
        Do While data_setoran.Read
            'untuk no Bank
            query2 = "select * from nomor_bank where no_deposit = @no_deposit "
            sqlcommand4 = New MySqlCommand(query2, conn3)
            ' A deposit with no nomor_bank rows skips the inner loop and is written back with
            ' pelunasan 0 and margin equal to its full amount.
            sqlcommand4.Parameters.AddWithValue("@no_deposit", data_setoran.GetString("nomor_urut_setoran"))
            data_sekarang3 = sqlcommand4.ExecuteReader()
            If conn.State <> ConnectionState.Open Then
                conn.Open()
            End If
            ' pelunasan is reset for every deposit and accumulates across all of its bank numbers,
            ' so no total carries over from the previous deposit.
            Dim pelunasan As Double = 0
            Dim avail As Double
            Dim used As Double
            avail = 0
            used = 0
            pelunasan = 0
            Do While data_sekarang3.Read()
                ' Reset for each bank number, so a sum from the previous bank number cannot affect
                ' this one's fallback test.
                amount_total = 0
                ' Without GROUP BY, the SUM query returns exactly one row; when no paid item
                ' matches, that row's total is NULL.
                query = "select  sum(pay) as total from entry_collection a, entry_collection_item b where a.nomor = b.nomor and  a.bank_number = @bank_number and a.status_LHI = '1' "
                sqlcommand1 = New MySqlCommand(query, conn)
                sqlcommand1.Parameters.AddWithValue("@bank_number", data_sekarang3.GetString("bank_number"))
                data_sekarang1 = sqlcommand1.ExecuteReader()

                Do While data_sekarang1.Read()
                    ' NULL maps to 0, and that 0 is what triggers the backup lookup. Otherwise the
                    ' text is converted to Double by Visual Basic's implicit conversion, so
                    ' "150000" becomes 150000.
                    If IsDBNull(data_sekarang1("total")) Or data_sekarang1("total") Is Nothing Then
                        amount_total = 0
                    Else
                        amount_total = data_sekarang1.GetString("total")
                    End If
                Loop
                data_sekarang1.Close()
                sqlcommand1.Dispose()

                data_sekarang1 = sqlcommand1.ExecuteReader()
                data_sekarang1.Close()
                sqlcommand1.Dispose()
                ' The live sum is added before the fallback test. The fallback runs only when this
                ' sum is 0, so no bank number is counted from both sets of tables.
                pelunasan = pelunasan + amount_total
                'kalo gak ada di production, cari di backupan
                If amount_total = 0 Then
                    ' Same sum against the backup tables. For example, if the live tables give
                    ' NULL (0) and the backup gives 200000, pelunasan grows by 200000; if the
                    ' backup is also NULL, nothing is added.
                    query = "select  sum(pay) as total from entry_collection_backup a, entry_collection_item_backup b where a.nomor = b.nomor and  a.bank_number = @bank_number and a.status_LHI = '1' "
                    sqlcommand1 = New MySqlCommand(query, conn)
                    sqlcommand1.Parameters.AddWithValue("@bank_number", data_sekarang3.GetString("bank_number"))
                    data_sekarang1 = sqlcommand1.ExecuteReader()

                    Do While data_sekarang1.Read()
                        If IsDBNull(data_sekarang1("total")) Or data_sekarang1("total") Is Nothing Then
                            amount_total = 0
                        Else
                            amount_total = data_sekarang1.GetString("total")
                        End If
                    Loop
                    data_sekarang1.Close()
                    sqlcommand1.Dispose()

                    data_sekarang1 = sqlcommand1.ExecuteReader()
                    data_sekarang1.Close()
                    sqlcommand1.Dispose()
                    pelunasan = pelunasan + amount_total
                End If

            Loop

            ' avail is the deposit's own amount as stored, and it is the base from which the
            ' margin below is computed.
            avail = data_setoran.GetString("jumlah_setoran_bank")
            used = data_setoran.GetString("margin")

            ' Only the key is parameterised; pelunasan and the computed margin are put into the
            ' statement text. For example, an amount of 1000000 with pelunasan 950000 stores
            ' jumlah_pelunasan 950000 and margin 50000, while an overpayment stores a negative
            ' margin.
            query = "update setoran_bank_checking set jumlah_pelunasan = '" & pelunasan & "',margin = '" & avail - pelunasan & "' where nomor_urut_setoran = @nomor_urut_setoran"
            sqlcommand2 = New MySqlCommand(query, conn)
            sqlcommand2.Parameters.AddWithValue("@nomor_urut_setoran", data_setoran.GetString("nomor_urut_setoran"))
            ' The UPDATE runs through ExecuteReader, and the reader is closed at once so conn is
            ' free for the next deposit's queries.
            data_sekarang2 = sqlcommand2.ExecuteReader()
            data_sekarang2.Close()
            sqlcommand2.Dispose()
            ' The bank-number reader must be closed before the next outer iteration, because conn3
            ' runs the next deposit's nomor_bank query.
            data_sekarang3.Close()
            sqlcommand4.Dispose()
        Loop
        data_setoran.Close()
        sqlcommand3.Dispose()
        ' The connections are closed only after the outer reader has been closed.
        conn.Close()
        conn2.Close()
        conn3.Close()
        refreshall()
    End Sub

    ''' <summary>
    ''' Turns on checkbox mode and swaps the toolbar buttons; ButtonItem1 and ButtonItem3 exit at
    ''' once unless this mode is on.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ListView1.CheckBoxes = True
        Me.ToolStripButton1.Visible = False
        Me.ToolStripButton2.Visible = True
    End Sub

    ''' <summary>
    ''' Leaves checkbox mode and restores ToolStripButton1, so the batch handlers exit early again.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ListView1.CheckBoxes = False
        Me.ToolStripButton1.Visible = True
        Me.ToolStripButton2.Visible = False
    End Sub
    ''' <summary>
    ''' Recalculates only the checked rows with the same live-then-backup summing as
    ''' ButtonItem2_Click. Here the deposit number and amount come from ListView1 text instead of
    ''' the database.
    ''' </summary>
    Private Sub ButtonItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem1.Click
        If ListView1.CheckBoxes = False Then
            Exit Sub
        End If
        If conn3.State <> ConnectionState.Open Then
            conn3.Open()
        End If
        Dim data_sekarang1 As MySqlDataReader
        Dim sqlcommand1, sqlcommand2, sqlcommand4 As MySqlCommand
        Dim data_sekarang2, data_sekarang3 As MySqlDataReader
        Dim query, query2 As String
        For i As Integer = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Checked = True Then
                ' The column three from the end holds the row status; any row not showing
                ' "Process" is skipped without a message.
                If ListView1.Items(i).SubItems(ListView1.Columns.Count - 3).Text <> "Process" Then Continue For
                Dim margin As Double = 0
                Dim jumlah_setoran_bank As Double = 0
                Dim pelunasan As Double = 0
                'untuk no Bank
                query2 = "select * from nomor_bank where no_deposit = @no_deposit "
                sqlcommand4 = New MySqlCommand(query2, conn3)
                ' The first column's text is the deposit number, used here as no_deposit and later
                ' as nomor_urut_setoran in the update.
                sqlcommand4.Parameters.AddWithValue("@no_deposit", ListView1.Items(i).Text)
                data_sekarang3 = sqlcommand4.ExecuteReader()
                If conn.State <> ConnectionState.Open Then
                    conn.Open()
                End If
                Dim avail As Double
                Dim used As Double
                avail = 0
                used = 0
                pelunasan = 0
                Do While data_sekarang3.Read()
                    ' Declared inside the loop, so each bank number starts from 0 before its live
                    ' and backup sums.
                    Dim amount_total As Double = 0
                    query = "select  sum(pay) as total from entry_collection a, entry_collection_item b where a.nomor = b.nomor and  a.bank_number = @bank_number and a.status_LHI = '1' "
                    sqlcommand1 = New MySqlCommand(query, conn)
                    sqlcommand1.Parameters.AddWithValue("@bank_number", data_sekarang3.GetString("bank_number"))
                    data_sekarang1 = sqlcommand1.ExecuteReader()

                    Do While data_sekarang1.Read()
                        If IsDBNull(data_sekarang1("total")) Or data_sekarang1("total") Is Nothing Then
                            amount_total = 0
                        Else
                            amount_total = data_sekarang1.GetString("total")
                        End If
                    Loop
                    data_sekarang1.Close()
                    sqlcommand1.Dispose()

                    data_sekarang1 = sqlcommand1.ExecuteReader()
                    data_sekarang1.Close()
                    sqlcommand1.Dispose()
                    pelunasan = pelunasan + amount_total
                    If amount_total = 0 Then
                        query = "select  sum(pay) as total from entry_collection_backup a, entry_collection_item_backup b where a.nomor = b.nomor and  a.bank_number = @bank_number and a.status_LHI = '1' "
                        sqlcommand1 = New MySqlCommand(query, conn)
                        sqlcommand1.Parameters.AddWithValue("@bank_number", data_sekarang3.GetString("bank_number"))
                        data_sekarang1 = sqlcommand1.ExecuteReader()

                        Do While data_sekarang1.Read()
                            If IsDBNull(data_sekarang1("total")) Or data_sekarang1("total") Is Nothing Then
                                amount_total = 0
                            Else
                                amount_total = data_sekarang1.GetString("total")
                            End If
                        Loop
                        data_sekarang1.Close()
                        sqlcommand1.Dispose()

                        data_sekarang1 = sqlcommand1.ExecuteReader()
                        data_sekarang1.Close()
                        sqlcommand1.Dispose()
                        pelunasan = pelunasan + amount_total
                    End If

                Loop

                ' Dots are removed before the implicit conversion to Double, so "1.250.000"
                ' becomes 1250000.
                jumlah_setoran_bank = Replace(ListView1.Items(i).SubItems(2).Text, ".", "")
                margin = Replace(ListView1.Items(i).SubItems(7).Text, ".", "")

                ' Same write-back as the all-rows pass: margin is the list's amount from column 2
                ' minus pelunasan, and the row is keyed by its first-column text.
                query = "update setoran_bank_checking set jumlah_pelunasan = '" & pelunasan & "',margin = '" & jumlah_setoran_bank - pelunasan & "' where nomor_urut_setoran = @nomor_urut_setoran"
                sqlcommand2 = New MySqlCommand(query, conn)
                sqlcommand2.Parameters.AddWithValue("@nomor_urut_setoran", ListView1.Items(i).Text)
                data_sekarang2 = sqlcommand2.ExecuteReader()
                data_sekarang2.Close()
                sqlcommand2.Dispose()
                ' Closed for each checked row because conn3 is reused for the next row's
                ' nomor_bank query; conn and conn3 stay open until the loop ends.
                data_sekarang3.Close()
                sqlcommand4.Dispose()
            End If
        Next
        conn.Close()
        conn3.Close()
        refreshall()
    End Sub
    ''' <summary>
    ''' Recalculates only the first selected row. Unlike the batch handler, it refuses a row whose
    ''' status column is not "Process" with an access-denied message instead of skipping it.
    ''' </summary>
    Private Sub ButtonItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem4.Click

        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If

        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        If ListView1.SelectedItems(0).SubItems(ListView1.Columns.Count - 3).Text <> "Process" Then
            MsgBox("Sorry, Access denied !!!")
            Exit Sub
        End If

        If conn3.State <> ConnectionState.Open Then
            conn3.Open()
        End If
        Dim data_sekarang1 As MySqlDataReader
        Dim sqlcommand1, sqlcommand2, sqlcommand4 As MySqlCommand
        Dim data_sekarang2, data_sekarang3 As MySqlDataReader
        Dim query, query2 As String
        If ListView1.SelectedItems(0).SubItems(ListView1.Columns.Count - 3).Text = "Process" Then
            Dim margin As Double = 0
            Dim jumlah_setoran_bank As Double = 0
            Dim pelunasan As Double = 0
            'untuk no Bank
            query2 = "select * from nomor_bank where no_deposit = @no_deposit "
            sqlcommand4 = New MySqlCommand(query2, conn3)
            ' Only SelectedItems(0) is used, so when several rows are selected the others are
            ' ignored.
            sqlcommand4.Parameters.AddWithValue("@no_deposit", ListView1.SelectedItems(0).Text)
            data_sekarang3 = sqlcommand4.ExecuteReader()
            If conn.State <> ConnectionState.Open Then
                conn.Open()
            End If
            Dim avail As Double
            Dim used As Double
            avail = 0
            used = 0
            pelunasan = 0
            ' Each bank number gets the same live-then-backup sum as in the other recalculation
            ' handlers.
            Do While data_sekarang3.Read()
                Dim amount_total As Double = 0
                query = "select  sum(pay) as total from entry_collection a, entry_collection_item b where a.nomor = b.nomor and  a.bank_number = @bank_number and a.status_LHI = '1' "
                sqlcommand1 = New MySqlCommand(query, conn)
                sqlcommand1.Parameters.AddWithValue("@bank_number", data_sekarang3.GetString("bank_number"))
                data_sekarang1 = sqlcommand1.ExecuteReader()

                Do While data_sekarang1.Read()
                    If IsDBNull(data_sekarang1("total")) Or data_sekarang1("total") Is Nothing Then
                        amount_total = 0
                    Else
                        amount_total = data_sekarang1.GetString("total")
                    End If
                Loop
                data_sekarang1.Close()
                sqlcommand1.Dispose()

                data_sekarang1 = sqlcommand1.ExecuteReader()
                data_sekarang1.Close()
                sqlcommand1.Dispose()
                pelunasan = pelunasan + amount_total
                If amount_total = 0 Then
                    query = "select  sum(pay) as total from entry_collection_backup a, entry_collection_item_backup b where a.nomor = b.nomor and  a.bank_number = @bank_number and a.status_LHI = '1' "
                    sqlcommand1 = New MySqlCommand(query, conn)
                    sqlcommand1.Parameters.AddWithValue("@bank_number", data_sekarang3.GetString("bank_number"))
                    data_sekarang1 = sqlcommand1.ExecuteReader()

                    Do While data_sekarang1.Read()
                        If IsDBNull(data_sekarang1("total")) Or data_sekarang1("total") Is Nothing Then
                            amount_total = 0
                        Else
                            amount_total = data_sekarang1.GetString("total")
                        End If
                    Loop
                    data_sekarang1.Close()
                    sqlcommand1.Dispose()

                    data_sekarang1 = sqlcommand1.ExecuteReader()
                    data_sekarang1.Close()
                    sqlcommand1.Dispose()
                    pelunasan = pelunasan + amount_total
                End If

            Loop

            jumlah_setoran_bank = Replace(ListView1.SelectedItems(0).SubItems(2).Text, ".", "")
            margin = Replace(ListView1.SelectedItems(0).SubItems(7).Text, ".", "")

            ' Stores the total and margin for the selected deposit; refreshall at the end reloads
            ' the list from these stored values.
            query = "update setoran_bank_checking set jumlah_pelunasan = '" & pelunasan & "',margin = '" & jumlah_setoran_bank - pelunasan & "' where nomor_urut_setoran = @nomor_urut_setoran"
            sqlcommand2 = New MySqlCommand(query, conn)
            sqlcommand2.Parameters.AddWithValue("@nomor_urut_setoran", ListView1.SelectedItems(0).Text)
            data_sekarang2 = sqlcommand2.ExecuteReader()
            data_sekarang2.Close()
            sqlcommand2.Dispose()
            data_sekarang3.Close()
            sqlcommand4.Dispose()
        End If
        conn.Close()
        conn3.Close()
        refreshall()
    End Sub

    ''' <summary>
    ''' Closes the first selected deposit by setting status '1' after a Yes/No confirmation. When
    ''' Menu_Utama.LabelItem1.Text is "1" and the margin column is not "0", the close needs the
    ''' generate_activate dialog to end with value "1", and the log text records that route.
    ''' </summary>
    Private Sub ButtonItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem5.Click
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        Dim sqlcommandtext As String
        Dim result As Boolean = True
        If ListView1.Items.Count <> 0 Then
            Dim answer As Integer = MsgBox("Are you sure this transaction will be closed?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Information")
            If answer = vbNo Then
                Exit Sub
            End If
            If Menu_Utama.LabelItem1.Text = "1" Then
                ' Column 7 is compared as text, so any margin text other than exactly "0" takes
                ' the dialog route.
                If ListView1.SelectedItems(0).SubItems(7).Text <> "0" Then
                    Dim tambahan_versi2_yangtahu_sendiri As New generate_activate
                    tambahan_versi2_yangtahu_sendiri.ShowDialog()
                    ' If the dialog ends with any other value, nothing is updated and no message
                    ' is shown.
                    If tambahan_versi2_yangtahu_sendiri.value = "1" Then
                        ' The WHERE clause matches the deposit number, cabang (column 9) and the
                        ' dot-stripped amount, each passed through MySqlHelper.EscapeString. If
                        ' any of them no longer matches the stored row, the UPDATE changes
                        ' nothing.
                        sqlcommandtext = "update setoran_bank_checking set status = '1' where nomor_urut_setoran = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).Text) & "' and cabang = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).SubItems(9).Text) & "' and jumlah_setoran_bank = '" & MySqlHelper.EscapeString(Replace(ListView1.SelectedItems(0).SubItems(2).Text, ".", "")) & "'"
                        ' Success is judged only by the string "done" from execute_commandsql; any
                        ' other result refreshes the list and then shows the failure message.
                        If execute_commandsql(sqlcommandtext, "delete", "") = "done" Then
                            logging("update data deposit bank of branch status (melalui keycode, status done meskipun margin tidak nol) [" & ListView1.SelectedItems(0).Text & "," & ListView1.SelectedItems(0).SubItems(1).Text & "]")
                            MsgBox("Done", MsgBoxStyle.Information, "Information")
                            Call refreshall()
                        Else
                            Call refreshall()
                            MsgBox("Record can not be updated", MsgBoxStyle.Information, "Information")
                        End If
                    End If
                Else
                    sqlcommandtext = "update setoran_bank_checking set status = '1' where nomor_urut_setoran = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).Text) & "' and cabang = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).SubItems(9).Text) & "' and jumlah_setoran_bank = '" & MySqlHelper.EscapeString(Replace(ListView1.SelectedItems(0).SubItems(2).Text, ".", "")) & "'"
                    If execute_commandsql(sqlcommandtext, "delete", "") = "done" Then
                        logging("update data deposit bank of branch status [" & ListView1.SelectedItems(0).Text & "," & ListView1.SelectedItems(0).SubItems(1).Text & "]")
                        MsgBox("Done", MsgBoxStyle.Information, "Information")
                        Call refreshall()
                    Else
                        Call refreshall()
                        MsgBox("Record can not be updated", MsgBoxStyle.Information, "Information")
                    End If
                End If
            Else
                ' When LabelItem1 is not "1", the selected row is closed whatever its margin.
                sqlcommandtext = "update setoran_bank_checking set status = '1' where nomor_urut_setoran = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).Text) & "' and cabang = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).SubItems(9).Text) & "' and jumlah_setoran_bank = '" & MySqlHelper.EscapeString(Replace(ListView1.SelectedItems(0).SubItems(2).Text, ".", "")) & "'"
                If execute_commandsql(sqlcommandtext, "delete", "") = "done" Then
                    logging("update data deposit bank of branch status [" & ListView1.SelectedItems(0).Text & "," & ListView1.SelectedItems(0).SubItems(1).Text & "]")
                    MsgBox("Done", MsgBoxStyle.Information, "Information")
                    Call refreshall()
                Else
                    Call refreshall()
                    MsgBox("Record can not be updated", MsgBoxStyle.Information, "Information")
                End If
            End If
        Else
            hapus.Enabled = False : ubah.Enabled = False
            MsgBox("Sorry,Record does not exist", MsgBoxStyle.Information, "Information")
        End If
        ' Runs after every path except an empty selection or a No answer, including the failure,
        ' cancelled-dialog and empty-list branches.
        Call execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Batch form of the close. After one confirmation, it sets status '1' for each checked row in
    ''' "Process" state and collects failures in result instead of showing a message per row.
    ''' </summary>
    Private Sub ButtonItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem3.Click
        If ListView1.CheckBoxes = False Then
            Exit Sub
        End If
        Dim sqlcommandtext As String
        Dim result As Boolean = True
        If ListView1.Items.Count <> 0 Then
            Dim answer As Integer = MsgBox("Are you sure this transaction will be closed?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Information")
            If answer = vbNo Then
                Exit Sub
            End If
            For i As Integer = 0 To ListView1.Items.Count - 1
                If ListView1.Items(i).Checked = True Then
                    If ListView1.Items(i).SubItems(ListView1.Columns.Count - 3).Text <> "Process" Then Continue For
                    If Menu_Utama.LabelItem1.Text = "1" Then
                        ' With LabelItem1 at "1", checked rows whose margin column is not "0" fall
                        ' into the empty branch and stay open with no dialog or message; only rows
                        ' showing "0" are updated.
                        If ListView1.Items(i).SubItems(7).Text <> "0" Then
                        Else
                            sqlcommandtext = "update setoran_bank_checking set status = '1' where nomor_urut_setoran = '" & MySqlHelper.EscapeString(ListView1.Items(i).Text) & "' and cabang = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(9).Text) & "' and jumlah_setoran_bank = '" & MySqlHelper.EscapeString(Replace(ListView1.Items(i).SubItems(2).Text, ".", "")) & "'"
                            If execute_commandsql(sqlcommandtext, "update", "") = "done" Then
                                logging("update data deposit bank of branch status [" & ListView1.Items(i).Text & "," & ListView1.Items(i).SubItems(1).Text & "]")
                            Else
                                ' One failed update marks the whole batch as failed, but the loop
                                ' still tries the remaining checked rows.
                                result = False
                            End If
                        End If
                    Else
                        sqlcommandtext = "update setoran_bank_checking set status = '1' where nomor_urut_setoran = '" & MySqlHelper.EscapeString(ListView1.Items(i).Text) & "' and cabang = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(9).Text) & "' and jumlah_setoran_bank = '" & MySqlHelper.EscapeString(Replace(ListView1.Items(i).SubItems(2).Text, ".", "")) & "'"
                        If execute_commandsql(sqlcommandtext, "update", "") = "done" Then
                            logging("update data deposit bank of branch status [" & ListView1.Items(i).Text & "," & ListView1.Items(i).SubItems(1).Text & "]")
                        Else
                            result = False
                        End If
                    End If
                End If

            Next
            ' Done is shown only when every attempted row update returned done. Skipped rows
            ' leave no message.
            If result Then
                MsgBox("Done", MsgBoxStyle.Information, "Information")
            Else
                MsgBox("Record can not be updated", MsgBoxStyle.Information, "Information")
            End If
            ' refreshall runs once after the whole loop rather than after each row.
            Call refreshall()

        Else
            hapus.Enabled = False : ubah.Enabled = False
            MsgBox("Sorry,Record does not exist", MsgBoxStyle.Information, "Information")
        End If
        ' Runs after every path except checkbox mode being off or a No answer.
        Call execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
End Class
