' Turns the rows shown in the form's list views into Crystal Reports and pages through query
' results with MySQL LIMIT clauses. It also formats dates for SQL text, lists product codes sold
' in a delivery-date range, and handles a few controls. Printing copies ListView1 or ListView2
' into a string-only DataSet and binds it to a report shown modally in form_cetak. Paging keeps
' limit_awal, limit_akhir, interval and jumlah_record as shared state. Each paging button moves
' the window first, then runs the page query in "select" mode, then runs the count query in
' "navigasi" mode.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Partial Public Class incentive_bonus_demo_back
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Base query text that every paging handler extends with " limit offset,count". It must not
    ''' already end in a LIMIT clause.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Query passed in "navigasi" mode after each page load by all four paging handlers.
    ''' </summary>
    Dim commandsql_umumqount As String

    ''' <summary>
    ''' Once any item is selected, double-clicking detaches the list's context menu. On Error Resume
    ''' Next swallows any error in this handler.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        If ListView1.Items.Count <> 0 Then
            If ListView1.SelectedItems.Count <> 0 Then
                ListView1.ContextMenuStrip = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Does nothing if ListView1 is empty. An empty value from the choice dialog means no option
    ''' was taken, so nothing prints.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ListView1.Items.Count <> 0 Then
            Dim pilihan_cetak As New pilihan_cetak
            pilihan_cetak.RadioButton1.Text = "Show Detail"
            pilihan_cetak.RadioButton2.Text = "Not Show Detail"
            pilihan_cetak.ShowDialog()

            If pilihan_cetak.value <> "" Then
                ' Value "1" prints ListView1 through incentive_bonus_demo_cetak, and value "2"
                ' prints ListView2 through incentive_bonus_demo_detail_cetak.
                If pilihan_cetak.value = "1" Then


                    Dim incentive_bonus_demo_cetak As New incentive_bonus_demo_cetak
                    Dim myRow As DataRow = Nothing

                    Dim DS As New DataSet
                    ' Every column is typed String, so the report receives the list's displayed
                    ' text with no numeric conversion.
                    DS.Tables.Add("ListViewData")
                    With DS.Tables(0).Columns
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


                    ' Subitems 1 and 3 through 10 fill Field1 to Field9, and subitems 0 and 2 are
                    ' skipped. Each item needs at least 11 subitems, or SubItems(10) throws.
                    For Each lvItem As ListViewItem In ListView1.Items
                        myRow = DS.Tables(0).NewRow
                        myRow(0) = lvItem.SubItems(1).Text
                        myRow(1) = lvItem.SubItems(3).Text
                        myRow(2) = lvItem.SubItems(4).Text
                        myRow(3) = lvItem.SubItems(5).Text

                        myRow(4) = lvItem.SubItems(6).Text
                        myRow(5) = lvItem.SubItems(7).Text
                        myRow(6) = lvItem.SubItems(8).Text
                        myRow(7) = lvItem.SubItems(9).Text
                        myRow(8) = lvItem.SubItems(10).Text

                        DS.Tables(0).Rows.Add(myRow)
                    Next


                    incentive_bonus_demo_cetak.SetDataSource(DS)
                    form_cetak.CrystalReportViewer2.ReportSource = incentive_bonus_demo_cetak
                    ' ShowDialog blocks until the viewer closes, so the DataSet is disposed only
                    ' after the report is no longer on screen.
                    form_cetak.ShowDialog()
                    DS.Dispose()
                    DS = Nothing
                ElseIf pilihan_cetak.value = "2" Then
                    ' If ListView2 is empty, the detail choice silently prints nothing.
                    If ListView2.Items.Count <> 0 Then
                        Dim incentive_bonus_demo_detail As New incentive_bonus_demo_detail_cetak
                        Dim myRow As DataRow = Nothing

                        Dim DS As New DataSet
                        DS.Tables.Add("ListViewData")
                        With DS.Tables(0).Columns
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


                        ' Subitems 0 through 13 map one-to-one onto Field1 to Field14, so each
                        ' ListView2 item needs 14 subitems.
                        For Each lvItem As ListViewItem In ListView2.Items
                            myRow = DS.Tables(0).NewRow
                            myRow(0) = lvItem.SubItems(0).Text
                            myRow(1) = lvItem.SubItems(1).Text
                            myRow(2) = lvItem.SubItems(2).Text
                            myRow(3) = lvItem.SubItems(3).Text

                            myRow(4) = lvItem.SubItems(4).Text
                            myRow(5) = lvItem.SubItems(5).Text
                            myRow(6) = lvItem.SubItems(6).Text
                            myRow(7) = lvItem.SubItems(7).Text
                            myRow(8) = lvItem.SubItems(8).Text
                            myRow(9) = lvItem.SubItems(9).Text
                            myRow(10) = lvItem.SubItems(10).Text
                            myRow(11) = lvItem.SubItems(11).Text
                            myRow(12) = lvItem.SubItems(12).Text
                            myRow(13) = lvItem.SubItems(13).Text



                            DS.Tables(0).Rows.Add(myRow)
                        Next


                        incentive_bonus_demo_detail.SetDataSource(DS)
                        form_cetak.CrystalReportViewer2.ReportSource = incentive_bonus_demo_detail
                        form_cetak.ShowDialog()
                        DS.Dispose()
                        DS = Nothing
                    End If





                End If


            End If
        End If


    End Sub
    ''' <summary>
    ''' Moves the window back one interval, clamping at the start. With interval 10 and limit_awal
    ''' 20 it becomes 10 and runs "limit 10,10". With limit_awal 5 it falls back to offset 0 and end
    ''' 10.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If

        Dim command As String = commandsql_umum & " limit " & limit_awal & "," & interval

        execute_commandsql(command, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Moves the window forward one interval, capping the end at jumlah_record. With interval 10,
    ''' jumlah_record 25 and the window 10–20, 30 exceeds 25, so the end becomes 25 and the offset
    ''' 20, giving "limit 20,10".
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If

        Dim command As String = commandsql_umum & " limit " & limit_awal & "," & interval

        execute_commandsql(command, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Resets to the first page. limit_akhir equals interval here, so the count in "limit
    ''' 0,interval" matches the other handlers.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval

        Dim command As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir

        execute_commandsql(command, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Starts the window at the first row of the last full interval block. With jumlah_record 25
    ''' and interval 10, the offset is 24 − (24 mod 10) = 20. The count argument is jumlah_record
    ''' itself, so MySQL returns only the remaining 5 rows. When the total is no more than one
    ''' interval, the offset is 0.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        If jumlah_record - interval > 0 Then
            limit_awal = jumlah_record - 1 - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record

        Dim command As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir

        execute_commandsql(command, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Builds "yyyy-MM-dd HH:mm:ss" text from the date parts. The parameter is untyped, so a string
    ''' argument is converted to a Date by VB's culture-dependent rules. Each integer part becomes a
    ''' string and is padded to two digits when it has one digit. For example, month 3 becomes "03"
    ''' and hour 9 becomes "09".
    ''' </summary>
    Function toSQLDate(ByVal dateInput)
        Dim menit As String
        Dim jam As String
        Dim detik As String
        Dim hari As String
        Dim bulan As String
        Dim tahun As String = DateAndTime.Year(dateInput)
        bulan = DateAndTime.Month(dateInput)

        hari = DateAndTime.Day(dateInput)

        jam = DateAndTime.Hour(dateInput)
        menit = DateAndTime.Minute(dateInput)
        detik = DateAndTime.Second(dateInput)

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


        Return tahun & "-" & bulan & "-" & hari & " " & jam & ":" & menit & ":" & detik
    End Function
    ''' <summary>
    ''' Uses the same conversion and padding as toSQLDate, but the returned text is only
    ''' "yyyy-MM-dd".
    ''' </summary>
    Function toSQLDate2(ByVal dateInput)
        Dim menit As String
        Dim jam As String
        Dim detik As String
        Dim hari As String
        Dim bulan As String
        Dim tahun As String = DateAndTime.Year(dateInput)
        bulan = DateAndTime.Month(dateInput)

        hari = DateAndTime.Day(dateInput)

        jam = DateAndTime.Hour(dateInput)
        menit = DateAndTime.Minute(dateInput)
        detik = DateAndTime.Second(dateInput)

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


        Return tahun & "-" & bulan & "-" & hari

    End Function
    ''' <summary>
    ''' Every resize of the form reruns DataGrid_datafield.
    ''' </summary>
    Private Sub report_actual_of_sales_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub
    ''' <summary>
    ''' Lists the distinct product codes on sales items whose order's deli_date falls in the
    ''' inclusive range. Items are joined to orders by matching b.nomor to a.nomor_sales_order. The
    ''' connection is used as it stands and is not opened here. The formatted dates are spliced into
    ''' the SQL text.
    ''' </summary>
    Function checking_product(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim hasil As String = ""

        Dim commandsql As String = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"
        Dim mycommand As New MySqlCommand(commandsql, conn)
        Dim Myreader As MySqlDataReader = mycommand.ExecuteReader

        Dim count_data As Integer = 0

        While Myreader.Read()
            If hasil = "" Then
                hasil = Myreader.GetString("product_code")
            Else
                hasil = hasil & "|" & Myreader.GetString("product_code")
            End If
            count_data = count_data + 1
        End While

        Myreader.Close()
        mycommand.Dispose()

        ' The row count is prefixed directly to the pipe-joined codes with no separator. Three
        ' codes A, B and C give "3A|B|C", and no rows give "0".
        Return count_data & hasil

    End Function
    ''' <summary>
    ''' Runs the same query and builds the same count-prefixed, pipe-joined result as
    ''' checking_product.
    ''' </summary>
    Function checking_product_compound(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim hasil As String = ""
        Dim commandsql As String = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"
        Dim mycommand As New MySqlCommand(commandsql, conn)
        Dim Myreader As MySqlDataReader = mycommand.ExecuteReader

        Dim count_data As Integer = 0

        While Myreader.Read()
            If hasil = "" Then
                hasil = Myreader.GetString("product_code")
            Else
                hasil = hasil & "|" & Myreader.GetString("product_code")
            End If
            count_data = count_data + 1
        End While

        Myreader.Close()
        mycommand.Dispose()

        Return count_data & hasil
    End Function

    ''' <summary>
    ''' Intercepts an apostrophe typed into TextBox3 with a beep and overwrites the typed character.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If CStr(e.KeyChar) = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Opens the connection only if it is not already open, yet always closes it at the end. The
    ''' connection is therefore left closed even when it was open on entry.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If

        Dim commandsql As String = "select *from sales_pd where kode_pd = @kode_pd "
        Dim mycommand As New MySqlCommand(commandsql, conn)
        ' The combo text is bound as a parameter rather than spliced into the SQL.
        mycommand.Parameters.AddWithValue("@kode_pd", ComboBox1.Text)
        Dim Myreader As MySqlDataReader = mycommand.ExecuteReader

        ' Label2 is cleared first, so it stays empty when no row matches. If several rows match,
        ' the last nama_pd read wins.
        Label2.Text = ""

        While Myreader.Read()
            Label2.Text = Myreader.GetString("nama_pd")
        End While
        Myreader.Close()
        mycommand.Dispose()


        conn.Close()
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' Hands the calculation to hitung_incentive_bonus with this form, the mode "pd" and False.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        hitung_incentive_bonus(Me, "pd", False)
    End Sub
End Class
