' Pages through a report query's results and supports the form with helpers for date strings, list
' totals, cut-off date lookup, product code lists and a collector picker. commandsql_umum holds
' the base select and commandsql_umumqount the matching count query. Each navigation handler moves
' limit_awal and limit_akhir using interval and jumlah_record. It then runs the page query through
' execute_commandsql in "select" mode and the count query in "navigasi" mode, so both text fields
' must be set before any navigation button is used. Database helpers share the form's conn, and
' each handles opening and closing it differently.
Partial Public Class report_collection_analysis_back
    Inherits System.Windows.Forms.Form

    Dim commandsql_umum As String
    Dim commandsql_umumqount As String

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        ' Steps back one page, but clamps to the first page when the offset would go negative; for
        ' example, with interval 20 and limit_awal 10, the window becomes 0 to 20 instead of -10.
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        ' The page query always asks for interval rows starting at limit_awal, and the count query
        ' runs afterwards so the navigation state reflects the same filter.
        execute_commandsql(commandsql_umum + " limit " + CStr(limit_awal) + "," + CStr(interval), "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        ' Advances a full page only while the new end stays within jumlah_record. Otherwise the
        ' end is pinned to the record count. With 45 records, interval 20 and limit_akhir 40, the
        ' end becomes 45 and limit_awal moves from 20 to 40 because 40 < 45. A further click
        ' leaves limit_awal at 40.
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            If limit_awal + interval < jumlah_record Then
                limit_awal = limit_awal + interval
            End If
        End If
        execute_commandsql(commandsql_umum + " limit " + CStr(limit_awal) + "," + CStr(interval), "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        ' Here the second LIMIT argument is limit_akhir, which equals interval at this point, so
        ' the first page holds interval rows.
        execute_commandsql(commandsql_umum + " limit " + CStr(limit_awal) + "," + CStr(limit_akhir), "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        If jumlah_record - interval > 0 Then
            ' This starts at the last partial page. For example, 45 records with an interval of 20
            ' give an offset of (44 \ 20) * 20 = 40. Interval must be nonzero here, or \ throws.
            limit_awal = ((jumlah_record - 1) \ interval) * interval
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        ' The row count passed here is limit_akhir, the full record count, so the query may return
        ' every row from the offset onward.
        execute_commandsql(commandsql_umum + " limit " + CStr(limit_awal) + "," + CStr(limit_akhir), "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Builds a "yyyy-MM-dd HH:mm:ss" text from any value the VB date functions accept, including
    ''' strings, which those functions convert to a date first. Each part is zero-padded to two
    ''' digits, so month 3 becomes "03" and 9 hours 7 minutes becomes "09:07". The year is used as
    ''' returned.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput)
        Dim SQLDate As String
        Dim tahun, bulan, tanggal, jam, menit, detik As String
        tahun = Year(dateInput)
        bulan = Month(dateInput)
        tanggal = Microsoft.VisualBasic.Day(dateInput)
        jam = Hour(dateInput)
        menit = Minute(dateInput)
        detik = Second(dateInput)
        '----------| mengatur agar dalam bentuk 2 digit
        If Len(jam) = 1 Then
            jam = "0" + jam
        ElseIf Len(jam) = 0 Then
            jam = "00"
        End If
        '// menit -> 2 digit
        If Len(menit) = 1 Then
            menit = "0" + menit
        ElseIf Len(menit) = 0 Then
            menit = "00"
        End If
        '// detik -> 2 digit
        If Len(detik) = 1 Then
            detik = "0" + detik
        ElseIf Len(detik) = 0 Then
            detik = "00"
        End If
        '// tanggal -> 2 digit
        If Len(tanggal) = 1 Then
            tanggal = "0" + tanggal
        ElseIf Len(tanggal) = 0 Then
            tanggal = "00"
        End If
        '// bulan -> 2 digit
        If Len(bulan) = 1 Then
            bulan = "0" + bulan
        ElseIf Len(bulan) = 0 Then
            bulan = "00"
        End If
        SQLDate = tahun + "-" + bulan + "-" + tanggal + " " + jam + ":" + menit + ":" + detik
        toSQLDate = SQLDate
    End Function
    ''' <summary>
    ''' Uses the same padding as toSQLDate but returns only the date part, "yyyy-MM-dd", with no
    ''' time.
    ''' </summary>
    Public Function toSQLDate2(ByVal dateInput)
        Dim SQLDate As String
        Dim tahun, bulan, tanggal, jam, menit, detik As String
        tahun = Year(dateInput)
        bulan = Month(dateInput)
        tanggal = Microsoft.VisualBasic.Day(dateInput)
        jam = Hour(dateInput)
        menit = Minute(dateInput)
        detik = Second(dateInput)
        '----------| mengatur agar dalam bentuk 2 digit
        If Len(jam) = 1 Then
            jam = "0" + jam
        ElseIf Len(jam) = 0 Then
            jam = "00"
        End If
        '// menit -> 2 digit
        If Len(menit) = 1 Then
            menit = "0" + menit
        ElseIf Len(menit) = 0 Then
            menit = "00"
        End If
        '// detik -> 2 digit
        If Len(detik) = 1 Then
            detik = "0" + detik
        ElseIf Len(detik) = 0 Then
            detik = "00"
        End If
        '// tanggal -> 2 digit
        If Len(tanggal) = 1 Then
            tanggal = "0" + tanggal
        ElseIf Len(tanggal) = 0 Then
            tanggal = "00"
        End If
        '// bulan -> 2 digit
        If Len(bulan) = 1 Then
            bulan = "0" + bulan
        ElseIf Len(bulan) = 0 Then
            bulan = "00"
        End If
        SQLDate = tahun + "-" + bulan + "-" + tanggal
        toSQLDate2 = SQLDate
    End Function

    ''' <summary>
    ''' Every resize of the form re-runs DataGrid_datafield, so that routine runs repeatedly while
    ''' the user drags the window edge.
    ''' </summary>
    Private Sub report_sales_order_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        ' Maps the status text to a code kept in Tag. Any unrecognised text falls back to "0", the
        ' same code as "Process".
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
    ''' Sums column 11 of every row and shows the result in ToolStripLabel4. It always returns True.
    ''' </summary>
    Function total_all()
        Dim total As Double = 0
        If ListView1.Items.Count <> 0 Then
            Dim i As Integer

            For i = 0 To ListView1.Items.Count - 1
                ' Dots are removed before Val, so "1.250.000" adds 1250000. Val stops at the first
                ' character it cannot read, so a comma part such as ",50" is dropped.
                total = total + Val(Replace(ListView1.Items(i).SubItems(11).Text, ".", ""))
            Next
            ToolStripLabel4.Text = "Total All: " + format_currency(CStr(total))
        Else
            ToolStripLabel4.Text = "Total All: 0"
        End If
        Return True
    End Function
    ''' <summary>
    ''' Looks up the cut-off row for the year in TextBox3 and the month chosen in ComboBox2, and
    ''' returns nine pipe-separated fields. When no row matches, the result is "0" followed by eight
    ''' empty fields. Otherwise it is "1", the month, the start and end dates and five week-end
    ''' dates, all as dd/MM/yyyy. The connection is opened if needed and always closed at the end.
    ''' </summary>
    Function checking_date() As String
        Dim command1 As MySql.Data.MySqlClient.MySqlCommand
        Dim commandsql As String
        Dim tanggal As Date
        Dim read As MySql.Data.MySqlClient.MySqlDataReader
        Dim hasil As String = "0||||||||"
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        commandsql = "select *from cut_off_date_collector where year = @year and month = @month"
        command1 = New MySql.Data.MySqlClient.MySqlCommand(commandsql, conn)
        command1.Parameters.AddWithValue("@year", TextBox3.Text)
        ' The month is converted by bulan in "huruf" mode for the query, and the stored month is
        ' converted back in "angka" mode for the result.
        command1.Parameters.AddWithValue("@month", bulan(ComboBox2.Text, "huruf"))
        read = command1.ExecuteReader
        While read.Read
            ' Resetting hasil to "1" on each row means only the last matching row is returned if
            ' several match.
            hasil = "1"
            hasil = hasil + "|" + bulan(read.GetString("month"), "angka")
            ' Each column string is converted implicitly to a Date, so its text must parse under
            ' the current culture.
            tanggal = read.GetString("starting_date")
            hasil = hasil + "|" + Format(tanggal, "dd/MM/yyyy")
            tanggal = read.GetString("ending_date")
            hasil = hasil + "|" + Format(tanggal, "dd/MM/yyyy")
            tanggal = read.GetString("end_of_week1")
            ' A stored date whose year is 9998 produces an empty field, which keeps the field
            ' count at nine.
            If tanggal.Year = 9998 Then
                hasil = hasil + "|"
            Else
                hasil = hasil + "|" + Format(tanggal, "dd/MM/yyyy")
            End If
            tanggal = read.GetString("end_of_week2")
            If tanggal.Year = 9998 Then
                hasil = hasil + "|"
            Else
                hasil = hasil + "|" + Format(tanggal, "dd/MM/yyyy")
            End If
            tanggal = read.GetString("end_of_week3")
            If tanggal.Year = 9998 Then
                hasil = hasil + "|"
            Else
                hasil = hasil + "|" + Format(tanggal, "dd/MM/yyyy")
            End If
            tanggal = read.GetString("end_of_week4")
            If tanggal.Year = 9998 Then
                hasil = hasil + "|"
            Else
                hasil = hasil + "|" + Format(tanggal, "dd/MM/yyyy")
            End If
            tanggal = read.GetString("end_of_week5")
            If tanggal.Year = 9998 Then
                hasil = hasil + "|"
            Else
                hasil = hasil + "|" + Format(tanggal, "dd/MM/yyyy")
            End If
        End While
        read.Close()
        command1.Dispose()
        conn.Close()
        Return hasil
    End Function
    ''' <summary>
    ''' Collects the distinct product codes of collections whose bank_date lies between the two
    ''' dates, both converted with toSQLDate. It runs on conn without opening it, so the caller must
    ''' have it open. The count is prefixed to the pipe-joined codes with no separator, so two codes
    ''' A1 and B2 give "2A1|B2", and no rows give "0".
    ''' </summary>
    Function checking_product(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim command1 As MySql.Data.MySqlClient.MySqlCommand
        Dim read As MySql.Data.MySqlClient.MySqlDataReader
        Dim commandsql, hasil As String
        Dim jumlah As Integer
        hasil = ""
        commandsql = "select distinct b.product_code from entry_collection a,entry_collection_item b where b.nomor = a.nomor and a.bank_date >= '" & toSQLDate(starting_date) & "' and a.bank_date <= '" & toSQLDate(ending_date) & "'"
        command1 = New MySql.Data.MySqlClient.MySqlCommand(commandsql, conn)
        read = command1.ExecuteReader
        jumlah = 0
        While read.Read
            If hasil = "" Then
                hasil = read.GetString("product_code")
            Else
                hasil = hasil + "|" + read.GetString("product_code")
            End If
            jumlah = jumlah + 1
        End While
        read.Close()
        command1.Dispose()
        Return jumlah & hasil
    End Function
    ''' <summary>
    ''' Runs the same query and builds the result the same way as checking_product, so both return
    ''' identical text for the same dates.
    ''' </summary>
    Function checking_product_compound(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim command1 As MySql.Data.MySqlClient.MySqlCommand
        Dim read As MySql.Data.MySqlClient.MySqlDataReader
        Dim commandsql, hasil As String
        Dim jumlah As Integer
        hasil = ""
        commandsql = "select distinct b.product_code from entry_collection a,entry_collection_item b where b.nomor = a.nomor and a.bank_date >= '" & toSQLDate(starting_date) & "' and a.bank_date <= '" & toSQLDate(ending_date) & "'"
        command1 = New MySql.Data.MySqlClient.MySqlCommand(commandsql, conn)
        read = command1.ExecuteReader
        jumlah = 0
        While read.Read
            If hasil = "" Then
                hasil = read.GetString("product_code")
            Else
                hasil = hasil + "|" + read.GetString("product_code")
            End If
            jumlah = jumlah + 1
        End While
        read.Close()
        command1.Dispose()
        Return jumlah & hasil
    End Function
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Keeps the code label in step with the selected category, for example "Collector Code".
        Label4.Text = ComboBox4.Text + " Code"
    End Sub
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' The detail dialog receives its mode, the row's first column and the row's Tag as one
        ' pipe-separated string through its Tag. The shared connection is closed before the dialog
        ' opens.
        entry_collection_detail.Tag = "edit|" + ListView1.SelectedItems(0).Text + "|" & ListView1.SelectedItems(0).Tag
        conn.Close()
        entry_collection_detail.ShowDialog()
    End Sub
    Private Sub ListView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' Double-clicking a row does the same as ToolStripButton1: it requires a selected row and
        ' opens the detail dialog in edit mode.
        entry_collection_detail.Tag = "edit|" + ListView1.SelectedItems(0).Text + "|" & ListView1.SelectedItems(0).Tag
        conn.Close()
        entry_collection_detail.ShowDialog()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Typing "?" opens the collector picker only in the two report modes that use a collector
        ' code, and the key is then suppressed by replacing it with a null character. An
        ' apostrophe is always blocked with a beep.
        If e.KeyChar = Chr(63) And (ComboBox1.Text = "Collection Achievement" Or ComboBox1.Text = "Outstanding Collection") Then
            list_collection()
            e.KeyChar = Chr(0)
        ElseIf CStr(e.KeyChar) = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' Apostrophes are blocked here too, because this box's text feeds the year parameter of
        ' checking_date.
        If CStr(e.KeyChar) = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Opens a new list_data dialog filled with every collector. The chosen entry's first pipe
    ''' field is copied into TextBox1. The connection is closed first and opened again for the
    ''' query.
    ''' </summary>
    Function list_collection()
        conn.Close()
        Dim cmd_entry As MySql.Data.MySqlClient.MySqlCommand
        Dim sql_3 As String
        Dim index As Integer
        Dim MyReader6 As MySql.Data.MySqlClient.MySqlDataReader
        Dim form As New list_data
        form.Text = "Master Collector"
        form.Label155.Text = "List Of Data"


        form.ListView1.Columns.Clear()
        form.ListView1.View = View.Details
        form.ListView1.GridLines = True
        form.ListView1.Scrollable = True
        form.ListView1.FullRowSelect = True
        ' tampilkan nilai pada listview
        form.ListView1.Columns.Add("Collector code", pengaturan1(25), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Collector name", pengaturan1(75), HorizontalAlignment.Left)

        form.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        form.ListView1.Items.Clear()
        form.ListView1.Tag = "25|75"
        conn.Open()
        sql_3 = "select *from operation_collector "
        cmd_entry = New MySql.Data.MySqlClient.MySqlCommand(sql_3, conn)
        MyReader6 = cmd_entry.ExecuteReader
        index = 0
        Do While MyReader6.Read = True
            item = form.ListView1.Items.Add(MyReader6.GetString("kode_collector"))
            item.SubItems.Add(MyReader6.GetString("nama_collector"))
            ' Both Tag assignments target the same row, because index counts the rows added, so
            ' the "nomor" value set next is the one that remains.
            item.Tag = MyReader6.GetString(0)
            form.ListView1.Items(index).Tag = MyReader6.GetString("nomor")

            ' Even rows are tinted light blue and odd rows white to give striped rows.
            If index Mod 2 = 0 Then
                form.ListView1.Items(index).BackColor = Color.FromArgb(223, 237, 254)
            Else
                form.ListView1.Items(index).BackColor = Color.White
            End If
            index = index + 1
        Loop
        MyReader6.Close()
        cmd_entry.Dispose()
        ' The first row is preselected, so pressing Enter in the dialog can pick it without a
        ' click.
        If form.ListView1.Items.Count <> 0 Then
            form.ListView1.Items(0).Selected = True
        End If

        form.ShowDialog()
        ' An empty form.value means nothing was chosen, and TextBox1 keeps its text.
        If form.value <> "" Then
            TextBox1.Text = Split(form.value, "|")(0)
        End If
        Return True
    End Function
    ''' <summary>
    ''' Converts a percentage into pixels of the default list_data instance's list width, truncated
    ''' by Int; a width of 400 and 25 gives 100.
    ''' </summary>
    Function pengaturan1(ByVal persen As Integer) As Integer
        pengaturan1 = Int(list_data.ListView1.Width * persen / 100)

    End Function

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub ToolStripComboBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.Click

    End Sub
End Class
