' Prints the two list views of this incentive bonus form as report data sets and pages through
' query results with a MySQL LIMIT clause. The paging handlers share the offset limit_awal, the
' end marker limit_akhir, the page size interval and the total jumlah_record. Each handler adds a
' limit clause to commandsql_umum, runs it through execute_commandsql as "select", then runs
' commandsql_umumqount as "navigasi". The rest formats dates as MySQL literals, lists the product
' codes delivered in a date range and looks up a two-in-one name.
Imports MySql.Data.MySqlClient

Partial Public Class incentive_bonus_2in1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Base query with no limit clause; the paging handlers append " limit offset,count" to it.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Run after every page change with mode "navigasi", so it must stay valid on its own, with no
    ''' limit clause.
    ''' </summary>
    Dim commandsql_umumqount As String

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If

        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If

        Dim pilihan As New pilihan_cetak
        pilihan.RadioButton1.Text = "Show Detail"
        pilihan.RadioButton2.Text = "Not Show Detail"
        pilihan.ShowDialog()

        ' An empty value means no choice was made, so nothing is printed.
        If pilihan.value = "" Then
            Exit Sub
        ElseIf pilihan.value = "1" Then
            ' Value "1" prints ListView1 through incentive_bonus_2in1_cetak; value "2" prints
            ' ListView2 through the detail report.
            Dim report As New incentive_bonus_2in1_cetak
            Dim dtRow As DataRow = Nothing
            Dim ds As New DataSet
            ds.Tables.Add("ListViewData")
            With ds.Tables(0).Columns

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
            Dim lvi As ListViewItem

            ' Subitems 2 and 0 are skipped, so subitems 1 and 3 to 10 fill Field1 to Field9; every
            ' item needs at least 11 subitems or the indexer throws.
            For Each lvi In ListView1.Items
                'Making new row
                dtRow = ds.Tables(0).NewRow
                'Copying data from each sub item
                dtRow(0) = lvi.SubItems.Item(1).Text
                dtRow(1) = lvi.SubItems.Item(3).Text
                dtRow(2) = lvi.SubItems.Item(4).Text
                dtRow(3) = lvi.SubItems.Item(5).Text
                dtRow(4) = lvi.SubItems.Item(6).Text
                dtRow(5) = lvi.SubItems.Item(7).Text
                dtRow(6) = lvi.SubItems.Item(8).Text
                dtRow(7) = lvi.SubItems.Item(9).Text
                dtRow(8) = lvi.SubItems.Item(10).Text
                'Adding row
                ds.Tables(0).Rows.Add(dtRow)
            Next
            report.SetDataSource(ds)
            form_cetak.CrystalReportViewer2.ReportSource = report
            ' ShowDialog blocks until the viewer closes, so the data set is only disposed after
            ' the report has been shown.
            form_cetak.ShowDialog()
            ds.Dispose()
            ds = Nothing

        ElseIf pilihan.value = "2" Then
            ' The ListView2 branch checks its own list, because the guard at the top only covers
            ' ListView1.
            If ListView2.Items.Count = 0 Then
                Exit Sub
            End If

            Dim report As New incentive_bonus_2in1_detail_cetak
            Dim dtRow As DataRow = Nothing
            Dim ds As New DataSet
            ds.Tables.Add("ListViewData")
            With ds.Tables(0).Columns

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
            Dim lvi As ListViewItem

            ' Subitems 0 to 9 map one to one onto Field1 to Field10, so each item needs at least
            ' 10 subitems.
            For Each lvi In ListView2.Items
                'Making new row
                dtRow = ds.Tables(0).NewRow
                'Copying data from each sub item
                dtRow(0) = lvi.SubItems.Item(0).Text
                dtRow(1) = lvi.SubItems.Item(1).Text
                dtRow(2) = lvi.SubItems.Item(2).Text
                dtRow(3) = lvi.SubItems.Item(3).Text
                dtRow(4) = lvi.SubItems.Item(4).Text
                dtRow(5) = lvi.SubItems.Item(5).Text
                dtRow(6) = lvi.SubItems.Item(6).Text
                dtRow(7) = lvi.SubItems.Item(7).Text
                dtRow(8) = lvi.SubItems.Item(8).Text
                dtRow(9) = lvi.SubItems.Item(9).Text
                'Adding row
                ds.Tables(0).Rows.Add(dtRow)
            Next
            report.SetDataSource(ds)
            form_cetak.CrystalReportViewer2.ReportSource = report
            form_cetak.ShowDialog()
            ds.Dispose()
            ds = Nothing

        End If


    End Sub

    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        ' Steps back one page and clamps at zero. With interval 10, offset 25 becomes 15 with end
        ' 25, while offset 5 resets to 0 with end 10.
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval

        Else
            limit_awal = 0
            limit_akhir = interval
        End If

        ' The row count is always interval here, and limit_akhir only tracks where the page ends.
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        ' With 47 records and interval 10, end 40 and offset 30 go to end 47 and offset 40. A
        ' second click leaves offset 40, because 50 is not below 47.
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

        ' limit_akhir equals interval here, so the first page asks for interval rows from offset
        ' 0.
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        If jumlah_record - interval > 0 Then
            ' This jumps to the start of the final partial page. For example, 47 records with
            ' interval 10 gives offset 47 - 6 - 1 = 40 (50 records give 40 too). limit_akhir (47)
            ' is passed as the row count, and MySQL returns only the 7 rows that remain.
            limit_awal = jumlah_record - ((jumlah_record - 1) Mod interval) - 1
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")

        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Builds "yyyy-MM-dd HH:mm:ss" by padding single-digit parts with a zero, so month 3, day 5
    ''' and hour 9 become "03", "05" and "09". The input must convert with CDate, or it throws.
    ''' </summary>
    Function toSQLDate(ByVal dateInput) As Object
        Dim tahun As String = Year(CDate(dateInput))
        Dim bulan As String = Month(CDate(dateInput))
        Dim tanggal As String = Microsoft.VisualBasic.Day(CDate(dateInput))
        Dim jam As String = Hour(CDate(dateInput))
        Dim menit As String = Minute(CDate(dateInput))
        Dim detik As String = Second(CDate(dateInput))

        ' The year is not padded, and the hour comes from Hour, so it runs from 00 to 23.
        If Len(jam) = 1 Then
            'jika jam/menit/detik/tanggal/bulan hanya SATU DIGIT
            'maka harus ditambahkan NOL (0) didepan
            'agar pada mySQL date range tepat
            jam = "0" + jam
        ElseIf Len(jam) = 0 Then
            jam = "00"
        End If

        If Len(menit) = 1 Then
            menit = "0" + menit
        ElseIf Len(menit) = 0 Then
            menit = "00"
        End If

        If Len(detik) = 1 Then
            detik = "0" + detik
        ElseIf Len(detik) = 0 Then
            detik = "00"
        End If

        If Len(tanggal) = 1 Then
            tanggal = "0" + tanggal
        ElseIf Len(tanggal) = 0 Then
            tanggal = "00"
        End If

        If Len(bulan) = 1 Then
            bulan = "0" + bulan
        ElseIf Len(bulan) = 0 Then
            bulan = "00"
        End If

        Return tahun & "-" & bulan & "-" & tanggal & " " & jam & ":" & menit & ":" & detik
    End Function

    ''' <summary>
    ''' Same parts and padding as toSQLDate, but only "yyyy-MM-dd" is returned and the time is
    ''' dropped.
    ''' </summary>
    Function toSQLDate2(ByVal dateInput) As Object
        Dim tahun As String = Year(CDate(dateInput))
        Dim bulan As String = Month(CDate(dateInput))
        Dim tanggal As String = Microsoft.VisualBasic.Day(CDate(dateInput))
        Dim jam As String = Hour(CDate(dateInput))
        Dim menit As String = Minute(CDate(dateInput))
        Dim detik As String = Second(CDate(dateInput))

        If Len(jam) = 1 Then
            'jika jam/menit/detik/tanggal/bulan hanya SATU DIGIT
            'maka harus ditambahkan NOL (0) didepan
            'agar pada mySQL date range tepat
            jam = "0" + jam
        ElseIf Len(jam) = 0 Then
            jam = "00"
        End If

        If Len(menit) = 1 Then
            menit = "0" + menit
        ElseIf Len(menit) = 0 Then
            menit = "00"
        End If

        If Len(detik) = 1 Then
            detik = "0" + detik
        ElseIf Len(detik) = 0 Then
            detik = "00"
        End If

        If Len(tanggal) = 1 Then
            tanggal = "0" + tanggal
        ElseIf Len(tanggal) = 0 Then
            tanggal = "00"
        End If

        If Len(bulan) = 1 Then
            bulan = "0" + bulan
        ElseIf Len(bulan) = 0 Then
            bulan = "00"
        End If

        Return tahun & "-" & bulan & "-" & tanggal
    End Function

    Private Sub report_actual_of_sales_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Runs again on every resize of the form.
        DataGrid_datafield()
    End Sub


    ''' <summary>
    ''' Both bounds pass through toSQLDate and are compared with &gt;= and &lt;=, so the range
    ''' includes its ends. It uses conn as it finds it, so the caller must have it open.
    ''' </summary>
    Function checking_product(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim kode As String = ""
        Dim commandsql As String = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"
        Dim command As New MySqlCommand(commandsql, conn)
        Dim reader As MySqlDataReader = command.ExecuteReader
        Dim jumlah As Integer = 0
        ' The codes are joined with "|", and the count is put in front with no separator. Codes A,
        ' B and C give "3A|B|C", and no rows give "0".
        Do While reader.Read
            If kode = "" Then
                kode = reader.GetString("product_code")
            Else
                kode = kode & "|" & reader.GetString("product_code")
            End If
            jumlah += 1
        Loop
        ' The reader is closed before returning, because a MySQL connection allows only one open
        ' reader at a time.
        reader.Close()
        command.Dispose()
        Return jumlah & kode
    End Function

    ''' <summary>
    ''' Runs the same query and builds the same count-prefixed string as checking_product.
    ''' </summary>
    Function checking_product_compound(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim kode As String = ""
        Dim commandsql As String = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"
        Dim command As New MySqlCommand(commandsql, conn)
        Dim reader As MySqlDataReader = command.ExecuteReader
        Dim jumlah As Integer = 0
        Do While reader.Read
            If kode = "" Then
                kode = reader.GetString("product_code")
            Else
                kode = kode & "|" & reader.GetString("product_code")
            End If
            jumlah += 1
        Loop
        reader.Close()
        command.Dispose()
        Return jumlah & kode
    End Function

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' Beeps and replaces the apostrophe keystroke, so a single quote cannot be typed into
        ' TextBox3.
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Opens the shared connection only if it is not already open.
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If

        ' The code is bound as a parameter rather than joined into the SQL text.
        Dim querysearch As String = "select *from sales_twoinone where kode_twoinone = @kode "
        Dim search As New MySqlCommand(querysearch, conn)
        search.Parameters.AddWithValue("@kode", ComboBox1.Text)
        Dim DR_search As MySqlDataReader = search.ExecuteReader
        ' Cleared first so that a code with no match leaves the label empty; if several rows
        ' match, the last one read wins.
        Label2.Text = ""
        Do While DR_search.Read
            Label2.Text = DR_search.GetString("nama_twoinone")
        Loop
        DR_search.Close()
        search.Dispose()

        ' The connection is closed even if it was open before this handler ran, so code that uses
        ' conn afterwards has to open it again.
        conn.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        hitung_incentive_bonus(Me, "twoinone", True)
    End Sub
End Class
