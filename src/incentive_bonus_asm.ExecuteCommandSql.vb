' Runs one SQL command on the shared MySQL connection in connect.conn and acts on it according to
' a query-kind string. "select" reloads ListView1 with striped rows, and "count" returns a scalar
' as text. "navigasi" compares a scalar row count with the form's limit_awal, limit_akhir and
' interval values to set the paging label and the four navigation buttons. Any other kind is only
' executed. The connection is closed before konek_database is checked and closed again afterwards,
' so each call starts and ends with it closed.
Imports MySql.Data.MySqlClient
Partial Public Class incentive_bonus_asm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the last scalar read by "count" or "navigasi"; as a field it keeps that value after
    ''' the call returns.
    ''' </summary>
    Dim jumlah_record As Integer
    ''' <summary>
    ''' Refers to the row most recently added by the "select" branch.
    ''' </summary>
    Dim item As ListViewItem
    Dim item2 As ListViewItem
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim x As String = ""
        Dim i As Integer
        Dim a As String = ""
        Dim reader As MySqlDataReader
        Dim out As String = ""
        Dim mysqlcom As MySqlCommand
        ' Closing first lets the Open below succeed even if an earlier call left the connection
        ' open, since opening an already open MySqlConnection throws.
        connect.conn.Close()
        Dim konek As Boolean = konek_database()
        Dim col() As String
        If konek = True Then
            connect.conn.Open()
            mysqlcom = New MySqlCommand(commandsql, connect.conn)
            Select Case jenis_query
                Case "select"
                    Me.ListView1.Items.Clear()
                    reader = mysqlcom.ExecuteReader
                    ' The list was just cleared, so i matches the index of the item added in each
                    ' pass and Items(i) is that new row.
                    i = 0
                    While reader.Read
                        item = Me.ListView1.Items.Add(reader.GetString("code_asm"))
                        item.SubItems.Add(reader.GetString("nama_asm"))
                        item.SubItems.Add(reader.GetString("incentive"))
                        item.SubItems.Add(reader.GetString("incentive_lain"))

                        item.SubItems.Add(reader.GetString("bonus"))
                        item.SubItems.Add(reader.GetString("bonus_bulanan"))
                        item.SubItems.Add(reader.GetString("bonus_semester"))
                        item.SubItems.Add(reader.GetString("bonus_tahunan"))
                        item.Tag = reader.GetString("code_asm")
                        Me.ListView1.Items(i).Tag = reader.GetString("code_asm")
                        ' Rows 0, 2, 4 and so on get the light blue background, and odd rows get
                        ' white.
                        If i Mod 2 = 0 Then
                            Me.ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            Me.ListView1.Items(i).BackColor = Color.White
                        End If
                        i = i + 1
                    End While
                    reader.Close()
                    mysqlcom.Dispose()
                    out = "done"
                Case "count"
                    ' The scalar is converted to Integer when stored.
                    jumlah_record = mysqlcom.ExecuteScalar
                    ' Str puts a leading space before non-negative numbers, so a count of 42 is
                    ' returned as " 42".
                    out = Str(jumlah_record)
                    mysqlcom.Dispose()

                Case "navigasi"
                    jumlah_record = mysqlcom.ExecuteScalar

                    ' The branches are tested in order, so the first matching range decides the
                    ' label and buttons.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel1.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record

                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record <= interval Then
                        ToolStripLabel1.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
                        ToolStripLabel1.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
                        If limit_awal = 0 Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        ElseIf jumlah_record <= limit_akhir Then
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
                    ElseIf jumlah_record > limit_akhir Then
                        ' For example, with 100 rows, limit_awal 0 and limit_akhir 20, the label
                        ' reads "1 - 20 dari 100", and only next and last are enabled.
                        ToolStripLabel1.Text = (limit_awal + 1) & " - " & limit_akhir & " dari " & jumlah_record
                        If limit_awal = 0 Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        ElseIf jumlah_record = limit_akhir Then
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
                    mysqlcom.Dispose()
                    out = "done"
                Case Else
                    ' The reader is closed without reading any rows, so this branch only runs the
                    ' command.
                    reader = mysqlcom.ExecuteReader

                    reader.Close()
                    mysqlcom.Dispose()
                    out = "done"

            End Select
            ' Both conn and conn2 are closed after any query kind.
            connect.conn.Close()
            connect.conn2.Close()

        Else
            ' This value is returned when konek_database reports False, and no command is run.
            out = "fail"
        End If
        Return out
    End Function
End Class
