' Runs one SQL string against MySQL and acts on the result according to a mode string. "select"
' refills ListView4 with stripe-shaded rows. "count" returns a row count as text. "navigation"
' uses that count with the form's limit_awal, limit_akhir and interval values to set the paging
' label and the first/previous/next/last buttons. Any other mode just executes the statement. The
' connection is reset before each run and conn and conn2 are closed after it. The method returns
' "done", the count text, or "fail" when konek_database reports no connection.
Imports MySql.Data.MySqlClient
Partial Public Class incentive_bonus_collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Last scalar result from the "count" or "navigasi" modes, kept on the form between calls.
    ''' </summary>
    Dim jumlah_record As Integer
    Dim item As ListViewItem
    Dim item2 As ListViewItem
    Dim item4 As ListViewItem

    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim query_sql As MySqlCommand
        Dim i_listview As Integer = 0
        Dim tipe_insert As String = ""
        Dim reader As MySqlDataReader
        Dim hasil_query As String = ""
        ' Closing first lets the Open below succeed even if an earlier call left conn open, since
        ' opening an already open MySqlConnection throws.
        conn.Close()
        Dim c As Boolean = konek_database()
        If c = True Then
            conn.Open()
            query_sql = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ' Clearing first makes the fetched rows replace the previous page instead of
                    ' appending to it.
                    ListView4.Items.Clear()
                    reader = query_sql.ExecuteReader
                    i_listview = 0
                    While reader.Read
                        ' The query must return these named columns, because each one is read by
                        ' name into a column of the row.
                        item = ListView4.Items.Add(reader.GetString("code_2in1"))
                        item.SubItems.Add(reader.GetString("nama_2in1"))
                        item.SubItems.Add(reader.GetString("incentive"))
                        item.SubItems.Add(reader.GetString("incentive_lain"))
                        item.SubItems.Add(reader.GetString("bonus"))
                        item.SubItems.Add(reader.GetString("bonus_bulanan"))
                        item.SubItems.Add(reader.GetString("bonus_semester"))
                        item.SubItems.Add(reader.GetString("bonus_tahunan"))
                        item.Tag = reader.GetString("code_2in1")
                        ListView4.Items(i_listview).Tag = reader.GetString("code_2in1")

                        ' Because the list was just cleared, i_listview equals the new row's
                        ' index. Even rows get light blue and odd rows white.
                        If i_listview Mod 2 = 0 Then
                            ListView4.Items(i_listview).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView4.Items(i_listview).BackColor = Color.White
                        End If
                        i_listview = i_listview + 1
                    End While
                    reader.Close()
                    query_sql.Dispose()
                    hasil_query = "done"
                Case "count"
                    jumlah_record = query_sql.ExecuteScalar
                    ' Str puts a leading space before non-negative numbers, so a count of 42 is
                    ' returned as " 42".
                    hasil_query = Str(jumlah_record)
                    query_sql.Dispose()
                Case "navigasi"
                    jumlah_record = query_sql.ExecuteScalar
                    ' When the total does not exceed the window start, everything fits on one
                    ' page, so all four navigation buttons are disabled.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel1.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False


                    ElseIf (jumlah_record <= interval) Then
                        ' When the total fits within interval, the label runs from the window
                        ' start to the total and all navigation buttons are disabled.
                        ToolStripLabel1.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False

                    ElseIf ((jumlah_record >= limit_awal) And (jumlah_record <= limit_akhir)) Then
                        ' The total ends inside the current window. The first window only allows
                        ' moving forward, and a later window only allows moving back.
                        ToolStripLabel1.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
                        If limit_awal = 0 Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        Else
                            If jumlah_record = limit_akhir Then
                                first1.Enabled = True
                                previous1.Enabled = True
                                next1.Enabled = False
                                last1.Enabled = False
                            Else
                                first1.Enabled = True
                                previous1.Enabled = True
                                next1.Enabled = False
                                last1.Enabled = False
                            End If
                        End If

                    ElseIf (jumlah_record > limit_akhir) Then
                        ' More records than the window end means more pages follow. For example,
                        ' with interval 10, limit_awal 10, limit_akhir 20 and 25 records, the
                        ' label reads "11 - 20 dari 25" and all four buttons are enabled.
                        ToolStripLabel1.Text = (limit_awal + 1) & " - " & limit_akhir & " dari " & jumlah_record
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
                    query_sql.Dispose()
                    hasil_query = "done"
                Case Else
                    ' Other modes, such as data changes, run through a reader that is closed at
                    ' once, and the rows are ignored.
                    reader = query_sql.ExecuteReader
                    reader.Close()
                    query_sql.Dispose()
                    hasil_query = "done"
            End Select
            ' Closing both connections leaves the next call starting from a closed state.
            conn.Close()
            conn2.Close()
        Else
            hasil_query = "fail"
        End If
        Return hasil_query
    End Function
End Class
