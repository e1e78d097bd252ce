' Shows a paged list of incentive and bonus figures from MySQL and prints it as a Crystal report,
' either as a nine-column summary from ListView1 or as a fourteen-column detail from ListView2.
' Paging keeps its state in the limit_awal (offset), limit_akhir (end) and interval (page size)
' fields and in the total jumlah_record. Each navigation button first moves that window, then runs
' commandsql_umum with a MySQL "limit offset,count" clause in "select" mode, then runs
' commandsql_umumqount in "navigasi" mode. Helper functions turn dates into text for SQL
' parameters, list the distinct product codes delivered in a date range, and look up the name for
' the code chosen in ComboBox1.
Partial Public Class incentive_bonus_asm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Base query for the list; the navigation handlers append a limit clause to it, so it must not
    ''' already end in one.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Second query that each navigation handler runs in "navigasi" mode, always after the page
    ''' query.
    ''' </summary>
    Dim commandsql_umumqount As String

    Private Sub ListView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick

        On Error Resume Next


        If Me.ListView1.Items.Count = 0 Then

        Else
            If Me.ListView1.SelectedItems.Count = 0 Then

            Else

            End If
        End If

    End Sub

    ''' <summary>
    ''' Prints nothing when ListView1 is empty or when the choice dialog closes with an empty value.
    ''' Option "1" prints ListView1 as the summary and "2" prints ListView2 as the detail.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ListView1.Items.Count = 0 Then
        Else
            ' The dialog is reused for this form by relabelling its two radio buttons. The code
            ' reads only value after ShowDialog returns, and compares it with "1" and "2".
            Dim pilihan As New pilihan_cetak()

            pilihan.RadioButton1.Text = "Show Detail"
            pilihan.RadioButton2.Text = "Not Show Detail"
            pilihan.ShowDialog()


            If Not pilihan.value = "" Then
                'cetak report general
                If pilihan.value = "1" Then
                    Dim report_cetak As New incentive_bonus_demo_cetak

                    Dim RowDt As DataRow = Nothing
                    ' A one-table DataSet of string columns carries the rows to the report. Column
                    ' order matches sub-item order, so column k is filled from SubItems(k).
                    Dim dtViewData As New DataSet
                    dtViewData.Tables.Add("ListViewData")
                    With dtViewData.Tables(0).Columns

                        .Add("Field1", Type.GetType("System.String"))
                        .Add("Field2", Type.GetType("System.String"))
                        .Add("Field3", Type.GetType("System.String"))
                        .Add("Field4", Type.GetType("System.String"))
                        .Add("Field5", Type.GetType("System.String"))
                        .Add("Field6", Type.GetType("System.String"))
                        .Add("Field7", Type.GetType("System.String"))
                        .Add("Field8", Type.GetType("System.String"))
                        .Add("Field9", Type.GetType("System.String"))
                    End With

                    ' Copies every ListView row in display order. Each row needs at least nine
                    ' sub-items, because SubItems(8) throws for a shorter row.
                    For Each eachItem As ListViewItem In ListView1.Items


                        RowDt = dtViewData.Tables(0).NewRow
                        RowDt(0) = eachItem.SubItems(0).Text
                        RowDt(1) = eachItem.SubItems(1).Text
                        RowDt(2) = eachItem.SubItems(2).Text
                        RowDt(3) = eachItem.SubItems(3).Text
                        RowDt(4) = eachItem.SubItems(4).Text
                        RowDt(5) = eachItem.SubItems(5).Text
                        RowDt(6) = eachItem.SubItems(6).Text
                        RowDt(7) = eachItem.SubItems(7).Text
                        RowDt(8) = eachItem.SubItems(8).Text

                        dtViewData.Tables(0).Rows.Add(RowDt)
                    Next

                    report_cetak.SetDataSource(dtViewData)

                    Dim crtxt4 As CrystalDecisions.CrystalReports.Engine.TextObject
                    ' Finds the report's text object named "text4" and sets the printed title. The
                    ' detail report gets no such title.
                    crtxt4 = report_cetak.ReportDefinition.ReportObjects("text4")
                    crtxt4.Text = "Incentive and Bonus ASM"


                    form_cetak.CrystalReportViewer2.ReportSource = report_cetak
                    ' ShowDialog blocks until the viewer closes, so the DataSet is disposed only
                    ' after the report is no longer shown.
                    form_cetak.ShowDialog()
                    dtViewData.Dispose()
                    dtViewData = Nothing

                    'end cetak report general
                Else
                    If pilihan.value = "2" Then
                        'cetak report detail
                        If ListView2.Items.Count = 0 Then
                        Else
                            Dim report_cetak As New incentive_bonus_demo_detail_cetak

                            Dim RowDt As DataRow = Nothing
                            Dim dtViewData As New DataSet
                            dtViewData.Tables.Add("ListViewData")
                            With dtViewData.Tables(0).Columns

                                .Add("Field1", Type.GetType("System.String"))
                                .Add("Field2", Type.GetType("System.String"))
                                .Add("Field3", Type.GetType("System.String"))
                                .Add("Field4", Type.GetType("System.String"))
                                .Add("Field5", Type.GetType("System.String"))
                                .Add("Field6", Type.GetType("System.String"))
                                .Add("Field7", Type.GetType("System.String"))
                                .Add("Field8", Type.GetType("System.String"))
                                .Add("Field9", Type.GetType("System.String"))
                                .Add("Field10", Type.GetType("System.String"))
                                .Add("Field11", Type.GetType("System.String"))
                                .Add("Field12", Type.GetType("System.String"))
                                .Add("Field13", Type.GetType("System.String"))
                                .Add("Field14", Type.GetType("System.String"))

                            End With

                            ' The detail report needs fourteen sub-items per ListView2 row.
                            For Each eachItem As ListViewItem In ListView2.Items
                                RowDt = dtViewData.Tables(0).NewRow
                                RowDt(0) = eachItem.SubItems(0).Text
                                RowDt(1) = eachItem.SubItems(1).Text
                                RowDt(2) = eachItem.SubItems(2).Text
                                RowDt(3) = eachItem.SubItems(3).Text
                                RowDt(4) = eachItem.SubItems(4).Text
                                RowDt(5) = eachItem.SubItems(5).Text
                                RowDt(6) = eachItem.SubItems(6).Text
                                RowDt(7) = eachItem.SubItems(7).Text
                                RowDt(8) = eachItem.SubItems(8).Text
                                RowDt(9) = eachItem.SubItems(9).Text
                                RowDt(10) = eachItem.SubItems(10).Text
                                RowDt(11) = eachItem.SubItems(11).Text
                                RowDt(12) = eachItem.SubItems(12).Text
                                RowDt(13) = eachItem.SubItems(13).Text
                                dtViewData.Tables(0).Rows.Add(RowDt)
                            Next
                            report_cetak.SetDataSource(dtViewData)
                            form_cetak.CrystalReportViewer2.ReportSource = report_cetak
                            form_cetak.ShowDialog()
                            dtViewData.Dispose()
                            dtViewData = Nothing
                            'end cetak report detail
                        End If
                    End If

                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Moves back one page and clamps at the start. Offset 20 with interval 10 gives offset 10 and
    ''' end 20. Offset 5 gives offset 0 and end 10.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        If (limit_awal - interval) >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If

        Dim command_sql_data As String
        ' Gives MySQL "limit offset,count" with a count of one page. For offset 10 and interval 10
        ' this is " limit 10,10", which returns rows 11 to 20.
        command_sql_data = commandsql_umum + " limit " + CStr(limit_awal) + "," + CStr(interval)

        execute_commandsql(command_sql_data, "select", "")
        ' The count query runs after the page query on each click, so whatever "navigasi" mode
        ' does sees the window already moved.
        execute_commandsql(commandsql_umumqount, "navigasi", "")


    End Sub

    ''' <summary>
    ''' Moves forward one page. When a full page would pass the total, the end is clamped to
    ''' jumlah_record while the offset still advances by interval. With 47 records, interval 10 and
    ''' end 40, the check 50 &lt;= 47 fails, so end becomes 47 and offset goes from 30 to 40.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click


        If (limit_akhir + interval) <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If

        Dim command_sql_data As String
        command_sql_data = commandsql_umum + " limit " + CStr(limit_awal) + "," + CStr(interval)
        execute_commandsql(command_sql_data, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Jumps to the first page. limit_akhir equals interval here, so the row count at the next line
    ''' is one page.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click

        limit_awal = 0
        limit_akhir = interval

        Dim command_sql_data As String
        command_sql_data = commandsql_umum + " limit " + CStr(limit_awal) + "," + CStr(limit_akhir)
        execute_commandsql(command_sql_data, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click

        ' interval must be nonzero here, since Mod by zero throws. With 47 records and interval 10
        ' the offset becomes 47 - 6 - 1 = 40, the start of the last partial page.
        If (jumlah_record - interval) > 0 Then
            ' The offset stays a multiple of interval, so the last page lines up with the pages
            ' reached through next1.
            limit_awal = jumlah_record - ((jumlah_record - 1) Mod interval) - 1

        Else
            ' When the total fits in one page, the last page is also the first page.
            limit_awal = 0
        End If
        ' The count in the limit below is the whole total, which is always at least the number of
        ' rows left after the offset, so the query returns every remaining row.
        limit_akhir = jumlah_record
        Dim command_sql_data As String
        command_sql_data = commandsql_umum + " limit " + CStr(limit_awal) + "," + CStr(limit_akhir)
        execute_commandsql(command_sql_data, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Pads each part to two digits with the year as is, so month 3, day 12, hour 9 gives "-03-12
    ''' 09:". The untyped parameter lets callers pass a string, which Year and the other functions
    ''' convert to a Date before the parts are taken.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput) 'convert input date to sql date format (yyyy-MM-dd HH:mm:ss)
        Dim pYear, pMonth, pDay, pHour, pMinute, pSecond As String
        Dim pDate As String
        pYear = CStr(Year(dateInput))
        pMonth = CStr(Month(dateInput))
        pDay = CStr(Microsoft.VisualBasic.Day(dateInput))
        pHour = CStr(Hour(dateInput))
        pMinute = CStr(Minute(dateInput))
        pSecond = CStr(Second(dateInput))

        If Len(pHour) = 1 Then
            pHour = "0" + pHour
        ElseIf Len(pHour) = 0 Then
            pHour = "00"
        End If

        If Len(pMinute) = 1 Then
            pMinute = "0" + pMinute
        ElseIf Len(pMinute) = 0 Then
            pMinute = "00"
        End If

        If Len(pSecond) = 1 Then
            pSecond = "0" + pSecond
        ElseIf Len(pSecond) = 0 Then
            pSecond = "00"
        End If

        If Len(pDay) = 1 Then
            pDay = "0" + pDay
        ElseIf Len(pDay) = 0 Then
            pDay = "00"
        End If

        If Len(pMonth) = 1 Then
            pMonth = "0" + pMonth
        ElseIf Len(pMonth) = 0 Then
            pMonth = "00"
        End If
        ' The result has the "yyyy-MM-dd HH:mm:ss" shape that MySQL reads as a DATETIME literal.
        pDate = pYear + "-" + pMonth + "-" + pDay + " " + pHour + ":" + pMinute + ":" + pSecond
        toSQLDate = pDate
    End Function

    ''' <summary>
    ''' Splits and pads in the same way as toSQLDate. The time parts are still computed but left out
    ''' of the result, so only "yyyy-MM-dd" comes back.
    ''' </summary>
    Public Function toSQLDate2(ByVal dateInput) 'convert input date to sql date format (yyyy-MM-dd)
        Dim pYear, pMonth, pDay, pHour, pMinute, pSecond As String
        Dim pDate As String
        pYear = CStr(Year(dateInput))
        pMonth = CStr(Month(dateInput))
        pDay = CStr(Microsoft.VisualBasic.Day(dateInput))
        pHour = CStr(Hour(dateInput))
        pMinute = CStr(Minute(dateInput))
        pSecond = CStr(Second(dateInput))

        If Len(pHour) = 1 Then
            pHour = "0" + pHour
        ElseIf Len(pHour) = 0 Then
            pHour = "00"
        End If

        If Len(pMinute) = 1 Then
            pMinute = "0" + pMinute
        ElseIf Len(pMinute) = 0 Then
            pMinute = "00"
        End If

        If Len(pSecond) = 1 Then
            pSecond = "0" + pSecond
        ElseIf Len(pSecond) = 0 Then
            pSecond = "00"
        End If

        If Len(pDay) = 1 Then
            pDay = "0" + pDay
        ElseIf Len(pDay) = 0 Then
            pDay = "00"
        End If

        If Len(pMonth) = 1 Then
            pMonth = "0" + pMonth
        ElseIf Len(pMonth) = 0 Then
            pMonth = "00"
        End If
        pDate = pYear + "-" + pMonth + "-" + pDay
        toSQLDate2 = pDate
    End Function

    ''' <summary>
    ''' Calls DataGrid_datafield on every size change of this form, including each step while the
    ''' border is dragged.
    ''' </summary>
    Private Sub report_actual_of_sales_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()

    End Sub

    ''' <summary>
    ''' Returns the number of distinct product codes in the range, followed directly by the codes
    ''' joined with "|". Three codes A, B and C give "3A|B|C", and no rows give "0". A caller must
    ''' split the leading digits from the list. Both date bounds are inclusive, and conn must
    ''' already be open because the function never opens it.
    ''' </summary>
    Function checking_product(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim element_group As String = ""
        Dim sql_command As String
        sql_command = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  a.deli_date >= @starting_date and a.deli_date <= @ending_date"
        Dim Command As New MySql.Data.MySqlClient.MySqlCommand(sql_command, conn)
        ' Both bounds are passed as full date-times, so a bound that carries no time becomes
        ' midnight of that day.
        Command.Parameters.AddWithValue("@starting_date", toSQLDate(starting_date))
        Command.Parameters.AddWithValue("@ending_date", toSQLDate(ending_date))
        Dim Data As MySql.Data.MySqlClient.MySqlDataReader = Command.ExecuteReader
        Dim i As Integer = 0
        Do While Data.Read
            If element_group = "" Then
                element_group = Data.GetString("product_code")
            Else
                element_group = element_group + "|" + Data.GetString("product_code")
            End If
            i = i + 1
        Loop
        Data.Close()
        Command.Dispose()
        Return i & element_group
    End Function

    ''' <summary>
    ''' Runs the same query and builds the same "count then pipe list" result as checking_product.
    ''' </summary>
    Function checking_product_compound(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim element_group As String = ""
        Dim sql_command As String
        sql_command = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  a.deli_date >= @starting_date and a.deli_date <= @ending_date"
        Dim Command As New MySql.Data.MySqlClient.MySqlCommand(sql_command, conn)
        Command.Parameters.AddWithValue("@starting_date", toSQLDate(starting_date))
        Command.Parameters.AddWithValue("@ending_date", toSQLDate(ending_date))
        Dim Data As MySql.Data.MySqlClient.MySqlDataReader = Command.ExecuteReader
        Dim i As Integer = 0
        Do While Data.Read
            If element_group = "" Then
                element_group = Data.GetString("product_code")
            Else
                element_group = element_group + "|" + Data.GetString("product_code")
            End If
            i = i + 1
        Loop
        Data.Close()
        Command.Dispose()
        Return i & element_group
    End Function

    ''' <summary>
    ''' Shows the name that belongs to the selected code. The label is cleared first, so an unknown
    ''' code leaves it blank. When several rows match, the last name read wins.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If conn.State = ConnectionState.Open Then

        Else
            ' Opens conn only when it is not already open, but the handler always closes it at the
            ' end. A caller that relied on conn staying open will find it closed afterwards.
            conn.Open()
        End If


        Dim sql_command As String
        sql_command = "select *from sales_asm where asm_code = @asm_code "
        Dim Command As New MySql.Data.MySqlClient.MySqlCommand(sql_command, conn)
        Command.Parameters.AddWithValue("@asm_code", Me.ComboBox1.Text)
        Dim Data As MySql.Data.MySqlClient.MySqlDataReader = Command.ExecuteReader

        Me.Label2.Text = ""

        Do While Data.Read
            Me.Label2.Text = Data.GetString("asm_name")
        Loop
        Data.Close()
        Command.Dispose()
        conn.Close()
    End Sub
End Class
