' Runs a SQL string on the MySQL connection held by `connect` and, based on a mode string, fills
' ListView1 with sales order rows, returns a row count, updates the paging label and buttons, or
' just executes the statement. The modes share form-level fields: `item` for the current row,
' `jumlah_record` for the last scalar result, and `limit_awal`, `limit_akhir` and `interval` for
' the paging window. These paging fields must be set before a "navigasi" call. A separate handler
' turns ComboBox1's chosen level into a cascade of enabled combo and button pairs.
Partial Public Class report_populasi_product_backup
    Inherits System.Windows.Forms.Form

    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim konek As Boolean
        Dim atribut_data As String = ""
        Dim jumlah_field As Integer
        Dim data_hasil As String = ""
        Dim data As MySql.Data.MySqlClient.MySqlDataReader
        Dim statusbaca As String = ""
        ' The connection is closed before it is reopened, so Open does not fail when an earlier
        ' call left it open.
        connect.conn.Close()
        ' When `konek_database` returns False, no SQL runs and the method returns "fail".
        konek = konek_database()
        If konek Then
            connect.conn.Open()
            Dim perintah As MySql.Data.MySqlClient.MySqlCommand
            perintah = New MySql.Data.MySqlClient.MySqlCommand(commandsql, connect.conn)
            Select Case jenis_query
                Case "select"
                    ' The list is cleared so that each "select" call replaces the shown rows
                    ' instead of appending to them.
                    ListView1.Items.Clear()
                    data = perintah.ExecuteReader
                    Dim no As Integer = 0
                    Dim tgl2 As Date
                    While data.Read
                        item = ListView1.Items.Add(data.GetString("no_order")) '0
                        ' A string is assigned to a Date through Visual Basic's implicit
                        ' conversion and then rewritten as dd/MM/yyyy for display.
                        tgl2 = data.GetString("deli_date")
                        item.SubItems.Add(Format(tgl2, "dd/MM/yyyy")) '1
                        tgl2 = data.GetString("sp_date")
                        item.SubItems.Add(Format(tgl2, "dd/MM/yyyy")) '2
                        item.SubItems.Add(data.GetString("customer_code")) '3
                        ' `customer_detail` returns a pipe-separated string. Fields 1 to 4 are
                        ' shown in pairs and field 0 is skipped. For example, "x|a|b|c|d" gives
                        ' the columns "a / b" and "c / d". The string needs at least five fields.
                        data_hasil = global1.customer_detail(data.GetString("customer_code"))
                        item.SubItems.Add(Split(data_hasil, "|")(1) & " / " & Split(data_hasil, "|")(2)) '4
                        item.SubItems.Add(Split(data_hasil, "|")(3) & " / " & Split(data_hasil, "|")(4)) '5
                        item.SubItems.Add(data.GetString("asm_code")) '6
                        item.SubItems.Add(data.GetString("tm_code")) '7
                        item.SubItems.Add(data.GetString("db_code")) '8
                        item.SubItems.Add(data.GetString("pd_code")) '9
                        item.SubItems.Add(data.GetString("twoinone_code")) '10
                        item.SubItems.Add(data.GetString("canvas_code")) '11
                        item.SubItems.Add(data.GetString("spv_code")) '12
                        item.SubItems.Add(data.GetString("coordinator_code")) '13
                        item.SubItems.Add(data.GetString("verificator_code")) '14
                        item.SubItems.Add(data.GetString("collector_code")) '15
                        ' The status codes 0 to 4 become text labels. Any other value adds no
                        ' subitem, so that row has one column fewer than the others.
                        If data.GetString("status_actual_of_sales") = "0" Then
                            item.SubItems.Add("Process")
                        Else
                            If data.GetString("status_actual_of_sales") = "1" Then
                                item.SubItems.Add("Accept")
                            Else
                                If data.GetString("status_actual_of_sales") = "2" Then
                                    item.SubItems.Add("Reject")
                                Else
                                    If data.GetString("status_actual_of_sales") = "3" Then
                                        item.SubItems.Add("Cancel")
                                    Else
                                        If data.GetString("status_actual_of_sales") = "4" Then
                                            item.SubItems.Add("Posting")
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        item.Tag = data.GetString("nomor_sales_order")
                        ' Because the list was cleared and `no` counts rows from zero, Items(no)
                        ' is the same row as `item`.
                        ListView1.Items.Item(no).Tag = data.GetString("nomor_sales_order")
                        ' Rows alternate colours: even indexes are light blue and odd indexes are
                        ' white.
                        If no Mod 2 = 0 Then
                            ListView1.Items.Item(no).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items.Item(no).BackColor = Color.White
                        End If

                        no = no + 1
                    End While
                    data.Close()
                    perintah.Dispose()
                    statusbaca = "done"
                Case "count"
                    ' The scalar result is kept in `jumlah_record` and returned through Str, which
                    ' puts a leading space before positive numbers. For example, 25 becomes " 25".
                    jumlah_record = perintah.ExecuteScalar
                    statusbaca = Str(jumlah_record)
                    perintah.Dispose()
                Case "navigasi"
                    jumlah_record = perintah.ExecuteScalar
                    ' The branches are tested in order. For example, with limit_awal=0,
                    ' limit_akhir=20, interval=20 and 50 rows, the first three tests fail and the
                    ' last one matches. That gives "1 - 20 dari 50", with first and previous
                    ' disabled and next and last enabled.
                    If jumlah_record <= limit_awal Then
                        ' When the total does not go past the start offset, the label repeats the
                        ' total three times and every navigation button is disabled.
                        ToolStripLabel1.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record <= interval Then
                        ToolStripLabel1.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
                        ToolStripLabel1.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
                        ' On the first page with more rows ahead, only the forward buttons are
                        ' enabled.
                        If limit_awal = 0 Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        Else
                            ' On a later page that holds the last row, only the backward buttons
                            ' are enabled.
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
                    ElseIf jumlah_record > limit_akhir Then
                        ToolStripLabel1.Text = limit_awal + 1 & " - " & limit_akhir & " dari " & jumlah_record
                        ' The window ends before the last row, so the label shows the window's
                        ' end, not the total. On the first page, only the forward buttons are
                        ' enabled.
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
                    perintah.Dispose()
                    statusbaca = "done"
                ' Any other mode runs the statement and closes the reader at once without reading
                ' rows, which suits statements that return nothing to show.
                Case Else
                    data = perintah.ExecuteReader
                    data.Close()
                    perintah.Dispose()
                    statusbaca = "done"
            End Select
            ' Both shared connections are closed after every successful run, so each call starts
            ' from a closed connection.
            connect.conn.Close()
            connect.conn2.Close()
        Else
            statusbaca = "fail"
        End If
        ' The result is "done" for "select", "navigasi" and other modes, the Str count for
        ' "count", and "fail" when the connection step fails.
        Return statusbaca
    End Function
    ''' <summary>
    ''' Choosing a level enables its combo and button and every level above it. Levels below are
    ''' disabled and cleared, so stale lower choices cannot remain. "Desa" enables everything and
    ''' clears nothing. Any other text leaves the controls unchanged.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Select Case ComboBox1.Text
            Case "Provinsi"
                ComboBox8.Enabled = True
                Button1.Enabled = True
                ComboBox7.Enabled = False
                Button3.Enabled = False
                ComboBox6.Enabled = False
                Button4.Enabled = False
                ComboBox4.Enabled = False
                Button5.Enabled = False
                ComboBox7.Text = ""
                ComboBox7.Items.Clear()
                ComboBox6.Text = ""
                ComboBox6.Items.Clear()
                ComboBox4.Text = ""
                ComboBox4.Items.Clear()
            Case "Kabupaten"
                ComboBox8.Enabled = True
                Button1.Enabled = True
                ComboBox7.Enabled = True
                Button3.Enabled = True
                ComboBox6.Enabled = False
                Button4.Enabled = False
                ComboBox4.Enabled = False
                Button5.Enabled = False
                ComboBox6.Text = ""
                ComboBox6.Items.Clear()
                ComboBox4.Text = ""
                ComboBox4.Items.Clear()
            Case "Kecamatan"
                ComboBox8.Enabled = True
                Button1.Enabled = True
                ComboBox7.Enabled = True
                Button3.Enabled = True
                ComboBox6.Enabled = True
                Button4.Enabled = True
                ComboBox4.Enabled = False
                Button5.Enabled = False
                ComboBox4.Text = ""
                ComboBox4.Items.Clear()
            Case "Desa"
                ComboBox8.Enabled = True
                Button1.Enabled = True
                ComboBox7.Enabled = True
                Button3.Enabled = True
                ComboBox6.Enabled = True
                Button4.Enabled = True
                ComboBox4.Enabled = True
                Button5.Enabled = True
        End Select
    End Sub
    Private Sub ListView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        ' Any runtime error inside this handler is skipped rather than raised.
        On Error Resume Next
        If ListView1.Items.Count <> 0 Then
            If ListView1.SelectedItems.Count <> 0 Then
            End If
        End If
    End Sub
End Class
