' Handles printing, paging and lookups for the collector incentive and bonus screen. Printing
' copies the rows of a list view into a one-table DataSet of string columns, binds it to a Crystal
' report, sets the report's title text and shows it modally in form_cetak. Paging keeps a window
' limit_awal..limit_akhir over jumlah_record rows in steps of interval. Each page move appends
' that window to commandsql_umum as a MySQL limit clause, runs it, and then reruns
' commandsql_umumqount in navigation mode. The remaining functions format dates as text for SQL
' and read product codes and branch codes over the shared conn.
Partial Public Class incentive_bonus_collector_back
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Base query and its count query for paging; each navigation handler appends its own limit
    ''' clause to the first and runs the second unchanged.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView4.DoubleClick

        On Error Resume Next
        If ListView4.Items.Count <> 0 Then
            If ListView4.SelectedItems.Count <> 0 Then
            End If
        End If
    End Sub

    ''' <summary>
    ''' Offers a choice in pilihan_cetak: value "1" prints from ListView4, value "2" prints from
    ''' ListView2, and an empty value or an empty ListView4 prints nothing.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ListView4.Items.Count <> 0 Then
            Dim form As New pilihan_cetak
            form.RadioButton1.Text = "Show Detail"
            form.RadioButton2.Text = "Not Show Detail"
            form.ShowDialog()
            If form.value <> "" Then
                If form.value = "1" Then
                    Dim show_report As New incentive_bonus_colection_cetak
                    Dim row As DataRow = Nothing
                    Dim myDataset As New DataSet()
                    ' Column names Field1 to Field9 and their order form the schema handed to the
                    ' report through SetDataSource; each row fills them by position.
                    myDataset.Tables.Add("ListViewData")
                    With myDataset.Tables(0).Columns
                        .Add("Field1", System.Type.GetType("System.String"))
                        .Add("Field2", System.Type.GetType("System.String"))
                        .Add("Field3", System.Type.GetType("System.String"))
                        .Add("Field4", System.Type.GetType("System.String"))
                        .Add("Field5", System.Type.GetType("System.String"))
                        .Add("Field6", System.Type.GetType("System.String"))
                        .Add("Field7", System.Type.GetType("System.String"))
                        .Add("Field8", System.Type.GetType("System.String"))
                        .Add("Field9", System.Type.GetType("System.String"))

                    End With

                    ' Each item must have at least nine subitems, since SubItems(8) is read
                    ' unconditionally and a shorter item raises an exception.
                    For Each item As ListViewItem In ListView4.Items
                        row = myDataset.Tables(0).NewRow
                        row.Item(0) = item.SubItems(0).Text
                        row.Item(1) = item.SubItems(1).Text
                        row.Item(2) = item.SubItems(2).Text
                        row.Item(3) = item.SubItems(3).Text
                        row.Item(4) = item.SubItems(4).Text
                        row.Item(5) = item.SubItems(5).Text
                        row.Item(6) = item.SubItems(6).Text
                        row.Item(7) = item.SubItems(7).Text
                        row.Item(8) = item.SubItems(8).Text

                        myDataset.Tables(0).Rows.Add(row)
                    Next
                    show_report.SetDataSource(myDataset)
                    Dim txtTextObject As CrystalDecisions.CrystalReports.Engine.TextObject
                    ' The report must contain a text object named text4, or the cast and the title
                    ' assignment fail; the title is written after the data source is set.
                    txtTextObject = CType(show_report.ReportDefinition.ReportObjects.Item("text4"), CrystalDecisions.CrystalReports.Engine.TextObject)
                    txtTextObject.Text = "Incentive and Bonus Collector"


                    form_cetak.CrystalReportViewer2.ReportSource = show_report
                    ' ShowDialog blocks until the viewer closes, so the DataSet is disposed only
                    ' after the report has been viewed.
                    form_cetak.ShowDialog()

                    myDataset.Dispose()
                    myDataset = Nothing
                ElseIf form.value = "2" Then
                    ' This report is built from ListView2 only, so if ListView2 is empty nothing
                    ' prints even when ListView4 has rows.
                    If ListView2.Items.Count <> 0 Then
                        Dim show_report As New incentive_bonus_collection_detail_cetak
                        Dim row As DataRow = Nothing
                        Dim myDataset As New DataSet()
                        myDataset.Tables.Add("ListViewData")
                        With myDataset.Tables(0).Columns
                            .Add("Field1", System.Type.GetType("System.String"))
                            .Add("Field2", System.Type.GetType("System.String"))
                            .Add("Field3", System.Type.GetType("System.String"))
                            .Add("Field4", System.Type.GetType("System.String"))
                            .Add("Field5", System.Type.GetType("System.String"))
                            .Add("Field6", System.Type.GetType("System.String"))
                            .Add("Field7", System.Type.GetType("System.String"))
                            .Add("Field8", System.Type.GetType("System.String"))
                            .Add("Field9", System.Type.GetType("System.String"))
                            .Add("Field10", System.Type.GetType("System.String"))
                        End With

                        ' Ten subitems per item are required here, one more than the ListView4
                        ' report.
                        For Each item As ListViewItem In ListView2.Items
                            row = myDataset.Tables(0).NewRow
                            row.Item(0) = item.SubItems(0).Text
                            row.Item(1) = item.SubItems(1).Text
                            row.Item(2) = item.SubItems(2).Text
                            row.Item(3) = item.SubItems(3).Text
                            row.Item(4) = item.SubItems(4).Text
                            row.Item(5) = item.SubItems(5).Text
                            row.Item(6) = item.SubItems(6).Text
                            row.Item(7) = item.SubItems(7).Text
                            row.Item(8) = item.SubItems(8).Text
                            row.Item(9) = item.SubItems(9).Text
                            myDataset.Tables(0).Rows.Add(row)
                        Next
                        show_report.SetDataSource(myDataset)
                        Dim txtTextObject As CrystalDecisions.CrystalReports.Engine.TextObject
                        txtTextObject = CType(show_report.ReportDefinition.ReportObjects.Item("text4"), CrystalDecisions.CrystalReports.Engine.TextObject)
                        txtTextObject.Text = "Incentive and Bonus Collector"
                        form_cetak.CrystalReportViewer2.ReportSource = show_report
                        form_cetak.ShowDialog()

                        myDataset.Dispose()
                        myDataset = Nothing
                    End If
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Steps the window back one page, clamping at zero. With interval 10, limit_awal 25 becomes 15
    ''' and limit_akhir 25; limit_awal 5 becomes 0 and limit_akhir 10.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        ' MySQL limit takes the offset first and then a row count, so the second number is the
        ' page size, not the end position.
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Moves forward one page while a full page remains, otherwise ends the window at
    ''' jumlah_record. With interval 10 and 35 records, from limit_akhir 20 the window becomes
    ''' 20..30, then 30..35; further clicks keep limit_awal at 30 because 40 is not below 35.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            If limit_awal + interval < jumlah_record Then
                limit_awal = limit_awal + interval
            End If
        End If
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        ' limit_akhir equals interval at this point, so the count in the limit clause is exactly
        ' one page.
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        If jumlah_record - interval > 0 Then
            ' This finds the start of the last page. With 25 records and interval
            ' 10, the offset is 25 - 4 - 1 = 20, and with 30 records it is also 20.
            limit_awal = jumlah_record - ((jumlah_record - 1) Mod interval) - 1
        Else
            ' When there are no more records than one page, including zero records, the last page
            ' starts at the first record.
            limit_awal = 0
        End If
        ' The row count used here is jumlah_record, which exceeds the rows left after the offset;
        ' MySQL returns only the remaining rows, so offset 20 of 25 records yields 5.
        limit_akhir = jumlah_record
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Builds a "yyyy-MM-dd HH:mm:ss" string from any value the VB date functions accept, including
    ''' a date string converted under the current culture. The year is left as is; month, day, hour,
    ''' minute and second are padded to two digits, so month 3 and hour 9 become "03" and "09". Hour
    ''' runs from 0 to 23.
    ''' </summary>
    Function toSQLDate(ByVal dateInput)
        Dim myDate
        Dim myHour As String
        Dim myMonth, myDay, myYear As String
        ' The integer parts are converted to strings on assignment, which is what lets Len count
        ' their digits below.
        myYear = Year(dateInput)
        myMonth = Month(dateInput)
        myDay = Microsoft.VisualBasic.Day(dateInput)
        myHour = Hour(dateInput)
        Dim myMinute As String = Minute(dateInput)
        Dim mySecond As String = Second(dateInput)
        If Len(myHour) = 1 Then
            myHour = "0" + myHour
        ElseIf Len(myHour) = 0 Then
            myHour = "00"
        End If
        If Len(myMinute) = 1 Then
            myMinute = "0" + myMinute
        ElseIf Len(myMinute) = 0 Then
            myMinute = "00"
        End If
        If Len(mySecond) = 1 Then
            mySecond = "0" + mySecond
        ElseIf Len(mySecond) = 0 Then
            mySecond = "00"
        End If
        If Len(myDay) = 1 Then
            myDay = "0" + myDay
        ElseIf Len(myDay) = 0 Then
            myDay = "00"
        End If
        If Len(myMonth) = 1 Then
            myMonth = "0" + myMonth
        ElseIf Len(myMonth) = 0 Then
            myMonth = "00"
        End If

        ' Every part is already a String, so + concatenates here rather than adding numbers.
        myDate = myYear + "-" + myMonth + "-" + myDay + " " + myHour + ":" + myMinute + ":" + mySecond
        'ini berdasar date dan hour saja, kalo berdasarkan date saja : year & "-" & month & "-" & day 
        Return myDate
    End Function
    ''' <summary>
    ''' Performs the same conversion and padding as toSQLDate but returns only "yyyy-MM-dd", with no
    ''' time part.
    ''' </summary>
    Function toSQLDate2(ByVal dateInput)
        Dim myDate
        Dim myHour As String
        Dim myMonth, myDay, myYear As String
        myYear = Year(dateInput)
        myMonth = Month(dateInput)
        myDay = Microsoft.VisualBasic.Day(dateInput)
        myHour = Hour(dateInput)
        Dim myMinute As String = Minute(dateInput)
        Dim mySecond As String = Second(dateInput)
        If Len(myHour) = 1 Then
            myHour = "0" + myHour
        ElseIf Len(myHour) = 0 Then
            myHour = "00"
        End If
        If Len(myMinute) = 1 Then
            myMinute = "0" + myMinute
        ElseIf Len(myMinute) = 0 Then
            myMinute = "00"
        End If
        If Len(mySecond) = 1 Then
            mySecond = "0" + mySecond
        ElseIf Len(mySecond) = 0 Then
            mySecond = "00"
        End If
        If Len(myDay) = 1 Then
            myDay = "0" + myDay
        ElseIf Len(myDay) = 0 Then
            myDay = "00"
        End If
        If Len(myMonth) = 1 Then
            myMonth = "0" + myMonth
        ElseIf Len(myMonth) = 0 Then
            myMonth = "00"
        End If
        myDate = myYear + "-" + myMonth + "-" + myDay
        Return myDate
    End Function
    ''' <summary>
    ''' Runs on every size change, including each step of a drag resize, so DataGrid_datafield is
    ''' called repeatedly while resizing.
    ''' </summary>
    Private Sub report_actual_of_sales_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub
    ''' <summary>
    ''' Collects the distinct product codes on sales whose delivery date falls in the inclusive
    ''' range, after both bounds go through toSQLDate. The result is the count followed directly by
    ''' the codes joined with "|": codes A, B and C give "3A|B|C", and no rows give "0".
    ''' </summary>
    Function checking_product(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim text_detail As String = ""
        Dim query As String = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"
        ' conn is used as it is and is not opened here, so it must already be open, or
        ' ExecuteReader throws.
        Dim cmdchk As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
        Dim readchk As MySql.Data.MySqlClient.MySqlDataReader
        readchk = cmdchk.ExecuteReader()
        Dim i As Integer = 0
        Do While readchk.Read()
            If text_detail = "" Then
                text_detail = readchk.GetString("product_code")
            Else
                text_detail = text_detail + "|" + readchk.GetString("product_code")
            End If
            i = i + 1
        Loop
        readchk.Close()
        cmdchk.Dispose()
        ' Integer & String turns the count into text with no separator before the first code, so a
        ' caller must split off the leading digits itself.
        Return i & text_detail
    End Function
    ''' <summary>
    ''' Runs the same query and builds the same count-plus-codes result as checking_product.
    ''' </summary>
    Function checking_product_compound(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim text_detail As String = ""
        Dim query As String = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"
        Dim cmdchk As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
        Dim readchk As MySql.Data.MySqlClient.MySqlDataReader
        readchk = cmdchk.ExecuteReader()
        Dim i As Integer = 0
        Do While readchk.Read()
            If text_detail = "" Then
                text_detail = readchk.GetString("product_code")
            Else
                text_detail = text_detail + "|" + readchk.GetString("product_code")
            End If
            i = i + 1
        Loop
        readchk.Close()
        cmdchk.Dispose()
        Return i & text_detail
    End Function
    ''' <summary>
    ''' Maps the selected branch name to its code in kode_branc; an empty selection clears the code
    ''' without touching the database.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If ComboBox2.Text = "" Then
            kode_branc = ""
        Else
            If conn.State <> ConnectionState.Open Then
                conn.Open()
            End If
            Dim query As String = "select *from master_cabang where nama_cabang = @nama_cabang"
            Dim cmdchk As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
            ' The branch name is passed as a parameter rather than concatenated into the SQL text.
            cmdchk.Parameters.AddWithValue("@nama_cabang", ComboBox2.Text)
            Dim readchk As MySql.Data.MySqlClient.MySqlDataReader
            readchk = cmdchk.ExecuteReader()
            ' If several branches share the name, the last row read wins; if none match,
            ' kode_branc keeps its previous value.
            Do While readchk.Read()
                kode_branc = readchk.GetString("kode_cabang")
            Loop
            readchk.Close()
            cmdchk.Dispose()
            ' The connection is closed even when it was already open on entry, so code that later
            ' needs conn has to open it again.
            conn.Close()
        End If
    End Sub
End Class
