' Turns the rows shown in the list views into Crystal Reports printouts and pages a MySQL query
' through the form's grid using LIMIT offsets. The four navigation handlers share the form's
' paging fields: limit_awal (offset), limit_akhir (end position), interval (page size) and
' jumlah_record (total rows). Each handler appends a LIMIT clause to commandsql_umum, runs it
' through execute_commandsql with "select", and then runs commandsql_umumqount with "navigasi".
' toSQLDate and toSQLDate2 build the text date values that the product queries bind as parameters.
' The other handlers look up a TM name, rebuild the grid on resize and block quote characters in
' one text box.
Imports System.Runtime.InteropServices
Imports DevComponents.DotNetBar
Imports System.Data
Imports MySql.Data.MySqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Partial Public Class incentive_bonus_tm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' commandsql_umum is a query with no LIMIT clause, and the paging handlers add " limit
    ''' offset,count" to it. commandsql_umumqount is passed with "navigasi" after each page loads.
    ''' Both must be set before any navigation button is clicked.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    Private Sub ListView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        If ListView1.Items.Count <> 0 Then

            If ListView1.SelectedItems.Count <> 0 Then

            End If

        End If
    End Sub

    ''' <summary>
    ''' Prints only when ListView1 has rows. The pilihan_cetak dialog sets value: "1" prints
    ''' incentive_bonus_tm_cetak from ListView1, and "2" prints incentive_bonus_tm_detail_cetak from
    ''' ListView2. Any other value, including an empty one, prints nothing.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ListView1.Items.Count <> 0 Then
            Dim form As New pilihan_cetak
            form.RadioButton1.Text = "Show Detail"
            form.RadioButton2.Text = "Not Show Detail"
            form.ShowDialog()
            If form.value <> "" Then
                If form.value = "1" Then
                    Dim newReport As New incentive_bonus_tm_cetak
                    Dim row As DataRow = Nothing
                    Dim newDatasetOnStream As DataSet
                    newDatasetOnStream = New DataSet
                    newDatasetOnStream.Tables.Add("ListViewData")
                    ' The column names Field1 to Field9 are the names the report reads from its
                    ' data source, and every column is typed as String.
                    With newDatasetOnStream.Tables(0).Columns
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

                    ' Sub-items 0 and 2 are skipped. Each item needs at least 11 sub-items, or
                    ' SubItems(10) throws ArgumentOutOfRangeException.
                    For Each lvr As ListViewItem In ListView1.Items
                        row = newDatasetOnStream.Tables(0).NewRow
                        row.Item(0) = lvr.SubItems(1).Text
                        row.Item(1) = lvr.SubItems(3).Text
                        row.Item(2) = lvr.SubItems(4).Text
                        row.Item(3) = lvr.SubItems(5).Text
                        row.Item(4) = lvr.SubItems(6).Text
                        row.Item(5) = lvr.SubItems(7).Text
                        row.Item(6) = lvr.SubItems(8).Text
                        row.Item(7) = lvr.SubItems(9).Text
                        row.Item(8) = lvr.SubItems(10).Text

                        newDatasetOnStream.Tables(0).Rows.Add(row)
                    Next
                    newReport.SetDataSource(newDatasetOnStream)
                    Dim oText As TextObject
                    ' Overwrites the report's "text4" text object with the title. This line fails
                    ' if the report has no object with that name.
                    oText = newReport.ReportDefinition.ReportObjects("text4")
                    oText.Text = "Incentive and Bonus TM"
                    ' ShowDialog blocks until the viewer is closed, so the dataset below is
                    ' disposed only after the report has been viewed.
                    form_cetak.CrystalReportViewer2.ReportSource = newReport
                    form_cetak.ShowDialog()

                    newDatasetOnStream.Dispose()
                    newDatasetOnStream = Nothing
                ElseIf form.value = "2" Then


                    ' The detail report needs ListView2 to have rows. If it is empty, nothing is
                    ' printed and no message is shown.
                    If ListView2.Items.Count <> 0 Then
                        Dim newReport As New incentive_bonus_tm_detail_cetak
                        Dim row As DataRow = Nothing
                        Dim newDatasetOnStream As DataSet
                        newDatasetOnStream = New DataSet
                        newDatasetOnStream.Tables.Add("ListViewData")
                        With newDatasetOnStream.Tables(0).Columns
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

                        End With

                        ' Sub-items 3 and 7 are skipped, and Field9 and Field10 are always left
                        ' blank. Each item needs at least 10 sub-items.
                        For Each lvr As ListViewItem In ListView2.Items
                            row = newDatasetOnStream.Tables(0).NewRow
                            row.Item(0) = lvr.SubItems(0).Text
                            row.Item(1) = lvr.SubItems(1).Text
                            row.Item(2) = lvr.SubItems(2).Text
                            row.Item(3) = lvr.SubItems(4).Text
                            row.Item(4) = lvr.SubItems(5).Text
                            row.Item(5) = lvr.SubItems(6).Text
                            row.Item(6) = lvr.SubItems(8).Text
                            row.Item(7) = lvr.SubItems(9).Text
                            row.Item(8) = ""
                            row.Item(9) = ""
                            newDatasetOnStream.Tables(0).Rows.Add(row)
                        Next
                        newReport.SetDataSource(newDatasetOnStream)
                        form_cetak.CrystalReportViewer2.ReportSource = newReport
                        form_cetak.ShowDialog()

                        newDatasetOnStream.Dispose()
                        newDatasetOnStream = Nothing
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Moves the offset back one page and clamps it at 0. With an interval of 10, an offset of 25
    ''' becomes 15, and an offset of 5 becomes 0.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval

        End If
        ' MySQL reads LIMIT a,b as an offset followed by a row count, so this always asks for at
        ' most interval rows.
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        ' The count query runs after the page query so the navigation state reflects the page just
        ' loaded.
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Advances by one page but never past jumlah_record. With 25 records and an interval of 10, a
    ''' limit_akhir of 10 becomes 20 with an offset of 10. From 20, it is clamped to 25 and the
    ''' offset moves to 20, because 10 + 10 &lt; 25.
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
        ' limit_akhir was just set to interval, so the row count equals the page size here.
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        Dim sisa_bagi_jumlah_record_dengan_interval As Integer

        ' When the total fits in one page (jumlah_record <= interval), the last page starts at
        ' offset 0.
        If jumlah_record - interval > 0 Then
            ' On the last page the offset is the total rounded down to a multiple of interval: 25
            ' records with an interval of 10 gives 25 - 5 = 20, and an exact multiple steps back
            ' one page (30 gives 20). An interval of 0 throws
            ' DivideByZeroException here whenever there are any records.
            sisa_bagi_jumlah_record_dengan_interval = jumlah_record - (jumlah_record Mod interval)
            If sisa_bagi_jumlah_record_dengan_interval = jumlah_record Then
                sisa_bagi_jumlah_record_dengan_interval = sisa_bagi_jumlah_record_dengan_interval - interval
            End If
            limit_awal = sisa_bagi_jumlah_record_dengan_interval
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        ' The row count is the full total, but MySQL returns only the rows that remain after the
        ' offset. With 25 records and an offset of 20, that is 5 rows.
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Builds "yyyy-MM-dd HH:mm:ss" text from the parts that Year, Month, Day, Hour, Minute and
    ''' Second return. Single-digit parts get a leading zero, so month 3 becomes "03" and hour 9
    ''' becomes "09". A string argument is converted to a date first, using the current culture's
    ''' rules.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput)
        Dim hari, bulan, tahun, jam, menit, detik As String
        tahun = Year(dateInput)
        bulan = Month(dateInput)
        hari = Microsoft.VisualBasic.Day(dateInput)
        jam = Hour(dateInput)
        menit = Minute(dateInput)
        detik = Second(dateInput)
        If Len(jam) = 1 Then
            jam = "0" & jam
        ElseIf Len(jam) = 0 Then
            jam = "00"
        End If
        If Len(menit) = 1 Then
            menit = "0" & menit
        ElseIf Len(menit) = 0 Then
            menit = "00"
        End If
        If Len(detik) = 1 Then
            detik = "0" & detik
        ElseIf Len(detik) = 0 Then
            detik = "00"
        End If
        If Len(hari) = 1 Then
            hari = "0" & hari
        ElseIf Len(hari) = 0 Then
            hari = "00"
        End If
        If Len(bulan) = 1 Then
            bulan = "0" & bulan
        ElseIf Len(bulan) = 0 Then
            bulan = "00"
        End If
        Dim tanggal_bulan_tahun As Object = tahun & "-" & bulan & "-" & hari & " " & jam & ":" & menit & ":" & detik
        Return tanggal_bulan_tahun
    End Function
    ''' <summary>
    ''' Same padding as toSQLDate, but it returns only the "yyyy-MM-dd" date part.
    ''' </summary>
    Public Function toSQLDate2(ByVal dateInput)
        Dim hari, bulan, tahun, jam, menit, detik As String
        tahun = Year(dateInput)
        bulan = Month(dateInput)
        hari = Microsoft.VisualBasic.Day(dateInput)
        jam = Hour(dateInput)
        menit = Minute(dateInput)
        detik = Second(dateInput)
        If Len(jam) = 1 Then
            jam = "0" & jam
        ElseIf Len(jam) = 0 Then
            jam = "00"
        End If
        If Len(menit) = 1 Then
            menit = "0" & menit
        ElseIf Len(menit) = 0 Then
            menit = "00"
        End If
        If Len(detik) = 1 Then
            detik = "0" & detik
        ElseIf Len(detik) = 0 Then
            detik = "00"
        End If
        If Len(hari) = 1 Then
            hari = "0" & hari
        ElseIf Len(hari) = 0 Then
            hari = "00"
        End If
        If Len(bulan) = 1 Then
            bulan = "0" & bulan
        ElseIf Len(bulan) = 0 Then
            bulan = "00"
        End If
        Dim tanggal_bulan_tahun As Object = tahun & "-" & bulan & "-" & hari
        Return tanggal_bulan_tahun
    End Function


    ''' <summary>
    ''' Rebuilds the grid layout through DataGrid_datafield every time the form is resized.
    ''' </summary>
    Private Sub report_actual_of_sales_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Returns the count of distinct product codes delivered in confirmed sales (status '1') within
    ''' the inclusive date range. The count is followed directly by the codes joined with "|", so
    ''' three codes A, B and C give "3A|B|C". No rows give "0". The shared conn must already be
    ''' open, because this method does not open it.
    ''' </summary>
    Public Function checking_product(ByVal starting_date As String, ByVal ending_date As String) As String

        Dim cmd As MySqlCommand
        Dim sql As String
        Dim reader As MySqlDataReader
        Dim a As Integer
        Dim string_product As String = ""
        ' Both bounds are compared against text from toSQLDate. Passing a date with no time part
        ' gives 00:00:00, so deliveries later on the ending day fall outside the range.
        sql = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  a.deli_date >= @starting_date and a.deli_date <= @ending_date"
        cmd = New MySqlCommand(sql, conn)
        cmd.Parameters.AddWithValue("@starting_date", toSQLDate(starting_date))
        cmd.Parameters.AddWithValue("@ending_date", toSQLDate(ending_date))
        reader = cmd.ExecuteReader
        a = 0
        While reader.Read
            If string_product = "" Then
                string_product = reader.GetString("product_code")
            Else
                string_product = string_product + "|" + reader.GetString("product_code")
            End If
            a = a + 1

        End While
        reader.Close()
        cmd.Dispose()
        Return CStr(a) + string_product

    End Function
    ''' <summary>
    ''' Runs the same query and returns the same result format as checking_product: the count, then
    ''' the pipe-joined codes.
    ''' </summary>
    Public Function checking_product_compound(ByVal starting_date As String, ByVal ending_date As String) As String

        Dim cmd As MySqlCommand
        Dim sql As String
        Dim reader As MySqlDataReader
        Dim a As Integer
        Dim string_product As String = ""
        sql = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  a.deli_date >= @starting_date and a.deli_date <= @ending_date"
        cmd = New MySqlCommand(sql, conn)
        cmd.Parameters.AddWithValue("@starting_date", toSQLDate(starting_date))
        cmd.Parameters.AddWithValue("@ending_date", toSQLDate(ending_date))
        reader = cmd.ExecuteReader
        a = 0
        While reader.Read
            If string_product = "" Then
                string_product = reader.GetString("product_code")
            Else
                string_product = string_product + "|" + reader.GetString("product_code")
            End If
            a = a + 1

        End While
        reader.Close()
        cmd.Dispose()
        Return CStr(a) + string_product

    End Function
    ''' <summary>
    ''' Blocks the single-quote key by beeping and replacing the keystroke with Chr(0), which the
    ''' text box ignores.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If CStr(e.KeyChar) = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Shows in Label2 the nama_tm of the TM whose kode_tm matches ComboBox1's text. If several
    ''' rows match, the last one read wins, and if none match the label is left blank. The
    ''' connection is opened if needed and then closed at the end, even when it was already open on
    ''' entry.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim cmd As MySqlCommand
        Dim sql As String
        Dim reader As MySqlDataReader
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        sql = "select *from sales_tm where kode_tm = @kode_tm "

        cmd = New MySqlCommand(sql, conn)
        cmd.Parameters.AddWithValue("@kode_tm", ComboBox1.Text)
        reader = cmd.ExecuteReader
        Label2.Text = ""
        While reader.Read
            Label2.Text = reader.GetString("nama_tm")
        End While
        reader.Close()
        cmd.Dispose()
        conn.Close()
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub
End Class
