' Paging, lookup dialogs, date formatting and database helpers for a report form, all sharing the
' MySQL connection in connect.conn. The four navigation handlers move a row window held in
' limit_awal, limit_akhir and interval, add it to commandsql_umum as a LIMIT clause, and then send
' both that query and the count query to execute_commandsql. The lookup dialogs are built on a new
' list_data form, filled from a table, and read back through its value field into TextBox1. Most
' helpers open connect.conn only when it is not already open and close it when done, but
' checking_product and checking_product_compound expect it to be open and leave it that way.
Imports MySql.Data.MySqlClient
Partial Public Class report_collection_analysis
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' commandsql_umum is the base select that the navigation handlers add a LIMIT clause to, and
    ''' commandsql_umumqount is the query each handler passes in "navigasi" mode after reading a
    ''' page.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Steps the window back one page, with interval as the page size; for example, limit_awal 20
    ''' and interval 10 give offset 10 and limit_akhir 20.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        'baca perintah limit sebelumnya
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If

        'Read Data
        Dim perintah As String = commandsql_umum + " limit " + limit_awal.ToString + "," + interval.ToString

        ' The page query runs first and the count query second, so both reads happen on every
        ' click.
        execute_commandsql(perintah, "select", "") 'call method untuk select

        'count data
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps forward one page while the window end stays within jumlah_record; if the next step
    ''' would pass it, the end is clamped to jumlah_record.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        'baca perintah limit sebelumnya
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            ' For example, jumlah_record 45, limit_awal 30, limit_akhir 40 and interval 10 give
            ' end 45 and offset 40; once the offset plus interval reaches the total, the offset
            ' stays put, so repeated clicks on the last page do not move past it.
            If limit_awal + interval < jumlah_record Then limit_awal = limit_awal + interval
        End If

        'Read Data
        Dim perintah As String = commandsql_umum + " limit " + limit_awal.ToString + "," + interval.ToString

        execute_commandsql(perintah, "select", "") 'call method untuk select

        'count data
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Resets the window to offset 0 and sets limit_akhir to interval.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        'baca perintah limit sebelumnya
        limit_awal = 0
        limit_akhir = interval

        'Read Data
        Dim perintah As String = commandsql_umum + " limit " + limit_awal.ToString + "," + limit_akhir.ToString

        execute_commandsql(perintah, "select", "") 'call method untuk select

        'count data
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Places the offset at the start of the last partial page. For example, 45 records with
    ''' interval 10 give 45 - 5 = 40, while 40 records give 40, which equals the total and so drops
    ''' back one page to 30.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        If jumlah_record - interval > 0 Then
            limit_awal = jumlah_record - (jumlah_record Mod interval)
            If limit_awal = jumlah_record Then limit_awal = limit_awal - interval
        Else
            ' When the total is no larger than one page, the last page starts at row 0.
            limit_awal = 0
        End If

        limit_akhir = jumlah_record

        'Read Data
        Dim perintah As String = commandsql_umum + " limit " + limit_awal.ToString + "," + limit_akhir.ToString

        execute_commandsql(perintah, "select", "") 'call method untuk select

        'count data
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Builds a "year-month-day hour:minute:second" text from any value CDate accepts, zero-padding
    ''' each part to two digits so MySQL can compare it as a datetime.
    ''' </summary>
    Function toSQLDate(ByVal dateInput)
        Dim myYear As String = Year(CDate(dateInput))
        Dim myMonth As String = Month(CDate(dateInput))
        Dim myDays As String = Microsoft.VisualBasic.Day(CDate(dateInput))
        Dim myHour As String = Hour(CDate(dateInput))
        Dim myMin As String = Minute(CDate(dateInput))
        Dim mySec As String = Second(CDate(dateInput))
        ' Single-digit parts get a leading zero, so hour 9 becomes "09" and minute 5 becomes "05".
        If Len(myHour) = 1 Then
            myHour = "0" & myHour
        ElseIf Len(myHour) = 0 Then
            myHour = "00"
        End If

        If Len(myMin) = 1 Then
            myMin = "0" & myMin
        ElseIf Len(myMin) = 0 Then
            myMin = "00"
        End If

        If Len(mySec) = 1 Then
            mySec = "0" & mySec
        ElseIf Len(mySec) = 0 Then
            mySec = "00"
        End If


        If Len(myDays) = 1 Then
            myDays = "0" & myDays
        ElseIf Len(myDays) = 0 Then
            myDays = "00"
        End If

        If Len(myMonth) = 1 Then
            myMonth = "0" & myMonth
        ElseIf Len(myMonth) = 0 Then
            myMonth = "00"
        End If

        Return (myYear & "-" & myMonth & "-" & myDays & " " & myHour & ":" & myMin & ":" & mySec)
    End Function

    ''' <summary>
    ''' Same padding as toSQLDate, but it returns only the "year-month-day" part and drops the time.
    ''' </summary>
    Function toSQLDate2(ByVal dateInput)
        Dim myYear As String = Year(CDate(dateInput))
        Dim myMonth As String = Month(CDate(dateInput))
        Dim myDays As String = Microsoft.VisualBasic.Day(CDate(dateInput))
        Dim myHour As String = Hour(CDate(dateInput))
        Dim myMin As String = Minute(CDate(dateInput))
        Dim mySec As String = Second(CDate(dateInput))
        If Len(myHour) = 1 Then
            myHour = "0" & myHour
        ElseIf Len(myHour) = 0 Then
            myHour = "00"
        End If

        If Len(myMin) = 1 Then
            myMin = "0" & myMin
        ElseIf Len(myMin) = 0 Then
            myMin = "00"
        End If

        If Len(mySec) = 1 Then
            mySec = "0" & mySec
        ElseIf Len(mySec) = 0 Then
            mySec = "00"
        End If


        If Len(myDays) = 1 Then
            myDays = "0" & myDays
        ElseIf Len(myDays) = 0 Then
            myDays = "00"
        End If

        If Len(myMonth) = 1 Then
            myMonth = "0" & myMonth
        ElseIf Len(myMonth) = 0 Then
            myMonth = "00"
        End If

        Return (myYear & "-" & myMonth & "-" & myDays)
    End Function

    Private Sub report_sales_order_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Stores a status code in the combo's Tag: "Process" and any unlisted text both give "0",
    ''' "Done" gives "1" and "All" gives "4".
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        Select Case ToolStripComboBox1.Text
            Case Is = "Process"
                ToolStripComboBox1.Tag = "0"
            Case Is = "Done"
                ToolStripComboBox1.Tag = "1"
            Case Is = "All"
                ToolStripComboBox1.Tag = "4"
            Case Else
                ToolStripComboBox1.Tag = "0"
        End Select
    End Sub

    ''' <summary>
    ''' Adds up the tenth column (index 9) of every ListView1 row and shows the sum on
    ''' ToolStripLabel4; an empty list shows a plain 0 without formatting.
    ''' </summary>
    Function total_all()
        Dim total As Double = 0
        If ListView1.Items.Count <> 0 Then
            For a = 0 To ListView1.Items.Count - 1
                ' Dots are removed before Val so that a value such as "1.250.000" is read as
                ' 1250000 and not cut off at the first dot.
                total = total + Val(Replace(ListView1.Items(a).SubItems(9).Text, ".", ""))
            Next
            ToolStripLabel4.Text = "Total All: " & format_currency(total)
        Else
            ToolStripLabel4.Text = "Total All: 0"
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns a pipe-separated record: flag, month, starting date, ending date and five week-end
    ''' dates, each formatted as dd/MM/yyyy, for the cut-off row that matches TextBox3's year and
    ''' ComboBox2's month.
    ''' </summary>
    Function checking_date() As String
        Dim command1 As MySqlCommand
        Dim perintah_sql, hasil As String
        Dim tanggal As Date = Nothing
        Dim hasil1 As MySqlDataReader


        ' With no matching row the result stays "0" followed by eight empty fields, keeping the
        ' same nine-field shape that callers can split.
        hasil = "0||||||||"

        If connect.conn.State <> ConnectionState.Open Then
            connect.conn.Open()
        End If

        perintah_sql = "select *from cut_off_date_collector where year = @year and month = @month"
        command1 = New MySqlCommand(perintah_sql, connect.conn)
        command1.Parameters.AddWithValue("@year", TextBox3.Text)
        command1.Parameters.AddWithValue("@month", bulan(ComboBox2.Text, "huruf"))
        hasil1 = command1.ExecuteReader
        While hasil1.Read = True
            ' The text restarts at "1" for each row read, so if several rows match, only the last
            ' one is returned.
            hasil = "1"

            hasil = hasil & "|" & bulan(hasil1.GetString("month"), "angka")

            tanggal = CDate(hasil1.GetString("starting_date"))
            hasil = hasil & "|" & Format(tanggal, "dd/MM/yyyy")

            tanggal = CDate(hasil1.GetString("ending_date"))
            hasil = hasil & "|" & Format(tanggal, "dd/MM/yyyy")

            tanggal = CDate(hasil1.GetString("end_of_week1"))
            ' A week-end date whose year is 9998 becomes an empty field, so the field count stays
            ' the same.
            If tanggal.Year = 9998 Then
                hasil = hasil & "|"
            Else
                hasil = hasil & "|" & Format(tanggal, "dd/MM/yyyy")
            End If

            tanggal = CDate(hasil1.GetString("end_of_week2"))
            If tanggal.Year = 9998 Then
                hasil = hasil & "|"
            Else
                hasil = hasil & "|" & Format(tanggal, "dd/MM/yyyy")
            End If

            tanggal = CDate(hasil1.GetString("end_of_week3"))
            If tanggal.Year = 9998 Then
                hasil = hasil & "|"
            Else
                hasil = hasil & "|" & Format(tanggal, "dd/MM/yyyy")
            End If

            tanggal = CDate(hasil1.GetString("end_of_week4"))
            If tanggal.Year = 9998 Then
                hasil = hasil & "|"
            Else
                hasil = hasil & "|" & Format(tanggal, "dd/MM/yyyy")
            End If

            tanggal = CDate(hasil1.GetString("end_of_week5"))
            If tanggal.Year = 9998 Then
                hasil = hasil & "|"
            Else
                hasil = hasil & "|" & Format(tanggal, "dd/MM/yyyy")
            End If
        End While
        ' The connection is closed here, so any method that needs it afterward has to open it
        ' again.
        hasil1.Close()
        command1.Dispose()
        connect.conn.Close()

        Return hasil
    End Function

    ''' <summary>
    ''' Lists the distinct product codes on collection items whose header bank_date falls within the
    ''' range, inclusive. connect.conn must already be open, because this method never opens or
    ''' closes it.
    ''' </summary>
    Function checking_product(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim command1 As MySqlCommand
        Dim perintah_sql, hasil As String
        Dim hasil1 As MySqlDataReader
        Dim jumlah As Integer

        hasil = ""

        perintah_sql = "select distinct b.product_code from entry_collection a,entry_collection_item b where b.nomor = a.nomor and a.bank_date >= @starting_date and a.bank_date <= @ending_date"
        command1 = New MySqlCommand(perintah_sql, connect.conn)
        command1.Parameters.AddWithValue("@starting_date", toSQLDate(starting_date))
        command1.Parameters.AddWithValue("@ending_date", toSQLDate(ending_date))
        hasil1 = command1.ExecuteReader
        jumlah = 0

        While hasil1.Read = True

            If hasil = "" Then
                hasil = hasil1.GetString("product_code")
            Else
                hasil = hasil + "|" + hasil1.GetString("product_code")
            End If
            jumlah = jumlah + 1
        End While
        hasil1.Close()
        command1.Dispose()

        ' The count is placed directly in front of the list with no separator; for example, three
        ' codes A, B and C give "3A|B|C", and no matches give "0".
        Return jumlah & hasil
    End Function

    ''' <summary>
    ''' Runs the same query and returns the same count-plus-list text as checking_product, under the
    ''' same rule that the connection must already be open.
    ''' </summary>
    Function checking_product_compound(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim command1 As MySqlCommand
        Dim perintah_sql, hasil As String
        Dim hasil1 As MySqlDataReader
        Dim jumlah As Integer

        hasil = ""

        perintah_sql = "select distinct b.product_code from entry_collection a,entry_collection_item b where b.nomor = a.nomor and a.bank_date >= @starting_date and a.bank_date <= @ending_date"
        command1 = New MySqlCommand(perintah_sql, connect.conn)
        command1.Parameters.AddWithValue("@starting_date", toSQLDate(starting_date))
        command1.Parameters.AddWithValue("@ending_date", toSQLDate(ending_date))
        hasil1 = command1.ExecuteReader
        jumlah = 0

        While hasil1.Read = True

            If hasil = "" Then
                hasil = hasil1.GetString("product_code")
            Else
                hasil = hasil + "|" + hasil1.GetString("product_code")
            End If
            jumlah = jumlah + 1
        End While
        hasil1.Close()
        command1.Dispose()

        Return jumlah & hasil
    End Function

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        Label4.Text = ComboBox4.Text + " Code"
    End Sub


    ''' <summary>
    ''' Does nothing when the list is empty or no row is selected; otherwise it opens the detail
    ''' form in edit mode for the first selected row.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If ListView1.Items.Count = 0 Then

        Else
            If ListView1.SelectedItems.Count = 0 Then

            Else
                ' The detail form receives its mode, the row's text and the row's Tag as one
                ' pipe-joined string in its Tag, for example "edit|<first column>|<tag>".
                entry_collection_detail.Tag = "edit|" & ListView1.SelectedItems(0).Text & "|" & ListView1.SelectedItems(0).Tag
                connect.conn.Close()
                entry_collection_detail.ShowDialog()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A double-click follows the same path as ToolStripButton1_Click and passes the same Tag to
    ''' the detail form.
    ''' </summary>
    Private Sub ListView1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
        If ListView1.Items.Count = 0 Then

        Else
            If ListView1.SelectedItems.Count = 0 Then

            Else
                entry_collection_detail.Tag = "edit|" & ListView1.SelectedItems(0).Text & "|" & ListView1.SelectedItems(0).Tag
                connect.conn.Close()
                entry_collection_detail.ShowDialog()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Typing "?" opens the collector lookup or the verificator lookup, chosen by the report type
    ''' in ComboBox1; an apostrophe beeps, and its key character is overwritten.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = "?"c And (ComboBox1.Text = "Collection Achievement" Or ComboBox1.Text = "Outstanding Collection" Or ComboBox1.Text = "Stock Opname Kwitansi") Then
            list_collection()
            e.KeyChar = ""
        ElseIf e.KeyChar = "?"c And ComboBox1.Text = "Outstanding Collection (Verif.)" Then
            list_verification()
            e.KeyChar = ""
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Blocks the apostrophe in the year box in the same way as in TextBox1.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Shows a modal pick list of collectors and copies the code of the chosen entry into TextBox1.
    ''' </summary>
    Function list_collection()
        ' The connection is closed first so that the Open call further down does not run on a
        ' connection that is already open.
        connect.conn.Close()
        Dim perintah_sql As String
        Dim hasil As MySqlDataReader
        Dim command1 As MySqlCommand

        Dim f As New list_data

        f.Text = "Master Collector"
        f.Label155.Text = "List Of Data"
        f.ListView1.Columns.Clear()
        f.ListView1.View = View.Details
        f.ListView1.GridLines = True
        f.ListView1.Scrollable = True
        f.ListView1.FullRowSelect = True
        ' Column widths come from pengaturan1 as 25% and 75% of the list width; the matching
        ' "25|75" is also stored in the ListView Tag.
        f.ListView1.Columns.Add("Collector code", pengaturan1(25), HorizontalAlignment.Left)
        f.ListView1.Columns.Add("Collector name", pengaturan1(75), HorizontalAlignment.Left)
        f.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

        f.ListView1.Items.Clear()
        f.ListView1.Tag = "25|75"

        connect.conn.Open()

        perintah_sql = "select *from operation_collector order by kode_collector"
        command1 = New MySqlCommand(perintah_sql, connect.conn)
        hasil = command1.ExecuteReader
        Dim XX As Integer = 0

        While hasil.Read = True

            ' item is a field declared outside this method, and it is reused for each added row.
            item = f.ListView1.Items.Add(hasil.GetString("kode_collector"))

            item.SubItems.Add(hasil.GetString("nama_collector"))


            item.Tag = hasil.GetString(0)

            ' Because the list was cleared and XX counts from zero, Items(XX) is the row just
            ' added, so its Tag ends up holding the nomor column.
            f.ListView1.Items(XX).Tag = hasil.GetString("nomor")

            ' Rows with even indexes get a light blue background and rows with odd indexes stay
            ' white, which gives a striped list.
            If (XX Mod 2 = 0) Then
                f.ListView1.Items(XX).BackColor = Color.FromArgb(223, 237, 254)
            Else
                f.ListView1.Items(XX).BackColor = Color.White
            End If
            XX = XX + 1
        End While

        hasil.Close()
        command1.Dispose()

        If f.ListView1.Items.Count <> 0 Then
            ' Pre-selects the first row so the dialog opens with a row already chosen.
            f.ListView1.Items(0).Selected = True
        End If

        f.ShowDialog()
        ' The dialog's value is pipe-separated, and only its first field is put into TextBox1; an
        ' empty value leaves TextBox1 as it is.
        If f.value <> "" Then
            TextBox1.Text = Split(f.value, "|")(0)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Same pick-list flow as list_collection, but it reads from the verificator table and uses
    ''' verificator codes and names.
    ''' </summary>
    Function list_verification()
        connect.conn.Close()
        Dim perintah_sql As String
        Dim hasil As MySqlDataReader
        Dim command1 As MySqlCommand

        Dim f As New list_data

        f.Text = "Master Verificator"
        f.Label155.Text = "List Of Data"
        f.ListView1.Columns.Clear()
        f.ListView1.View = View.Details
        f.ListView1.GridLines = True
        f.ListView1.Scrollable = True
        f.ListView1.FullRowSelect = True
        f.ListView1.Columns.Add("Verificator code", pengaturan1(25), HorizontalAlignment.Left)
        f.ListView1.Columns.Add("Verificator name", pengaturan1(75), HorizontalAlignment.Left)
        f.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

        f.ListView1.Items.Clear()
        f.ListView1.Tag = "25|75"

        connect.conn.Open()

        perintah_sql = "select *from operation_verificator order by kode_verificator"
        command1 = New MySqlCommand(perintah_sql, connect.conn)
        hasil = command1.ExecuteReader
        Dim XX As Integer = 0

        While hasil.Read = True

            item = f.ListView1.Items.Add(hasil.GetString("kode_verificator"))

            item.SubItems.Add(hasil.GetString("nama_verificator"))


            item.Tag = hasil.GetString(0)

            f.ListView1.Items(XX).Tag = hasil.GetString("nomor")

            If (XX Mod 2 = 0) Then
                f.ListView1.Items(XX).BackColor = Color.FromArgb(223, 237, 254)
            Else
                f.ListView1.Items(XX).BackColor = Color.White
            End If
            XX = XX + 1
        End While

        hasil.Close()
        command1.Dispose()

        If f.ListView1.Items.Count <> 0 Then
            f.ListView1.Items(0).Selected = True
        End If

        f.ShowDialog()
        If f.value <> "" Then
            TextBox1.Text = Split(f.value, "|")(0)
        End If

        Return True
    End Function


    ''' <summary>
    ''' Turns a percentage into a pixel width based on the default list_data instance's ListView
    ''' width, with Int cutting off the fraction; for example, width 410 at 25% gives 102.
    ''' </summary>
    Function pengaturan1(ByVal persen As Integer) As Integer
        Return Int(list_data.ListView1.Width * persen / 100)
    End Function


    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Refills ComboBox5 with every branch name; clearing the list first keeps repeated calls from
    ''' adding the same names twice.
    ''' </summary>
    Function cek_branc()

        Dim command1 As MySqlCommand
        Dim perintah_sql As String
        Dim hasil As MySqlDataReader
        Dim counting As Integer = 0

        If connect.conn.State <> ConnectionState.Open Then
            connect.conn.Open()
        End If

        perintah_sql = "select *from master_cabang"
        command1 = New MySqlCommand(perintah_sql, connect.conn)
        ComboBox5.Items.Clear()
        hasil = command1.ExecuteReader
        While hasil.Read = True
            ComboBox5.Items.Add(hasil.GetString("nama_cabang"))
        End While

        hasil.Close()
        command1.Dispose()
        connect.conn.Close()

        Return True
    End Function

    ''' <summary>
    ''' Sets kode_branc to the code of the branch chosen by name, or clears it when the combo text
    ''' is empty.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        Dim command1 As MySqlCommand
        Dim perintah_sql As String
        Dim hasil As MySqlDataReader

        If ComboBox5.Text = "" Then
            kode_branc = ""
        Else
            If connect.conn.State <> ConnectionState.Open Then
                connect.conn.Open()
            End If

            perintah_sql = "select *from master_cabang where nama_cabang = @nama_cabang"
            command1 = New MySqlCommand(perintah_sql, connect.conn)
            command1.Parameters.AddWithValue("@nama_cabang", ComboBox5.Text)
            hasil = command1.ExecuteReader


            ' If several branches share a name, the last row read wins; if none match, kode_branc
            ' keeps its previous value.
            While hasil.Read = True
                kode_branc = hasil.GetString("kode_cabang")
            End While

            hasil.Close()
            command1.Dispose()
            connect.conn.Close()
        End If


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        master_target_persen.ShowDialog()
    End Sub

    ''' <summary>
    ''' Converts in both directions between English month names and month numbers: "huruf" turns
    ''' "March" into "3", and "angka" turns "3" into "March". Unknown input, padded numbers such as
    ''' "03", or any other tipe return an empty string.
    ''' </summary>
    Function bulan1(ByVal nilai As String, ByVal tipe As String) As String
        Dim hasil As String = ""
        If tipe = "huruf" Then
            Select Case nilai
                Case Is = "January"
                    hasil = "1"
                Case Is = "February"
                    hasil = "2"
                Case Is = "March"
                    hasil = "3"
                Case Is = "April"
                    hasil = "4"
                Case Is = "May"
                    hasil = "5"
                Case Is = "June"
                    hasil = "6"
                Case Is = "July"
                    hasil = "7"
                Case Is = "August"
                    hasil = "8"
                Case Is = "September"
                    hasil = "9"
                Case Is = "October"
                    hasil = "10"
                Case Is = "November"
                    hasil = "11"
                Case Is = "December"
                    hasil = "12"
            End Select
        ElseIf tipe = "angka" Then
            Select Case nilai
                Case Is = "1"
                    hasil = "January"
                Case Is = "2"
                    hasil = "February"
                Case Is = "3"
                    hasil = "March"
                Case Is = "4"
                    hasil = "April"
                Case Is = "5"
                    hasil = "May"
                Case Is = "6"
                    hasil = "June"
                Case Is = "7"
                    hasil = "July"
                Case Is = "8"
                    hasil = "August"
                Case Is = "9"
                    hasil = "September"
                Case Is = "10"
                    hasil = "October"
                Case Is = "11"
                    hasil = "November"
                Case Is = "12"
                    hasil = "December"
            End Select
        End If

        Return hasil
    End Function

End Class
