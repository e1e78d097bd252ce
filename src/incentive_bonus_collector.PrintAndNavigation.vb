' Prints the incentive and bonus collector lists through Crystal Reports, pages a list query,
' formats dates as SQL text, and looks up product codes and branch codes. The page buttons share
' limit_awal, limit_akhir, interval and jumlah_record with the rest of the class. Each button
' moves that window, then runs commandsql_umum with a MySQL limit clause in "select" mode,
' followed by commandsql_umumqount in "navigasi" mode through execute_commandsql. checking_product
' and checking_product_compound pass their date bounds through toSQLDate and read from
' connect.conn without opening it, while the branch lookup opens and closes that connection
' itself.
Imports System.Data.DataSet
Imports System.Runtime.InteropServices
Partial Public Class incentive_bonus_collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Base query for the list. The page handlers append " limit offset,count" to it, so it must
    ''' not already end in a limit clause.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Companion query that runs unchanged, with no limit appended, in "navigasi" mode after every
    ''' page move.
    ''' </summary>
    Dim commandsql_umumqount As String
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView4.DoubleClick
        On Error Resume Next
        If ListView4.Items.Count <> 0 Then
            If ListView4.SelectedItems.Count <> 0 Then

            End If
        End If
    End Sub

    ''' <summary>
    ''' Prints nothing unless ListView4 has rows. The pilihan_cetak dialog then picks the report:
    ''' value "1" prints ListView4 into incentive_bonus_colection_cetak, and value "2" prints
    ''' ListView2 into incentive_bonus_collection_detail_cetak.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ListView4.Items.Count <> 0 Then
            Dim showing_detail As New pilihan_cetak
            showing_detail.RadioButton1.Text = "Show Detail"
            showing_detail.RadioButton2.Text = "Not Show Detail"

            showing_detail.ShowDialog()
            ' An empty value means the dialog closed without a choice, so no report is built.
            If showing_detail.value <> "" Then
                If showing_detail.value = "1" Then
                    Dim s As New incentive_bonus_colection_cetak

                    Dim datRow As DataRow = Nothing
                    Dim ds As New DataSet

                    ' Add a DataTable to the DataSet
                    ds.Tables.Add("ListViewData")

                    ' Grab the collection of columns in the table
                    Dim dataColumns As DataColumnCollection = ds.Tables(0).Columns

                    ' Add the column headers
                    dataColumns.Add("Field1", Type.GetType("System.String"))
                    dataColumns.Add("Field2", Type.GetType("System.String"))
                    dataColumns.Add("Field3", Type.GetType("System.String"))
                    dataColumns.Add("Field4", Type.GetType("System.String"))
                    dataColumns.Add("Field5", Type.GetType("System.String"))
                    dataColumns.Add("Field6", Type.GetType("System.String"))
                    dataColumns.Add("Field7", Type.GetType("System.String"))
                    dataColumns.Add("Field8", Type.GetType("System.String"))
                    dataColumns.Add("Field9", Type.GetType("System.String"))
                    dataColumns = Nothing

                    ' Every ListView4 row needs at least nine subitems. A shorter row throws an
                    ' out-of-range error from SubItems, and nothing here handles it. All values go
                    ' in as text because every column was declared as String.
                    For Each lv1 As ListViewItem In ListView4.Items
                        datRow = ds.Tables(0).NewRow

                        ' Add the items from the listview to the rows
                        datRow(0) = lv1.SubItems(0).Text
                        datRow(1) = lv1.SubItems(1).Text
                        datRow(2) = lv1.SubItems(2).Text
                        datRow(3) = lv1.SubItems(3).Text
                        datRow(4) = lv1.SubItems(4).Text
                        datRow(5) = lv1.SubItems(5).Text
                        datRow(6) = lv1.SubItems(6).Text
                        datRow(7) = lv1.SubItems(7).Text
                        datRow(8) = lv1.SubItems(8).Text
                        ds.Tables(0).Rows.Add(datRow)
                    Next


                    Dim oText As CrystalDecisions.CrystalReports.Engine.TextObject

                    s.SetDataSource(ds)
                    ' The report must define a text object named "text4". Its design-time text is
                    ' replaced by the fixed title before the viewer opens.
                    oText = s.ReportDefinition.ReportObjects("text4")
                    oText.Text = "Incentive and Bonus Collector"
                    form_cetak.CrystalReportViewer2.ReportSource = s
                    ' ShowDialog blocks, so the DataSet is disposed only after the user closes the
                    ' viewer.
                    form_cetak.ShowDialog()
                    ds.Dispose()
                    ds = Nothing
                ElseIf showing_detail.value = "2" Then
                    ' When ListView2 is empty the detail choice prints nothing, even though
                    ' ListView4 had rows.
                    If ListView2.Items.Count <> 0 Then
                        Dim s As New incentive_bonus_collection_detail_cetak

                        Dim datRow As DataRow = Nothing
                        Dim ds As New DataSet

                        ' Add a DataTable to the DataSet
                        ds.Tables.Add("ListViewData")

                        ' Grab the collection of columns in the table
                        Dim dataColumns As DataColumnCollection = ds.Tables(0).Columns

                        ' Add the column headers
                        dataColumns.Add("Field1", Type.GetType("System.String"))
                        dataColumns.Add("Field2", Type.GetType("System.String"))
                        dataColumns.Add("Field3", Type.GetType("System.String"))
                        dataColumns.Add("Field4", Type.GetType("System.String"))
                        dataColumns.Add("Field5", Type.GetType("System.String"))
                        dataColumns.Add("Field6", Type.GetType("System.String"))
                        dataColumns.Add("Field7", Type.GetType("System.String"))
                        dataColumns.Add("Field8", Type.GetType("System.String"))
                        dataColumns.Add("Field9", Type.GetType("System.String"))
                        dataColumns.Add("Field10", Type.GetType("System.String"))
                        dataColumns = Nothing

                        ' Detail rows need ten subitems each, one more than the summary rows, to
                        ' match the extra Field10 column.
                        For Each lv1 As ListViewItem In ListView2.Items
                            datRow = ds.Tables(0).NewRow

                            ' Add the items from the listview to the rows
                            datRow(0) = lv1.SubItems(0).Text
                            datRow(1) = lv1.SubItems(1).Text
                            datRow(2) = lv1.SubItems(2).Text
                            datRow(3) = lv1.SubItems(3).Text
                            datRow(4) = lv1.SubItems(4).Text
                            datRow(5) = lv1.SubItems(5).Text
                            datRow(6) = lv1.SubItems(6).Text
                            datRow(7) = lv1.SubItems(7).Text
                            datRow(8) = lv1.SubItems(8).Text
                            datRow(9) = lv1.SubItems(9).Text
                            ds.Tables(0).Rows.Add(datRow)
                        Next

                        Dim oText As CrystalDecisions.CrystalReports.Engine.TextObject

                        s.SetDataSource(ds)
                        oText = s.ReportDefinition.ReportObjects("text4")
                        oText.Text = "Incentive and Bonus Collector"
                        form_cetak.CrystalReportViewer2.ReportSource = s
                        form_cetak.ShowDialog()
                        ds.Dispose()
                        ds = Nothing
                    End If
                End If
            End If
        End If
    End Sub


    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        Dim commandsql As String
        ' Steps back one page, clamped at offset 0. For example, offset 20 with interval 10
        ' becomes offset 10 with end 20; offset 5 with interval 10 resets to 0 and 10.
        If (limit_awal - interval) >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval

        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        ' MySQL reads "limit a,b" as skip a rows and return at most b rows, so the page size is
        ' always interval, whatever limit_akhir holds.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "") 'menampilkan data
        execute_commandsql(commandsql_umumqount, "navigasi", "") 'menampilkan data
    End Sub

    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        Dim commandsql As String
        ' Advances while a whole page still fits. With 47 records, interval 10 and end 40, the sum
        ' 50 exceeds 47, so end becomes 47 and offset becomes 40, which gives "limit 40,10" and
        ' returns 7 rows.
        If (limit_akhir + interval) <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "") 'menampilkan data
        execute_commandsql(commandsql_umumqount, "navigasi", "") 'menampilkan data
    End Sub

    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        Dim commandsql As String
        limit_awal = 0
        limit_akhir = interval
        ' limit_akhir equals interval here, so this builds the same "limit 0,interval" the other
        ' buttons would.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "") 'menampilkan data
        execute_commandsql(commandsql_umumqount, "navigasi", "") 'menampilkan data
    End Sub

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        Dim commandsql As String

        ' The last page starts at the largest multiple of interval below the total, e.g. 47
        ' records with interval 10 give offset 40 and a last page of 7 rows.
        If (jumlah_record - interval) > 0 Then
            limit_awal = ((jumlah_record - 1) \ interval) * interval
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record

        ' The second limit argument is jumlah_record rather than interval. It is never smaller
        ' than the remaining row count, so the query returns every row from the last page's offset
        ' to the end.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "") 'menampilkan data
        execute_commandsql(commandsql_umumqount, "navigasi", "") 'menampilkan data
    End Sub

    ''' <summary>
    ''' Converts any value CDate accepts, parsed with the current culture when it is text, into
    ''' "yyyy-MM-dd HH:mm:ss" for embedding in SQL. Hour comes from the 24-hour clock, so 9 PM gives
    ''' "21".
    ''' </summary>
    Function toSQLDate(ByVal dateInput)
        Dim thisYear As String = Year(CDate(dateInput))
        Dim thisMonth As String = Month(CDate(dateInput))
        Dim thisDay As String = Microsoft.VisualBasic.Day(CDate(dateInput))
        Dim thisHour As String = Hour(CDate(dateInput))
        Dim thisMinute As String = Minute(CDate(dateInput))
        Dim thisSecond As String = Second(CDate(dateInput))

        ' Each component is padded to two digits, so hour 9 becomes "09" and month 3 becomes "03".
        ' Values that are already two digits pass through unchanged.
        If Len(thisHour) = 1 Then
            thisHour = "0" + thisHour
        ElseIf Len(thisHour) = 0 Then
            thisHour = "00"
        End If
        If Len(thisMinute) = 1 Then
            thisMinute = "0" + thisMinute
        ElseIf Len(thisMinute) = 0 Then
            thisMinute = "00"
        End If
        If Len(thisSecond) = 1 Then
            thisSecond = "0" + thisSecond
        ElseIf Len(thisSecond) = 0 Then
            thisSecond = "00"
        End If
        If Len(thisDay) = 1 Then
            thisDay = "0" + thisDay
        ElseIf Len(thisDay) = 0 Then
            thisDay = "00"
        End If
        If Len(thisMonth) = 1 Then
            thisMonth = "0" + thisMonth
        ElseIf Len(thisMonth) = 0 Then
            thisMonth = "00"
        End If

        ' The year is used as Year returns it, with no padding, so a four-digit year stays four
        ' digits.
        Dim tempDate = thisYear & "-" & thisMonth & "-" & thisDay & " " & thisHour & ":" & thisMinute & ":" & thisSecond
        toSQLDate = tempDate
        Return toSQLDate
    End Function

    ''' <summary>
    ''' Same parsing and padding as toSQLDate, but it returns only the "yyyy-MM-dd" part and drops
    ''' the time.
    ''' </summary>
    Function toSQLDate2(ByVal dateInput)
        Dim thisYear As String = Year(CDate(dateInput))
        Dim thisMonth As String = Month(CDate(dateInput))
        Dim thisDay As String = Microsoft.VisualBasic.Day(CDate(dateInput))
        Dim thisHour As String = Hour(CDate(dateInput))
        Dim thisMinute As String = Minute(CDate(dateInput))
        Dim thisSecond As String = Second(CDate(dateInput))

        If Len(thisHour) = 1 Then
            thisHour = "0" + thisHour
        ElseIf Len(thisHour) = 0 Then
            thisHour = "00"
        End If
        If Len(thisMinute) = 1 Then
            thisMinute = "0" + thisMinute
        ElseIf Len(thisMinute) = 0 Then
            thisMinute = "00"
        End If
        If Len(thisSecond) = 1 Then
            thisSecond = "0" + thisSecond
        ElseIf Len(thisSecond) = 0 Then
            thisSecond = "00"
        End If
        If Len(thisDay) = 1 Then
            thisDay = "0" + thisDay
        ElseIf Len(thisDay) = 0 Then
            thisDay = "00"
        End If
        If Len(thisMonth) = 1 Then
            thisMonth = "0" + thisMonth
        ElseIf Len(thisMonth) = 0 Then
            thisMonth = "00"
        End If

        Dim tempDate = thisYear & "-" & thisMonth & "-" & thisDay
        toSQLDate2 = tempDate
        Return toSQLDate2
    End Function


    ''' <summary>
    ''' Each resize of the form calls DataGrid_datafield again.
    ''' </summary>
    Private Sub report_actual_of_sales_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    Function checking_product(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim hasil_kode_product As String = ""
        Dim command As String
        ' Both bounds are inclusive and carry the full time of the inputs. If ending_date has a
        ' midnight time, only deli_date values up to that instant are included, not the rest of
        ' that day. The dates are concatenated into the SQL text, not passed as parameters.
        command = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"
        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(command, connect.conn)
        ' ExecuteReader needs connect.conn to be open already. This function neither opens nor
        ' closes it.
        Dim reader As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader()
        Dim count_product_code As Integer = 0
        Do While reader.Read
            If hasil_kode_product = "" Then
                hasil_kode_product = reader.GetString("product_code")
            Else
                hasil_kode_product = hasil_kode_product + "|" + reader.GetString("product_code")
            End If
            count_product_code = count_product_code + 1
        Loop
        reader.Close()
        cmd.Dispose()
        ' The count is joined directly to the pipe-separated codes with no separator between them.
        ' For example, codes A1 and B2 give "2A1|B2", and no matching rows give "0". Callers must
        ' split the leading digits from the codes themselves.
        Return count_product_code & hasil_kode_product
    End Function
    ''' <summary>
    ''' Runs the same query and returns the same "count followed by codes" string as
    ''' checking_product, under the same open-connection requirement.
    ''' </summary>
    Function checking_product_compound(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim hasil_kode_product As String = ""
        Dim command As String
        command = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"
        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(command, connect.conn)
        Dim reader As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader()
        Dim count_product_code As Integer = 0
        Do While reader.Read
            If hasil_kode_product = "" Then
                hasil_kode_product = reader.GetString("product_code")
            Else
                hasil_kode_product = hasil_kode_product + "|" + reader.GetString("product_code")
            End If
            count_product_code = count_product_code + 1
        Loop
        reader.Close()
        cmd.Dispose()
        Return count_product_code & hasil_kode_product
    End Function

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' Clearing the combo box also clears kode_branc. Any other text triggers a lookup of the
        ' branch by exact name.
        If ComboBox2.Text = "" Then
            kode_branc = ""
        Else
            If connect.conn.State = ConnectionState.Open Then
            Else
                connect.conn.Open()
            End If
            Dim command As String
            command = "select *from master_cabang where nama_cabang = @nama_cabang"

            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(command, connect.conn)
            ' The branch name is bound as a parameter, so quotes in the combo text do not change
            ' the SQL.
            cmd.Parameters.AddWithValue("@nama_cabang", ComboBox2.Text)
            Dim reader As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader()

            ' If several rows match, the last one read wins. If none match, kode_branc keeps its
            ' previous value.
            Do While reader.Read
                kode_branc = reader.GetString("kode_cabang")
            Loop
            reader.Close()
            cmd.Dispose()
            ' The connection is closed even when it was already open on entry, so later code that
            ' uses connect.conn must open it again.
            connect.conn.Close()
        End If

    End Sub

End Class
