' Pages a report query through a ListView and supplies the lookups and helpers around it. The four
' navigation handlers move a window of rows kept in limit_awal, limit_akhir, interval and
' jumlah_record, append a MySQL limit clause to commandsql_umum, run it through Execute_commandsql
' as a select, and then run commandsql_umumqount as a navigasi call. toSQLDate and toSQLDate2 turn
' dates into the text form MySQL compares, and checking_product uses toSQLDate for its range
' parameters. checking_date reads the collector cut-off dates for the chosen year and month. Grid
' selection and the ? key open the entry detail and collector picker dialogs, and both work with
' the shared conn connection.
Partial Public Class report_collection_analysis_back2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Base query text without paging; each navigation handler appends " limit offset,count" to it
    ''' before running it.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Query run in navigasi mode after every page load; it is run unchanged, without any limit
    ''' clause.
    ''' </summary>
    Dim commandsql_umumqount As String
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Steps back one page of interval rows and clamps at the start. With interval 20, an offset of
    ''' 40 becomes 20 with end 40, and an offset of 10 becomes 0 with end 20.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        If limit_awal - interval >= 0 Then
            limit_awal -= interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        ' MySQL's limit takes the offset first and then the row count, so the count here is
        ' interval, not limit_akhir.
        Dim commandsql_primary As String = commandsql_umum & " limit " & limit_awal & "," & interval
        Execute_commandsql(commandsql_primary, "select", "")
        Execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub
    ''' <summary>
    ''' Steps forward one page. With 45 rows in pages of 20 and end 20, the first branch gives
    ''' offset 20 and end 40. The next click fails the test (60 &gt; 45), so end becomes 45 and
    ''' offset becomes 40. Further clicks leave the offset at 40 because 60 is not below 45.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir += interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            If limit_awal + interval < jumlah_record Then limit_awal += interval
        End If
        Dim commandsql_primary As String = commandsql_umum & " limit " & limit_awal & "," & interval
        Execute_commandsql(commandsql_primary, "select", "")
        Execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Returns to the first page; limit_akhir equals interval here, so using it as the row count
    ''' yields "limit 0,interval".
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        Dim commandsql_primary As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        Execute_commandsql(commandsql_primary, "select", "")
        Execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        ' The offset is the start of the last page: 45 rows in pages of 20 gives 40, and 40 rows
        ' gives 20. With no more rows than one page, the offset is 0.
        If jumlah_record - interval > 0 Then
            limit_awal = ((jumlah_record - 1) \ interval) * interval
        Else
            limit_awal = 0
        End If

        ' Passed as the row count below; because it is the total number of rows, the query returns
        ' every row from the last page's offset to the end.
        limit_akhir = jumlah_record
        Dim commandsql_primary As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        Execute_commandsql(commandsql_primary, "select", "")
        Execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Builds "year-month-day hour:minute:second" from any value Visual Basic can convert to Date;
    ''' a string argument is converted under the current culture. Every part except the year is
    ''' padded to two digits, so month 3 and day 5 at 9:07:03 give ...-03-05 09:07:03.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput)
        Dim Tahun As String
        Tahun = Year(dateInput)
        Dim bulan As String
        bulan = Month(dateInput)
        Dim hari As String
        hari = Microsoft.VisualBasic.DateAndTime.Day(dateInput)

        Dim jam As String
        jam = Microsoft.VisualBasic.DateAndTime.Hour(dateInput)
        Dim menit As String
        menit = Microsoft.VisualBasic.DateAndTime.Minute(dateInput)
        Dim detik As String
        detik = Microsoft.VisualBasic.DateAndTime.Second(dateInput)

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
        Dim Hasil = Tahun & "-" & bulan & "-" & hari & " " & jam & ":" & menit & ":" & detik
        Return Hasil
    End Function

    ''' <summary>
    ''' Does the same conversion as toSQLDate but stops after the date, giving "year-month-day" with
    ''' the month and day padded to two digits.
    ''' </summary>
    Public Function toSQLDate2(ByVal dateInput)
        Dim Tahun As String
        Tahun = Year(dateInput)
        Dim bulan As String
        bulan = Month(dateInput)
        Dim hari As String
        hari = Microsoft.VisualBasic.DateAndTime.Day(dateInput)

        Dim jam As String
        jam = Microsoft.VisualBasic.DateAndTime.Hour(dateInput)
        Dim menit As String
        menit = Microsoft.VisualBasic.DateAndTime.Minute(dateInput)
        Dim detik As String
        detik = Microsoft.VisualBasic.DateAndTime.Second(dateInput)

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
        Dim Hasil = Tahun & "-" & bulan & "-" & hari
        Return Hasil
    End Function

    ''' <summary>
    ''' Re-runs DataGrid_datafield on every resize of the form, so the grid layout follows the new
    ''' size.
    ''' </summary>
    Private Sub report_sales_order_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Stores a status code in the combo's Tag: Process gives 0, Done gives 1 and All gives 4. Any
    ''' other text falls back to 0, the same code as Process.
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        Select Case ToolStripComboBox1.Text
            Case "Process"
                ToolStripComboBox1.Tag = "0"
            Case "Done"
                ToolStripComboBox1.Tag = "1"
            Case "All"
                ToolStripComboBox1.Tag = "4"
            Case Else
                ToolStripComboBox1.Tag = "0"
        End Select
    End Sub

    ''' <summary>
    ''' Sums the tenth column (SubItems index 9) of every row, shows the total through
    ''' format_currency, and always returns True. Dots are removed before Val, so a cell of
    ''' 1.250.000 counts as 1250000. Val reads only the leading number, so any text after it is
    ''' ignored.
    ''' </summary>
    Function total_all()
        Dim total As Double
        total = 0
        If ListView1.Items.Count <> 0 Then
            For a = 0 To ListView1.Items.Count - 1
                total += Val(Replace(ListView1.Items(a).SubItems(9).Text, ".", ""))
            Next
            ToolStripLabel4.Text = "Total All: " + format_currency(total)
        Else
            ToolStripLabel4.Text = "Total All: 0"
        End If
        Return True
    End Function
    ''' <summary>
    ''' Reads the cut-off row for the year typed in TextBox3 and the month chosen in ComboBox2,
    ''' converted by global1.bulan with huruf. It returns nine pipe-separated fields: 1, the month
    ''' converted back with angka, the start date, the end date and five week-end dates, all as
    ''' dd/MM/yyyy. When no row matches, the result keeps the same nine-field shape: 0 followed by
    ''' eight empty fields.
    ''' </summary>
    Function checking_date() As String
        Dim date_input As Date = Nothing
        Dim reader_mysql As MySql.Data.MySqlClient.MySqlDataReader
        Dim command_mysql As MySql.Data.MySqlClient.MySqlCommand
        Dim command_sql As String
        Dim hasil As String = "0||||||||"
        ' Opens the shared connection only when needed; it is closed again before returning,
        ' whatever state it was in on entry.
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        command_sql = "select *from cut_off_date_collector where year = @year and month = @month"
        command_mysql = New MySql.Data.MySqlClient.MySqlCommand(command_sql, conn)
        command_mysql.Parameters.AddWithValue("@year", TextBox3.Text)
        command_mysql.Parameters.AddWithValue("@month", global1.bulan(ComboBox2.Text, "huruf"))
        reader_mysql = command_mysql.ExecuteReader
        ' Each row restarts hasil at 1, so when several rows match, only the last one is returned.
        Do While reader_mysql.Read
            hasil = "1"
            hasil = hasil + "|" + global1.bulan(reader_mysql.GetString("month"), "angka")
            ' The column text is converted to Date implicitly, so it must parse under the current
            ' culture.
            date_input = reader_mysql.GetString("starting_date")
            hasil = hasil + "|" + Format(date_input, "dd/MM/yyyy")
            date_input = reader_mysql.GetString("ending_date")
            hasil = hasil + "|" + Format(date_input, "dd/MM/yyyy")

            date_input = reader_mysql.GetString("end_of_week1")
            ' A week end in year 9998 is treated as not set and written as an empty field, which
            ' keeps every later field in its fixed position.
            If date_input.Year = 9998 Then
                hasil = hasil + "|"
            Else
                hasil = hasil + "|" + Format(date_input, "dd/MM/yyyy")
            End If
            date_input = reader_mysql.GetString("end_of_week2")
            If date_input.Year = 9998 Then
                hasil = hasil + "|"
            Else
                hasil = hasil + "|" + Format(date_input, "dd/MM/yyyy")
            End If
            date_input = reader_mysql.GetString("end_of_week3")
            If date_input.Year = 9998 Then
                hasil = hasil + "|"
            Else
                hasil = hasil + "|" + Format(date_input, "dd/MM/yyyy")
            End If
            date_input = reader_mysql.GetString("end_of_week4")
            If date_input.Year = 9998 Then
                hasil = hasil + "|"
            Else
                hasil = hasil + "|" + Format(date_input, "dd/MM/yyyy")
            End If
            date_input = reader_mysql.GetString("end_of_week5")
            If date_input.Year = 9998 Then
                hasil = hasil + "|"
            Else
                hasil = hasil + "|" + Format(date_input, "dd/MM/yyyy")
            End If

        Loop
        reader_mysql.Close()
        command_mysql.Dispose()
        conn.Close()
        Return hasil
    End Function

    ''' <summary>
    ''' Lists the distinct product codes from collection items whose header bank_date falls in the
    ''' given range, with both ends included. The count is prefixed with no separator: codes A1 and
    ''' B2 give 2A1|B2, and no rows give 0. conn must already be open, because this function neither
    ''' opens nor closes it.
    ''' </summary>
    Function checking_product(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim command_sql As String = ""
        Dim command_mysql As MySql.Data.MySqlClient.MySqlCommand
        Dim reader_mysql As MySql.Data.MySqlClient.MySqlDataReader
        Dim count As Integer
        Dim hasil As String = ""
        command_sql = "select distinct b.product_code from entry_collection a,entry_collection_item b where b.nomor = a.nomor and a.bank_date >= @starting_date and a.bank_date <= @ending_date"
        command_mysql = New MySql.Data.MySqlClient.MySqlCommand(command_sql, conn)
        ' The date strings are rebuilt through toSQLDate, so both bounds reach MySQL as
        ' year-month-day time text.
        command_mysql.Parameters.AddWithValue("@starting_date", toSQLDate(starting_date))
        command_mysql.Parameters.AddWithValue("@ending_date", toSQLDate(ending_date))
        reader_mysql = command_mysql.ExecuteReader
        count = 0
        Do While reader_mysql.Read
            If hasil = "" Then
                hasil = reader_mysql.GetString("product_code")
            Else
                hasil = hasil + "|" + reader_mysql.GetString("product_code")
            End If
            count += 1
        Loop
        reader_mysql.Close()
        command_mysql.Dispose()
        Return count & hasil
    End Function
    ''' <summary>
    ''' Runs the same query and builds the same count-prefixed result as checking_product.
    ''' </summary>
    Function checking_product_compound(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim command_sql As String = ""
        Dim command_mysql As MySql.Data.MySqlClient.MySqlCommand
        Dim reader_mysql As MySql.Data.MySqlClient.MySqlDataReader
        Dim count As Integer
        Dim hasil As String = ""
        command_sql = "select distinct b.product_code from entry_collection a,entry_collection_item b where b.nomor = a.nomor and a.bank_date >= @starting_date and a.bank_date <= @ending_date"
        command_mysql = New MySql.Data.MySqlClient.MySqlCommand(command_sql, conn)
        command_mysql.Parameters.AddWithValue("@starting_date", toSQLDate(starting_date))
        command_mysql.Parameters.AddWithValue("@ending_date", toSQLDate(ending_date))
        reader_mysql = command_mysql.ExecuteReader
        count = 0
        Do While reader_mysql.Read
            If hasil = "" Then
                hasil = reader_mysql.GetString("product_code")
            Else
                hasil = hasil + "|" + reader_mysql.GetString("product_code")
            End If
            count += 1
        Loop
        reader_mysql.Close()
        command_mysql.Dispose()
        Return count & hasil
    End Function

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        Label4.Text = ComboBox4.Text + " Code"
    End Sub

    ''' <summary>
    ''' Opens the detail form for the first selected row and passes "edit|&lt;first column
    ''' text&gt;|&lt;row Tag&gt;" through its Tag. Nothing happens when no row is selected. The
    ''' shared connection is closed before the modal dialog runs.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If ListView1.Items.Count = 0 Then
            Return
        End If
        If ListView1.SelectedItems.Count = 0 Then
            Return
        End If
        entry_collection_detail.Tag = "edit" + "|" + ListView1.SelectedItems(0).Text + "|" & ListView1.SelectedItems(0).Tag
        conn.Close()
        entry_collection_detail.ShowDialog()
    End Sub

    ''' <summary>
    ''' Double-clicking does the same as ToolStripButton1: it uses the same Tag format, closes the
    ''' connection and shows the dialog modally.
    ''' </summary>
    Private Sub ListView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
        If ListView1.Items.Count = 0 Then
            Return
        End If
        If ListView1.SelectedItems.Count = 0 Then
            Return
        End If
        entry_collection_detail.Tag = "edit" + "|" + ListView1.SelectedItems(0).Text + "|" & ListView1.SelectedItems(0).Tag
        conn.Close()
        entry_collection_detail.ShowDialog()
    End Sub

    ''' <summary>
    ''' Pressing ? opens the collector picker only for the three report types listed. An apostrophe
    ''' is refused with a beep, as in TextBox3. In both cases the key character is replaced, so the
    ''' typed key does not go into the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = "?"c And (ComboBox1.Text = "Collection Achievement" Or ComboBox1.Text = "Outstanding Collection" Or ComboBox1.Text = "Stock Opname Kwitansi") Then
            list_collection()
            e.KeyChar = ""
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub
    ''' <summary>
    ''' Fills a list_data dialog with every operation_collector row and shows it modally. It then
    ''' copies the first pipe-separated field of the chosen value into TextBox1; an empty value
    ''' leaves TextBox1 unchanged. Always returns True.
    ''' </summary>
    Function list_collection()
        ' Closing first lets the Open below succeed whatever state the shared connection was left
        ' in, since opening an already open connection throws.
        conn.Close()
        Dim reader_mysql As MySql.Data.MySqlClient.MySqlDataReader
        Dim command_sql As String
        Dim command_mysql As MySql.Data.MySqlClient.MySqlCommand
        Dim count As Integer
        Dim data_list As New list_data
        With data_list
            .Text = "Master Collector"
            .Label155.Text = "List Of Data"
            .ListView1.Columns.Clear()
            .ListView1.View = View.Details
            .ListView1.GridLines = True
            .ListView1.Scrollable = True
            .ListView1.FullRowSelect = True
            .ListView1.Columns.Add("Collector code", pengaturan1(25), HorizontalAlignment.Left)
            .ListView1.Columns.Add("Collector name", pengaturan1(75), HorizontalAlignment.Left)
            .ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
            .ListView1.Items.Clear()
            ' Column widths as percentages, matching the 25 and 75 passed to pengaturan1 above.
            .ListView1.Tag = "25|75"
            conn.Open()
            command_sql = "select *from operation_collector "
            command_mysql = New MySql.Data.MySqlClient.MySqlCommand(command_sql, conn)
            reader_mysql = command_mysql.ExecuteReader
            count = 0
            Do While reader_mysql.Read
                item = .ListView1.Items.Add(reader_mysql.GetString("kode_collector"))
                item.SubItems.Add(reader_mysql.GetString("nama_collector"))
                ' This Tag is overwritten on the next line by the nomor column, so each item ends
                ' up tagged with nomor.
                item.Tag = reader_mysql.GetString(0)
                .ListView1.Items(count).Tag = reader_mysql.GetString("nomor")
                ' Even rows get a light blue tint and odd rows stay white, which bands the list.
                If (count Mod 2 = 0) Then
                    .ListView1.Items(count).BackColor = Color.FromArgb(220 + 3, 234 + 3, 254 + 0)
                Else
                    .ListView1.Items(count).BackColor = Color.White
                End If
                count += 1
            Loop
            reader_mysql.Close()
            command_mysql.Dispose()

            ' Preselecting the first row means the dialog opens with a choice ready when there is
            ' at least one collector.
            If .ListView1.Items.Count <> 0 Then
                .ListView1.Items(0).Selected = True
            End If
            .ShowDialog()
            If .value <> "" Then
                TextBox1.Text = Split(.value, "|")(0)
            End If
        End With
        Return True

    End Function
    ''' <summary>
    ''' Converts a percentage into a pixel width of list_data's ListView, truncated toward zero: a
    ''' width of 400 at 25 percent gives 100.
    ''' </summary>
    Function pengaturan1(ByVal persen As Integer) As Integer
        Return Int(list_data.ListView1.Width * persen / 100)
    End Function

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

End Class
