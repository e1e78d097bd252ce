' Provides printing, paging and lookups for this form, using two ListViews and a MySQL connection
' named conn. The print button copies the rows of ListView1 or ListView2 into a new DataSet of
' string columns and hands it to one of two report objects shown in form_cetak. The four paging
' buttons share the offset limit_awal, the end position limit_akhir, the page size interval and
' the total jumlah_record. Each one rebuilds a LIMIT query from commandsql_umum and then runs
' commandsql_umumqount in "navigasi" mode. Helper functions format dates as text and read the
' distinct product codes delivered within a date range.
Imports MySql.Data.MySqlClient
Partial Public Class incentive_bonus_demo_booker
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by the paging handlers: each appends a LIMIT clause to commandsql_umum and then
    ''' passes commandsql_umumqount to execute_commandsql in "navigasi" mode, so both must hold
    ''' their queries before any paging button is used.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        ' On Error Resume Next stays in force for the whole handler, so any error raised after it
        ' is skipped.
        On Error Resume Next

        ' Both guards return before any item is read, so an empty list or no selection does
        ' nothing.
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Asks which of two reports to print, then copies the chosen ListView's rows into a DataSet
    ''' that the report reads, with every value stored as text.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        If (ListView1.Items.Count = 0) Then
            Exit Sub
        End If
        Dim pilihan As New pilihan_cetak
        pilihan.RadioButton1.Text = "Show Detail"
        pilihan.RadioButton2.Text = "Not Show Detail"
        pilihan.ShowDialog()

        ' An empty value from the dialog leaves without building or showing any report.
        If pilihan.value = "" Then
            Exit Sub
        End If

        If pilihan.value = "1" Then
            Dim report_cetak As New incentive_bonus_demo_booker_cetak
            Dim rowListView As System.Data.DataRow = Nothing
            Dim myData As New DataSet

            ' The table is built column by column in the order the subitems are copied below, so
            ' adding a ListView column means adding both a FieldN column here and a matching copy
            ' line in the loop.
            myData.Tables.Add("ListViewData")
            With myData.Tables(0).Columns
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

            Dim dataitem As ListViewItem
            For Each dataitem In ListView1.Items
                rowListView = myData.Tables(0).NewRow
                ' Subitems 0 and 2 are skipped and subitems 1 and 3 to 10 fill Field1 to Field9,
                ' so every item must have at least 11 subitems or the indexer throws.
                rowListView(0) = dataitem.SubItems.Item(1).Text
                rowListView(1) = dataitem.SubItems.Item(3).Text
                rowListView(2) = dataitem.SubItems.Item(4).Text
                rowListView(3) = dataitem.SubItems.Item(5).Text
                rowListView(4) = dataitem.SubItems.Item(6).Text
                rowListView(5) = dataitem.SubItems.Item(7).Text
                rowListView(6) = dataitem.SubItems.Item(8).Text
                rowListView(7) = dataitem.SubItems.Item(9).Text
                rowListView(8) = dataitem.SubItems.Item(10).Text
                myData.Tables(0).Rows.Add(rowListView)
            Next

            ' The data source is set before the viewer receives the report; ShowDialog blocks
            ' until the viewer closes, and only then is the DataSet disposed.
            report_cetak.SetDataSource(myData)
            form_cetak.CrystalReportViewer2.ReportSource = report_cetak
            form_cetak.ShowDialog()
            myData.Dispose()
            myData = Nothing
        ElseIf pilihan.value = "2" Then
            ' This option checks ListView2 separately, because the guard at the top of the handler
            ' only looks at ListView1.
            If ListView2.Items.Count = 0 Then
                Exit Sub
            End If

            Dim report_cetak As New incentive_bonus_demo_booker_detail_cetak
            Dim rowListView As System.Data.DataRow = Nothing
            Dim myData As New DataSet

            myData.Tables.Add("ListViewData")
            With myData.Tables(0).Columns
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

            Dim dataitem As ListViewItem
            For Each dataitem In ListView2.Items
                rowListView = myData.Tables(0).NewRow
                ' Subitems 0 to 13 map straight onto Field1 to Field14, so each ListView2 item
                ' needs 14 subitems.
                rowListView(0) = dataitem.SubItems.Item(0).Text
                rowListView(1) = dataitem.SubItems.Item(1).Text
                rowListView(2) = dataitem.SubItems.Item(2).Text
                rowListView(3) = dataitem.SubItems.Item(3).Text
                rowListView(4) = dataitem.SubItems.Item(4).Text
                rowListView(5) = dataitem.SubItems.Item(5).Text
                rowListView(6) = dataitem.SubItems.Item(6).Text
                rowListView(7) = dataitem.SubItems.Item(7).Text
                rowListView(8) = dataitem.SubItems.Item(8).Text
                rowListView(9) = dataitem.SubItems.Item(9).Text
                rowListView(10) = dataitem.SubItems.Item(10).Text
                rowListView(11) = dataitem.SubItems.Item(11).Text
                rowListView(12) = dataitem.SubItems.Item(12).Text
                rowListView(13) = dataitem.SubItems.Item(13).Text
                myData.Tables(0).Rows.Add(rowListView)
            Next

            report_cetak.SetDataSource(myData)
            form_cetak.CrystalReportViewer2.ReportSource = report_cetak
            form_cetak.ShowDialog()
            myData.Dispose()
            myData = Nothing
        End If

    End Sub

    Private Sub previous1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles previous1.Click
        ' Steps back one page, clamping to the first page. For example, offset 20 with page size
        ' 10 becomes 10 with end 20, while offset 5 becomes 0 with end 10.
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If

        Dim querry As String
        ' MySQL reads LIMIT as offset,count, so the second number is the page size, not the end
        ' position.
        querry = commandsql_umum & " limit " & limit_awal & "," & interval & ""
        ' The page query runs first and the count query second, in the same order in every paging
        ' handler.
        execute_commandsql(querry, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub next1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles next1.Click
        ' Moves forward one page while a full page still fits. For example, end 20, page size 10
        ' and 47 records give end 30 and offset 20.
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            ' When no full page fits, the end is pinned to the total. For example, end 40 with 47
            ' records gives end 47 and offset 40.
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        Dim querry As String
        querry = commandsql_umum & " limit " & limit_awal & "," & interval & ""
        execute_commandsql(querry, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub first1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles first1.Click
        ' limit_akhir equals interval here, so using it as the LIMIT count still fetches exactly
        ' one page.
        limit_awal = 0
        limit_akhir = interval

        Dim querry As String
        querry = commandsql_umum & " limit " & limit_awal & "," & limit_akhir & ""
        execute_commandsql(querry, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub last1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles last1.Click
        ' This is only computed when the records exceed one page. For an exact multiple, 50
        ' records with page size 10 give (49 Mod 10) + 1 = 10 and offset 40, a full last page
        ' rather than an empty one. Ten records with page size 10 take the Else branch and give
        ' offset 0.
        If jumlah_record - interval > 0 Then
            ' This rounds the total down to the start of the last page. For example, 47
            ' records with a page size of 10 give offset 40.
            limit_awal = jumlah_record - (((jumlah_record - 1) Mod interval) + 1)
        Else
            limit_awal = 0
        End If
        ' The LIMIT count becomes the total, which is at least the rows remaining. For example,
        ' offset 40 and count 47 on 47 rows return the last 7.
        limit_akhir = jumlah_record
        Dim querry As String
        querry = commandsql_umum & " limit " & limit_awal & "," & limit_akhir & ""
        execute_commandsql(querry, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Builds a year-month-day hour:minute:second text from any value the date functions accept.
    ''' Because the parameter is untyped, a string is converted to a Date first, so it must be in a
    ''' form the current culture can parse.
    ''' </summary>
    Function toSQLDate(ByVal dateInput)
        Dim YearData As String = Year(dateInput)
        Dim MonthData As String = Month(dateInput)
        Dim DayData As String = Microsoft.VisualBasic.Day(dateInput)
        Dim HourData As String = Hour(dateInput)
        Dim MinuteData As String = Minute(dateInput)
        Dim SecondData As String = Second(dateInput)

        ' Each part except the year is padded to two digits. For example, hour 9 becomes "09" and
        ' minute 7 becomes "07", while a two-digit value such as 12 is kept as is.
        If Len(HourData) = 1 Then
            HourData = "0" & HourData
        ElseIf Len(HourData) = 0 Then
            HourData = "00"
        End If
        If Len(MinuteData) = 1 Then
            MinuteData = "0" & MinuteData
        ElseIf Len(MinuteData) = 0 Then
            MinuteData = "00"
        End If
        If Len(SecondData) = 1 Then
            SecondData = "0" & SecondData
        ElseIf Len(SecondData) = 0 Then
            SecondData = "00"
        End If
        If Len(DayData) = 1 Then
            DayData = "0" & DayData
        ElseIf Len(DayData) = 0 Then
            DayData = "00"
        End If
        If Len(MonthData) = 1 Then
            MonthData = "0" & MonthData
        ElseIf Len(MonthData) = 0 Then
            MonthData = "00"
        End If

        ' The result is returned as an Object holding the joined text in year-month-day
        ' hour:minute:second order, separated by dashes, a space and colons.
        Dim createDate As Object = YearData & "-" & MonthData & "-" & DayData & " " & HourData & ":" & MinuteData & ":" & SecondData
        toSQLDate = createDate
    End Function

    ''' <summary>
    ''' Follows the same conversion and padding as toSQLDate, but returns only the year-month-day
    ''' part.
    ''' </summary>
    Function toSQLDate2(ByVal dateInput)
        Dim YearData As String = Year(dateInput)
        Dim MonthData As String = Month(dateInput)
        Dim DayData As String = Microsoft.VisualBasic.Day(dateInput)
        Dim HourData As String = Hour(dateInput)
        Dim MinuteData As String = Minute(dateInput)
        Dim SecondData As String = Second(dateInput)
        If Len(HourData) = 1 Then
            HourData = "0" & HourData
        ElseIf Len(HourData) = 0 Then
            HourData = "00"
        End If
        If Len(MinuteData) = 1 Then
            MinuteData = "0" & MinuteData
        ElseIf Len(MinuteData) = 0 Then
            MinuteData = "00"
        End If
        If Len(SecondData) = 1 Then
            SecondData = "0" & SecondData
        ElseIf Len(SecondData) = 0 Then
            SecondData = "00"
        End If
        If Len(DayData) = 1 Then
            DayData = "0" & DayData
        ElseIf Len(DayData) = 0 Then
            DayData = "00"
        End If
        If Len(MonthData) = 1 Then
            MonthData = "0" & MonthData
        ElseIf Len(MonthData) = 0 Then
            MonthData = "00"
        End If

        ' Only the date parts are joined, so the result has no time portion. For example, month 3
        ' and day 5 appear as "03" and "05".
        Dim createDate As Object = YearData & "-" & MonthData & "-" & DayData
        toSQLDate2 = createDate
    End Function

    ''' <summary>
    ''' Runs DataGrid_datafield on every size change of the form.
    ''' </summary>
    Private Sub report_actual_of_sales_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Returns the number of distinct product codes on sales with status '1' and a delivery date
    ''' between the two bounds inclusive, followed by the codes themselves.
    ''' </summary>
    Function checking_product(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim value_nomor As String = ""
        ' The join links each item to its sales header through nomor = nomor_sales_order, and
        ' DISTINCT keeps a code that appears on several sales only once.
        Dim getJumData As String = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  a.deli_date >= @starting_date and a.deli_date <= @ending_date"
        Dim cmdJumData As New MySqlCommand(getJumData, conn)
        ' Both bounds go through toSQLDate and are passed as parameters, so each string must parse
        ' as a date.
        cmdJumData.Parameters.AddWithValue("@starting_date", toSQLDate(starting_date))
        cmdJumData.Parameters.AddWithValue("@ending_date", toSQLDate(ending_date))
        ' The method does not open conn, so the connection must already be open or ExecuteReader
        ' throws.
        Dim readJumData As MySqlDataReader = cmdJumData.ExecuteReader
        Dim ctr As Integer = 0
        Do While readJumData.Read
            If value_nomor = "" Then
                value_nomor = readJumData.GetString("product_code")
            Else
                value_nomor = value_nomor & "|" & readJumData.GetString("product_code")
            End If
            ctr = ctr + 1
        Loop
        readJumData.Close()
        cmdJumData.Dispose()

        ' The count is placed directly in front of the list with no separator. For example, codes
        ' A, B and C give "3A|B|C", and no matches give "0".
        Return ctr & value_nomor
    End Function

    ''' <summary>
    ''' Runs the same query and returns the same count-then-codes text as checking_product.
    ''' </summary>
    Function checking_product_compound(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim value_nomor As String = ""
        Dim getJumData As String = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  a.deli_date >= @starting_date and a.deli_date <= @ending_date"
        Dim cmdJumData As New MySqlCommand(getJumData, conn)
        cmdJumData.Parameters.AddWithValue("@starting_date", toSQLDate(starting_date))
        cmdJumData.Parameters.AddWithValue("@ending_date", toSQLDate(ending_date))
        Dim readJumData As MySqlDataReader = cmdJumData.ExecuteReader
        Dim ctr As Integer = 0
        Do While readJumData.Read
            If value_nomor = "" Then
                value_nomor = readJumData.GetString("product_code")
            Else
                value_nomor = value_nomor & "|" & readJumData.GetString("product_code")
            End If
            ctr = ctr + 1
        Loop
        readJumData.Close()
        cmdJumData.Dispose()

        Return ctr & value_nomor
    End Function

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' Typing an apostrophe beeps, and the character is replaced with a null character so the
        ' quote is not inserted into TextBox3.
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Opens conn only when it is not already open; the Open branch is the Else, and the empty
        ' If branch does nothing.
        If conn.State = ConnectionState.Open Then
        Else
            conn.Open()
        End If

        Dim query As String
        ' Looks up the name stored for the code shown in ComboBox1, passing the code as a
        ' parameter.
        query = "select *from sales_db where kode_db = @kode_db "
        Dim command As New MySqlCommand(query, conn)
        command.Parameters.AddWithValue("@kode_db", Me.ComboBox1.Text)
        Dim cari_data As MySqlDataReader
        cari_data = command.ExecuteReader
        ' Label2 is cleared first so that a code with no match leaves it empty; with several
        ' matches, the loop leaves the last row's name.
        Label2.Text = ""
        Do While cari_data.Read
            Label2.Text = cari_data.GetString("nama_db")
        Loop
        cari_data.Close()
        command.Dispose()
        ' The connection is closed here even if it was already open on entry, so any later code
        ' that needs conn must open it again.
        conn.Close()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Button1 and Button3 both call hitung_incentive_bonus with this form and "db", and differ
        ' only in the Boolean passed: False here and True for Button3.
        hitung_incentive_bonus(Me, "db", False)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        hitung_incentive_bonus(Me, "db", True)
    End Sub
End Class
