' Runs one SQL statement against MySQL and acts on it according to a mode string. The modes fill
' ListView4 with incentive and bonus rows, return a row count, set the paging label and buttons,
' or simply execute the statement. The shared connection conn is closed and reopened on each call,
' and only after konek_database returns True. The paging mode reads limit_awal, limit_akhir and
' interval from the form and stores the count in jumlah_record. The result is "done", the count as
' text, or "fail".
Imports MySql.Data.MySqlClient
Partial Public Class incentive_bonus_collector_back
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the last scalar returned in "count" or "navigasi" mode, so the value outlives the
    ''' call.
    ''' </summary>
    Dim jumlah_record As Integer
    Dim item As ListViewItem
    Dim item2 As ListViewItem
    Dim item4 As ListViewItem

    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim commandeksekusi2 As String = ""
        Dim i As Integer

        Dim selectsql_additional As String = ""
        Dim dr As MySqlDataReader
        Dim result_query As String = ""

        ' Closing first means the Open below does not throw if an earlier call left conn open.
        conn.Close()
        Dim koneksidb As Boolean = konek_database()
        If koneksidb = True Then

            conn.Open()
            Dim dbcmd As MySqlCommand
            dbcmd = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ' Clearing first keeps the row counter i equal to each new item's position,
                    ' which the Tag and colour lines rely on.
                    ListView4.Items.Clear()
                    dr = dbcmd.ExecuteReader()
                    i = 0
                    While dr.Read
                        ' Columns are read by name, so commandsql must return all eight of these
                        ' columns.
                        item = ListView4.Items.Add(dr.GetString("code_2in1"))
                        item.SubItems.Add(dr.GetString("nama_2in1"))
                        item.SubItems.Add(dr.GetString("incentive"))
                        item.SubItems.Add(dr.GetString("incentive_lain"))
                        item.SubItems.Add(dr.GetString("bonus"))
                        item.SubItems.Add(dr.GetString("bonus_bulanan"))
                        item.SubItems.Add(dr.GetString("bonus_semester"))
                        item.SubItems.Add(dr.GetString("bonus_tahunan"))
                        item.Tag = dr.GetString("code_2in1")
                        ListView4.Items.Item(i).Tag = dr.GetString("code_2in1")

                        ' Rows are striped: rows 0, 2, 4 get light blue and rows 1, 3, 5 get
                        ' white.
                        If i Mod 2 = 0 Then
                            ListView4.Items.Item(i).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView4.Items.Item(i).BackColor = Color.White

                        End If
                        i += 1
                    End While
                    dr.Close()
                    dbcmd.Dispose()
                    result_query = "done"

                Case "count"
                    jumlah_record = dbcmd.ExecuteScalar
                    ' Str puts a leading space before a non-negative number, so a count of 42 is
                    ' returned as " 42".
                    result_query = Str(jumlah_record)
                    dbcmd.Dispose()
                Case "navigasi"
                    jumlah_record = dbcmd.ExecuteScalar
                    ' Example: with limit_awal 0, limit_akhir 10, interval 10 and 25 records, this
                    ' test and the next two fail and the final branch applies. The label becomes
                    ' "1 - 10 dari 25", First and Previous are disabled, and Next and Last are
                    ' enabled.
                    If jumlah_record <= limit_awal Then
                        ' If the count does not pass the start offset, the count is shown as both
                        ' the range and the total, and all four buttons are disabled.
                        ToolStripLabel1.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    Else
                        ' Every record fits in one interval-sized page, so no paging buttons are
                        ' needed.
                        If jumlah_record <= interval Then
                            ToolStripLabel1.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = False
                            last1.Enabled = False
                        Else
                            ' The current page reaches the end of the data, so the label's range
                            ' stops at the record count.
                            If jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
                                ToolStripLabel1.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
                                ' At offset 0, only the forward buttons are enabled.
                                If limit_awal = 0 Then
                                    first1.Enabled = False
                                    previous1.Enabled = False
                                    next1.Enabled = True
                                    last1.Enabled = True
                                Else
                                    If jumlah_record <= limit_akhir Then
                                        first1.Enabled = True
                                        previous1.Enabled = True
                                        next1.Enabled = False
                                        last1.Enabled = False
                                    Else
                                        first1.Enabled = True
                                        previous1.Enabled = True
                                        next1.Enabled = True
                                        last1.Enabled = True
                                    End If
                                End If
                            Else
                                ' More records lie past this page, so the label shows the page's
                                ' own start and end.
                                If jumlah_record > limit_akhir Then
                                    ToolStripLabel1.Text = limit_awal + 1 & " - " & limit_akhir & " dari " & jumlah_record
                                    If limit_awal = 0 Then
                                        first1.Enabled = False
                                        previous1.Enabled = False
                                        next1.Enabled = True
                                        last1.Enabled = True
                                    Else
                                        If jumlah_record = limit_akhir Then
                                            first1.Enabled = False
                                            previous1.Enabled = False
                                            next1.Enabled = True
                                            last1.Enabled = True
                                        Else
                                            first1.Enabled = True
                                            previous1.Enabled = True
                                            next1.Enabled = True
                                            last1.Enabled = True
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    dbcmd.Dispose()
                    result_query = "done"
                ' Any other mode value runs the statement through a reader, closes it at once and
                ' returns "done".
                Case Else
                    dr = dbcmd.ExecuteReader()
                    dr.Close()
                    dbcmd.Dispose()
                    result_query = "done"
            End Select
            ' Both connections are closed after every mode before the result is returned.
            conn.Close()
            conn2.Close()

        Else
            ' Nothing is executed when konek_database returns False.
            result_query = "fail"
        End If

        Return result_query
    End Function
End Class
