' Prints the bonus rows shown in the two list views as Crystal reports, pages through a query's
' results, formats dates as SQL text, lists distinct product codes delivered in a date range, and
' looks up a name for the chosen code. The four paging handlers share the offset fields
' limit_awal, limit_akhir, interval and jumlah_record. Each handler appends " limit offset,count"
' to commandsql_umum and passes it to execute_commandsql as "select", then runs
' commandsql_umumqount as "navigasi". Both query fields must therefore be filled before any paging
' button is used.
Imports MySql.Data.MySqlClient

Partial Public Class incentive_bonus_demo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Base select with no limit clause; each paging handler appends its own " limit offset,count"
    ''' to it.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Second query, run as "navigasi" after every page load.
    ''' </summary>
    Dim commandsql_umumqount As String

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        If ListView1.Items.Count <> 0 Then
            If ListView1.SelectedItems.Count <> 0 Then

            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' With ListView1 empty nothing is printed, whichever dialog option would have been chosen.
        If ListView1.Items.Count <> 0 Then
            Dim b As New pilihan_cetak
            b.RadioButton1.Text = "Show Detail"
            b.RadioButton2.Text = "Not Show Detail"
            b.ShowDialog()

            ' Only the values "1" and "2" lead to a report; any other value, including an empty
            ' one, prints nothing.
            If b.value <> "" Then
                If b.value = "1" Then
                    Dim crp As New incentive_bonus_demo_cetak

                    Dim dr As DataRow = Nothing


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

                    ' Each ListView1 item needs at least 11 subitems, or the indexing below
                    ' throws. Subitems 0 and 2 are skipped, so report fields 1 to 9 come from
                    ' subitems 1 and 3 through 10.
                    Dim x As ListViewItem
                    For Each x In ListView1.Items

                        dr = ds.Tables(0).NewRow
                        dr.Item(0) = x.SubItems(1).Text
                        dr.Item(1) = x.SubItems(3).Text
                        dr.Item(2) = x.SubItems(4).Text
                        dr.Item(3) = x.SubItems(5).Text
                        dr.Item(4) = x.SubItems(6).Text
                        dr.Item(5) = x.SubItems(7).Text
                        dr.Item(6) = x.SubItems(8).Text
                        dr.Item(7) = x.SubItems(9).Text
                        dr.Item(8) = x.SubItems(10).Text

                        ds.Tables(0).Rows.Add(dr)
                    Next


                    ' The dataset is bound to the report before the viewer opens. ShowDialog
                    ' blocks until the viewer closes, and only then is the dataset disposed.
                    crp.SetDataSource(ds)
                    form_cetak.CrystalReportViewer2.ReportSource = crp
                    form_cetak.ShowDialog()
                    ds.Dispose()
                    ds = Nothing


                ElseIf b.value = "2" Then
                    ' The detail report reads ListView2, not ListView1, and prints nothing when
                    ' ListView2 is empty.
                    If ListView2.Items.Count <> 0 Then
                        Dim crp As New incentive_bonus_demo_detail_cetak

                        Dim dr As DataRow = Nothing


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
                            .Add("Field11", Type.GetType("System.String"))
                            .Add("Field12", Type.GetType("System.String"))
                            .Add("Field13", Type.GetType("System.String"))
                            .Add("Field14", Type.GetType("System.String"))
                        End With

                        ' Copies subitems 0 through 13 straight into Field1 to Field14, so each
                        ' ListView2 item needs at least 14 subitems.
                        Dim x As ListViewItem
                        For Each x In ListView2.Items

                            dr = ds.Tables(0).NewRow
                            dr.Item(0) = x.SubItems(0).Text
                            dr.Item(1) = x.SubItems(1).Text
                            dr.Item(2) = x.SubItems(2).Text
                            dr.Item(3) = x.SubItems(3).Text
                            dr.Item(4) = x.SubItems(4).Text
                            dr.Item(5) = x.SubItems(5).Text
                            dr.Item(6) = x.SubItems(6).Text
                            dr.Item(7) = x.SubItems(7).Text
                            dr.Item(8) = x.SubItems(8).Text
                            dr.Item(9) = x.SubItems(9).Text
                            dr.Item(10) = x.SubItems(10).Text
                            dr.Item(11) = x.SubItems(11).Text
                            dr.Item(12) = x.SubItems(12).Text
                            dr.Item(13) = x.SubItems(13).Text


                            ds.Tables(0).Rows.Add(dr)
                        Next


                        crp.SetDataSource(ds)
                        form_cetak.CrystalReportViewer2.ReportSource = crp
                        form_cetak.ShowDialog()
                        ds.Dispose()
                        ds = Nothing

                    End If
                End If
            End If
        End If


    End Sub

    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        ' Steps the offset back one page. For example, offset 40 with interval 10 gives offset 30
        ' and limit_akhir 40.
        If (limit_awal - interval) >= 0 Then

            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval

            Dim commandsql_tampil As String
            commandsql_tampil = commandsql_umum & " limit " & limit_awal & "," & interval
            execute_commandsql(commandsql_tampil, "select", "")
            execute_commandsql(commandsql_umumqount, "navigasi", "")

        Else
            ' Moving back from an offset below one interval lands on the first page instead of a
            ' negative offset.
            limit_awal = 0
            limit_akhir = interval

            Dim commandsql_tampil As String
            commandsql_tampil = commandsql_umum & " limit " & limit_awal & "," & interval
            execute_commandsql(commandsql_tampil, "select", "")
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        End If




    End Sub

    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        ' Advances only while a full page still fits below jumlah_record. For example, with 45
        ' records, interval 10 and limit_akhir 30, the next page has offset 30 and limit_akhir 40.
        If (limit_akhir + interval) <= jumlah_record Then

            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval

            Dim commandsql_tampil As String
            commandsql_tampil = commandsql_umum & " limit " & limit_awal & "," & interval
            execute_commandsql(commandsql_tampil, "select", "")
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
            ' Near the end, limit_akhir is pinned to the total. The offset moves forward only if
            ' it stays below the total: from offset 30 with 45 records it becomes 40, and another
            ' click leaves it at 40.
            limit_akhir = jumlah_record
            If (limit_awal + interval) < jumlah_record Then
                limit_awal = limit_awal + interval
            End If

            Dim commandsql_tampil As String
            commandsql_tampil = commandsql_umum & " limit " & limit_awal & "," & interval
            execute_commandsql(commandsql_tampil, "select", "")
            execute_commandsql(commandsql_umumqount, "navigasi", "")

        End If

    End Sub

    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval

        Dim commandsql_tampil As String
        ' The row count here is limit_akhir, which equals interval at this point, so this query
        ' matches the other handlers' first page.
        commandsql_tampil = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql_tampil, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        If (jumlah_record - interval) > 0 Then

            ' Starts the last page at the last multiple of interval below jumlah_record. For example,
            ' 45 records with interval 10 give offset 40. An interval of 0 raises DivideByZeroException here.
            limit_awal = ((jumlah_record - 1) \ interval) * interval
        Else
            limit_awal = 0
        End If

        ' Pinning limit_akhir to the total makes a later next click take its else branch and keep
        ' this offset. Because the same value is the row count in the limit clause, the query
        ' returns every remaining row from the offset onward.
        limit_akhir = jumlah_record

        Dim commandsql_tampil As String
        commandsql_tampil = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql_tampil, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Builds "yyyy-MM-dd HH:mm:ss" text from the date parts using the Visual Basic date functions,
    ''' so the input must be a date or convertible to one. Month 3, day 5, hour 9, minute 7 and
    ''' second 3 come out as 03, 05, 09, 07 and 03.
    ''' </summary>
    Function toSQLDate(ByVal dateInput)
        Dim hr, min, dt, mtnt, sec As String

        Dim yrs As String = Year(dateInput)
        mtnt = Month(dateInput)
        dt = Microsoft.VisualBasic.Day(dateInput)
        hr = Hour(dateInput)
        min = Minute(dateInput)
        sec = Second(dateInput)

        ' Each part is padded to two digits, while the year is used as returned.
        If Len(hr) = 1 Then
            hr = "0" & hr
        ElseIf Len(hr) = 0 Then
            hr = "00"
        End If

        If Len(min) = 1 Then
            min = "0" & min
        ElseIf Len(min) = 0 Then
            min = "00"
        End If

        If Len(sec) = 1 Then
            sec = "0" & sec
        ElseIf Len(sec) = 0 Then
            sec = "00"
        End If
        If Len(dt) = 1 Then
            dt = "0" & dt
        ElseIf Len(dt) = 0 Then
            dt = "00"
        End If
        If Len(mtnt) = 1 Then
            mtnt = "0" & mtnt
        ElseIf Len(mtnt) = 0 Then
            mtnt = "00"
        End If

        toSQLDate = yrs & "-" & mtnt & "-" & dt & " " & hr & ":" & min & ":" & sec
        Return toSQLDate
    End Function

    ''' <summary>
    ''' Same two-digit padding as toSQLDate, but the result is the date part only, "yyyy-MM-dd". The
    ''' time parts are computed and padded yet never used in the result.
    ''' </summary>
    Function toSQLDate2(ByVal dateInput)
        Dim hr, min, dt, mtnt, sec As String

        Dim yrs As String = Year(dateInput)
        mtnt = Month(dateInput)
        dt = Microsoft.VisualBasic.Day(dateInput)
        hr = Hour(dateInput)
        min = Minute(dateInput)
        sec = Second(dateInput)

        If Len(hr) = 1 Then
            hr = "0" & hr
        ElseIf Len(hr) = 0 Then
            hr = "00"
        End If

        If Len(min) = 1 Then
            min = "0" & min
        ElseIf Len(min) = 0 Then
            min = "00"
        End If

        If Len(sec) = 1 Then
            sec = "0" & sec
        ElseIf Len(sec) = 0 Then
            sec = "00"
        End If

        If Len(dt) = 1 Then
            dt = "0" & dt
        ElseIf Len(dt) = 0 Then
            dt = "00"
        End If
        If Len(mtnt) = 1 Then
            mtnt = "0" & mtnt
        ElseIf Len(mtnt) = 0 Then
            mtnt = "00"
        End If

        toSQLDate2 = yrs & "-" & mtnt & "-" & dt
        Return toSQLDate2
    End Function

    Private Sub report_actual_of_sales_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' Re-runs the grid setup on every resize of the form.
        DataGrid_datafield()
    End Sub
    ''' <summary>
    ''' Returns the number of distinct product codes written directly in front of the codes joined
    ''' by "|". For example, codes A, B and C give "3A|B|C", and no matches give "0". Callers must
    ''' split off the leading digits themselves.
    ''' </summary>
    Function checking_product(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim product As String = ""
        Dim commandsql_tampil As String = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  a.deli_date >= @starting_date and a.deli_date <= @ending_date"
        ' Uses the shared connection as is without opening it, so conn must already be open when
        ' this runs.
        Dim dt_select As New MySqlCommand(commandsql_tampil, conn)
        dt_select.Parameters.AddWithValue("@starting_date", CStr(toSQLDate(starting_date)))
        ' The end bound keeps its full timestamp, so an ending value at midnight leaves out rows
        ' delivered later that same day.
        dt_select.Parameters.AddWithValue("@ending_date", CStr(toSQLDate(ending_date)))
        Dim rd_select As MySqlDataReader

        ' Only sales whose status_actual_of_sales is '1' and whose deli_date falls inside the
        ' range, both ends included, are counted.
        rd_select = dt_select.ExecuteReader()
        Dim temp As Integer = 0
        Do While rd_select.Read()
            If product = "" Then
                product = rd_select.GetString("product_code")
            Else
                product = product & "|" & rd_select.GetString("product_code")
            End If
            temp = temp + 1
        Loop
        rd_select.Close()
        dt_select.Dispose()
        Return temp & product
    End Function
    ''' <summary>
    ''' Runs the same query and builds the same count-plus-codes string as checking_product.
    ''' </summary>
    Function checking_product_compound(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim product As String = ""
        Dim commandsql_tampil As String = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  a.deli_date >= @starting_date and a.deli_date <= @ending_date"
        Dim dt_select As New MySqlCommand(commandsql_tampil, conn)
        dt_select.Parameters.AddWithValue("@starting_date", CStr(toSQLDate(starting_date)))
        dt_select.Parameters.AddWithValue("@ending_date", CStr(toSQLDate(ending_date)))
        Dim rd_select As MySqlDataReader

        rd_select = dt_select.ExecuteReader()
        Dim temp As Integer = 0
        Do While rd_select.Read()
            If product = "" Then
                product = rd_select.GetString("product_code")
            Else
                product = product & "|" & rd_select.GetString("product_code")
            End If
            temp = temp + 1
        Loop
        rd_select.Close()
        dt_select.Dispose()
        Return temp & product
    End Function

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' Replacing the key with Chr(0) cancels it, so an apostrophe never reaches the box's text;
        ' the beep signals the rejected key.
        If CStr(e.KeyChar) = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Opens the shared connection only if it is not already open, and closes it again once the
        ' lookup is done.
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        Dim commandsql_tampil = "select *from sales_pd where kode_pd = @kode_pd "

        Dim dtselect As New MySqlCommand(commandsql_tampil, conn)
        dtselect.Parameters.AddWithValue("@kode_pd", ComboBox1.Text)
        Dim rdselect As MySqlDataReader
        rdselect = dtselect.ExecuteReader()
        ' Cleared first so that an unknown code leaves the label empty. If several rows match, the
        ' last one read sets the label.
        Label2.Text = ""
        Do While rdselect.Read()
            Label2.Text = rdselect.GetString("nama_pd")
        Loop
        rdselect.Close()
        dtselect.Dispose()
        conn.Close()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Same calculation as Button3, with the last argument False instead of True.
        hitung_incentive_bonus(Me, "pd", False)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        hitung_incentive_bonus(Me, "pd", True)
    End Sub
End Class
