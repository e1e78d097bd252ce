' Handles paging, filter changes and date and product lookups for a sales analysis form. Each
' paging handler moves a shared row window (limit_awal as the offset, limit_akhir as the end)
' against interval and jumlah_record. It then appends a MySQL LIMIT clause to commandsql_umum,
' runs it through execute_commandsql in "select" mode, and afterwards runs commandsql_umumqount in
' "navigasi" mode. The date helpers build zero-padded date text that the product lookups pass as
' query parameters. checking_date packs the cut-off dates for the chosen year and month into one
' pipe-delimited string.
Imports MySql.Data.MySqlClient

Partial Public Class report_sales_analysis_back
    Inherits System.Windows.Forms.Form

    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Steps the window back one page, or resets it to the first page when a full step would go
    ''' below zero. For example, with interval 10 and limit_awal 5 the window becomes offset 0 and
    ''' end 10.
    ''' </summary>
    Private Sub previous1_Click(sender As Object, e As EventArgs) Handles previous1.Click
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        Dim commandsql As String
        ' MySQL reads LIMIT as offset then count, so limit_awal 20 with interval 10 returns rows
        ' 21 to 30.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        ' The count query runs after the page query on every move, so both results are refreshed
        ' together.
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub next1_Click(sender As Object, e As EventArgs) Handles next1.Click
        ' When a full page no longer fits, the window end is clamped to the total while the offset
        ' moves on by one page only if rows remain past it.
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            ' Example: with 25 records, interval 10, offset 10 and end 20, the end clamps to 25
            ' and the offset moves to 20. A further press leaves the offset at 20, because 30 is
            ' not below 25.
            If limit_awal + interval < jumlah_record Then
                limit_awal = limit_awal + interval
            End If
        End If
        Dim commandsql As String
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Resets the window to the first page. Here limit_akhir equals interval, so using it as the
    ''' LIMIT count still returns one page.
    ''' </summary>
    Private Sub first1_Click(sender As Object, e As EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        Dim commandsql As String
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Puts the offset at the first row of the last page. With 25 records and interval 10 this
    ''' gives 24 - 4 = 20. With 30 records it gives 29 - 9 = 20, which is rows 21 to 30. If there
    ''' are no more records than one page, the offset is 0.
    ''' </summary>
    Private Sub last1_Click(sender As Object, e As EventArgs) Handles last1.Click
        If jumlah_record - interval > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        Dim commandsql As String
        ' The count here is the record total rather than interval. Because the offset already
        ' points at the last page, MySQL returns only the rows that remain.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Builds "yyyy-MM-dd HH:mm:ss" text from anything CDate can parse under the current culture.
    ''' For example, 5 March 2024 9:07:03 gives "2024-03-05 09:07:03". A value that CDate cannot
    ''' convert raises an error here.
    ''' </summary>
    Function toSQLDate(ByVal dateInput)
        Dim mm As String
        Dim dd As String
        Dim hh As String
        Dim mi As String
        Dim ss As String

        Dim yy As String = CStr(Year(CDate(dateInput)))
        mm = CStr(Month(CDate(dateInput)))
        dd = CStr(Microsoft.VisualBasic.Day(CDate(dateInput)))
        hh = CStr(Hour(CDate(dateInput)))
        mi = CStr(Minute(CDate(dateInput)))
        ss = CStr(Second(CDate(dateInput)))

        ' Each part below is padded to two digits, so text comparisons in MySQL sort correctly.
        If Len(hh) = 1 Then
            hh = "0" & hh
        ElseIf Len(hh) = 0 Then
            hh = "00"
        End If

        If Len(mi) = 1 Then
            mi = "0" & mi
        ElseIf Len(mi) = 0 Then
            mi = "00"
        End If

        If Len(ss) = 1 Then
            ss = "0" & ss
        ElseIf Len(ss) = 0 Then
            ss = "00"
        End If

        If Len(dd) = 1 Then
            dd = "0" & dd
        ElseIf Len(dd) = 0 Then
            dd = "00"
        End If

        If Len(mm) = 1 Then
            mm = "0" & mm
        ElseIf Len(mm) = 0 Then
            mm = "00"
        End If
        toSQLDate = yy & "-" & mm & "-" & dd & " " & hh & ":" & mi & ":" & ss
        toSQLDate = toSQLDate
    End Function

    ''' <summary>
    ''' Same conversion as toSQLDate, but it stops at the date. For example, 5 March 2024 9:07:03
    ''' gives "2024-03-05".
    ''' </summary>
    Function toSQLDate2(ByVal dateInput)
        Dim mm As String
        Dim dd As String
        Dim hh As String
        Dim mi As String
        Dim ss As String

        Dim yy As String = CStr(Year(CDate(dateInput)))
        mm = CStr(Month(CDate(dateInput)))
        dd = CStr(Microsoft.VisualBasic.Day(CDate(dateInput)))
        hh = CStr(Hour(CDate(dateInput)))
        mi = CStr(Minute(CDate(dateInput)))
        ss = CStr(Second(CDate(dateInput)))

        If Len(hh) = 1 Then
            hh = "0" & hh
        ElseIf Len(hh) = 0 Then
            hh = "00"
        End If

        If Len(mi) = 1 Then
            mi = "0" & mi
        ElseIf Len(mi) = 0 Then
            mi = "00"
        End If

        If Len(ss) = 1 Then
            ss = "0" & ss
        ElseIf Len(ss) = 0 Then
            ss = "00"
        End If

        If Len(dd) = 1 Then
            dd = "0" & dd
        ElseIf Len(dd) = 0 Then
            dd = "00"
        End If

        If Len(mm) = 1 Then
            mm = "0" & mm
        ElseIf Len(mm) = 0 Then
            mm = "00"
        End If
        toSQLDate2 = yy & "-" & mm & "-" & dd
        toSQLDate2 = toSQLDate2
    End Function

    ''' <summary>
    ''' Each resize of the form calls DataGrid_datafield again.
    ''' </summary>
    Private Sub report_actual_of_sales_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Turns the chosen status text into a code "0" to "4" stored in Tag. Any other text falls back
    ''' to "0", the same code as "Process".
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        Select Case ToolStripComboBox1.Text
            Case "Process"
                ToolStripComboBox1.Tag = "0"
            Case "Accept"
                ToolStripComboBox1.Tag = "1"
            Case "Reject"
                ToolStripComboBox1.Tag = "2"
            Case "Cancel"
                ToolStripComboBox1.Tag = "3"
            Case "All"
                ToolStripComboBox1.Tag = "4"
            Case Else
                ToolStripComboBox1.Tag = "0"
        End Select
    End Sub

    ''' <summary>
    ''' Looks up cut_off_date_sales for the year in TextBox3 and the month from ComboBox2, converted
    ''' through bulan in "huruf" mode. It opens CONN when needed and always closes it at the end,
    ''' even if it was open before the call.
    ''' </summary>
    Public Function checking_date() As String
        Dim chekingsql As String
        Dim readingDatabase As MySqlDataReader
        Dim commandsqldatabase As MySqlCommand
        Dim starting_date, ending_date, end_of_week1, end_of_week2, end_of_week3, end_of_week4, end_of_week5 As Date
        If CONN.State <> ConnectionState.Open Then
            CONN.Open()
        End If
        chekingsql = "select *from cut_off_date_sales where year = @year and month = @month"
        commandsqldatabase = New MySqlCommand(chekingsql, CONN)
        commandsqldatabase.Parameters.AddWithValue("@year", TextBox3.Text)
        commandsqldatabase.Parameters.AddWithValue("@month", bulan(ComboBox2.Text, "huruf"))
        readingDatabase = commandsqldatabase.ExecuteReader
        ' With no matching row the result is "0" followed by eight empty fields. A found row also
        ' yields nine fields: the flag, the month, the start, the end and five week ends. So
        ' splitting on "|" gives the same positions either way.
        checking_date = "0||||||||"
        While readingDatabase.Read
            ' The flag is reset on every row, so when several rows match only the last one's
            ' values remain.
            checking_date = "1"
            checking_date = checking_date & "|" & bulan(readingDatabase.GetString("month"), "angka")
            starting_date = CDate(readingDatabase.GetString("starting_date"))
            checking_date = checking_date & "|" & Format(starting_date, "dd/MM/yyyy")
            ending_date = CDate(readingDatabase.GetString("ending_date"))
            checking_date = checking_date & "|" & Format(ending_date, "dd/MM/yyyy")
            end_of_week1 = CDate(readingDatabase.GetString("end_of_week1"))
            ' Year 9998 is treated as "no week end": the field stays empty but its separator is
            ' kept, so later fields do not shift.
            If end_of_week1.Year = 9998 Then
                checking_date = checking_date & "|"
            Else
                checking_date = checking_date & "|" & Format(end_of_week1, "dd/MM/yyyy")
            End If
            end_of_week2 = CDate(readingDatabase.GetString("end_of_week2"))
            If end_of_week2.Year = 9998 Then
                checking_date = checking_date & "|"
            Else
                checking_date = checking_date & "|" & Format(end_of_week2, "dd/MM/yyyy")
            End If
            end_of_week3 = CDate(readingDatabase.GetString("end_of_week3"))
            If end_of_week3.Year = 9998 Then
                checking_date = checking_date & "|"
            Else
                checking_date = checking_date & "|" & Format(end_of_week3, "dd/MM/yyyy")
            End If
            end_of_week4 = CDate(readingDatabase.GetString("end_of_week4"))
            If end_of_week4.Year = 9998 Then
                checking_date = checking_date & "|"
            Else
                checking_date = checking_date & "|" & Format(end_of_week4, "dd/MM/yyyy")
            End If
            end_of_week5 = CDate(readingDatabase.GetString("end_of_week5"))
            If end_of_week5.Year = 9998 Then
                checking_date = checking_date & "|"
            Else
                checking_date = checking_date & "|" & Format(end_of_week5, "dd/MM/yyyy")
            End If
        End While
        readingDatabase.Close()
        commandsqldatabase.Dispose()
        CONN.Close()
    End Function

    ''' <summary>
    ''' Lists the distinct product codes on sales items whose order delivery date falls within the
    ''' inclusive range. It does not open CONN, so the connection must already be open. The count is
    ''' prefixed with no separator: two codes A1 and B2 give "2A1|B2", and no rows give "0".
    ''' </summary>
    Public Function checking_product(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim chekingsql As String
        Dim readingDatabase As MySqlDataReader
        Dim commandsqldatabase As MySqlCommand
        Dim i As Integer
        Dim products As String = ""
        chekingsql = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= @starting_date and a.deli_date <= @ending_date"
        commandsqldatabase = New MySqlCommand(chekingsql, CONN)
        ' Both bounds go through toSQLDate, so each input must be a date string that CDate can
        ' parse.
        commandsqldatabase.Parameters.AddWithValue("@starting_date", CStr(toSQLDate(starting_date)))
        commandsqldatabase.Parameters.AddWithValue("@ending_date", CStr(toSQLDate(ending_date)))
        readingDatabase = commandsqldatabase.ExecuteReader
        i = 0
        While readingDatabase.Read
            If products = "" Then
                products = readingDatabase.GetString("product_code")
            Else
                products = products & "|" & readingDatabase.GetString("product_code")
            End If
            i = i + 1
        End While
        readingDatabase.Close()
        commandsqldatabase.Dispose()
        checking_product = i & products
    End Function

    ''' <summary>
    ''' Runs the same query and builds the same count-prefixed, pipe-joined result as
    ''' checking_product.
    ''' </summary>
    Public Function checking_product_compound(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim chekingsql As String
        Dim readingDatabase As MySqlDataReader
        Dim commandsqldatabase As MySqlCommand
        Dim i As Integer
        Dim products As String = ""
        chekingsql = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= @starting_date and a.deli_date <= @ending_date"
        commandsqldatabase = New MySqlCommand(chekingsql, CONN)
        commandsqldatabase.Parameters.AddWithValue("@starting_date", CStr(toSQLDate(starting_date)))
        commandsqldatabase.Parameters.AddWithValue("@ending_date", CStr(toSQLDate(ending_date)))
        readingDatabase = commandsqldatabase.ExecuteReader
        i = 0
        While readingDatabase.Read
            If products = "" Then
                products = readingDatabase.GetString("product_code")
            Else
                products = products & "|" & readingDatabase.GetString("product_code")
            End If
            i = i + 1
        End While
        readingDatabase.Close()
        commandsqldatabase.Dispose()
        checking_product_compound = i & products
    End Function

    ''' <summary>
    ''' The label follows the selected text. For example, "Customer" becomes "Customer Code".
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        Label4.Text = ComboBox4.Text & " Code"
    End Sub

    Private Sub ToolStripComboBox1_Click(sender As Object, e As EventArgs) Handles ToolStripComboBox1.Click

    End Sub

    ''' <summary>
    ''' An apostrophe keystroke is rejected with a beep. Setting KeyChar to Nothing stops the
    ''' character from being inserted.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Nothing
        End If
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Rejects apostrophes in the same way for TextBox3, whose text checking_date passes as the
    ''' year parameter.
    ''' </summary>
    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Nothing
        End If
    End Sub

End Class
