' A reporting form's code that pages a base query through MySQL in fixed windows, formats dates
' into MySQL text, gathers cut-off dates and product codes for a sales period, and drives
' cascading province, city, district and village pickers. Paging keeps its state in fields that
' the four navigation handlers share. The region handlers pass codes along in each combo box's
' Tag: province codes go into ComboBox8.Tag, and perintah_wilayah binds those Tags as query
' parameters. The shared connection conn is opened and closed around most reads, so the order of
' calls matters: some methods call Open unconditionally and need conn closed on entry.
Imports MySql.Data.MySqlClient
Partial Public Class report_populasi_product_backup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' commandsql_umum is the base SELECT without a LIMIT clause; each navigation handler appends
    ''' "limit offset,count". commandsql_umumqount is the matching query that is passed with
    ''' "navigasi" after every page change.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    ''' <summary>
    ''' limit_awal is the zero-based offset of the current page and limit_akhir is the end of the
    ''' window. jumlah_record is the total row count that bounds next1 and last1.
    ''' </summary>
    Dim limit_awal, limit_akhir, jumlah_record As Integer
    ''' <summary>
    ''' Page size in rows, used as the LIMIT row count by previous1 and next1.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Branch code matching the name chosen in ComboBox5, or empty when the blank entry is chosen.
    ''' </summary>
    Dim kode_branc As String
    ''' <summary>
    ''' Holds the most recently added row while Button1_Click fills the lookup list.
    ''' </summary>
    Dim item As ListViewItem

    Friend WithEvents ListView1 As System.Windows.Forms.ListView

    ''' <summary>
    ''' Moves the window back one page and clamps it at the start. For example, offset 250 becomes
    ''' 150 with end 250, and offset 50 resets to 0 with end 100.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        If (limit_awal - interval) >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        Dim commandsql As String
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        Call execute_commandsql(commandsql, "select", "")
        Call execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Moves forward one page without passing jumlah_record. With 350 records and end 200, the end
    ''' becomes 300 and the offset 200. From end 300, the end is clamped to 350 and the offset goes
    ''' to 300 because 300 &lt; 350. A further click leaves the offset at 300.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        If (limit_akhir + interval) <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            If (limit_awal + interval) < jumlah_record Then limit_awal = limit_awal + interval
        End If
        Dim commandsql As String
        ' MySQL reads "limit a,b" as offset a and row count b, so interval fixes the page size
        ' here.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        Call execute_commandsql(commandsql, "select", "")
        Call execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        Dim commandsql As String
        ' limit_akhir equals interval at this point, so the row count is still one page.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        Call execute_commandsql(commandsql, "select", "")
        Call execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Jumps to the last full multiple of interval below the total. For 350 records, (349 \ 100) *
    ''' 100 gives offset 300. For 100 records, 100 - 100 is not &gt; 0, so the offset stays 0.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        If (jumlah_record - interval) > 0 Then
            limit_awal = ((jumlah_record - 1) \ interval) * interval
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        Dim commandsql As String
        ' The row count here is jumlah_record rather than interval. MySQL returns only the rows
        ' left after the offset, so 350 records at offset 300 yield 50 rows.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        Call execute_commandsql(commandsql, "select", "")
        Call execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Builds "yyyy-MM-dd HH:mm:ss" text for SQL literals from any value the VB date functions
    ''' accept, including date strings. Each part is an Integer stored in a String, so one-digit
    ''' parts get a leading zero: month 3 becomes "03" and hour 9 becomes "09". The year is not
    ''' padded.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput)

        Dim yy, mm, dd, hh, mi, ss As String
        yy = Year(dateInput)
        mm = Month(dateInput)
        dd = Microsoft.VisualBasic.DateAndTime.Day(dateInput)


        hh = Microsoft.VisualBasic.Hour(dateInput)

        mi = Minute(dateInput)

        ss = Second(dateInput)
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


        Return yy & "-" & mm & "-" & dd & " " & hh & ":" & mi & ":" & ss
    End Function
    ''' <summary>
    ''' Same padding as toSQLDate, but only the date part "yyyy-MM-dd" is returned.
    ''' </summary>
    Public Function toSQLDate2(ByVal dateInput)

        Dim yy, mm, dd, hh, mi, ss As String
        yy = Year(dateInput)
        mm = Month(dateInput)
        dd = Microsoft.VisualBasic.DateAndTime.Day(dateInput)

        hh = Microsoft.VisualBasic.Hour(dateInput)

        mi = Minute(dateInput)

        ss = Second(dateInput)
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

        Return yy & "-" & mm & "-" & dd
    End Function
    ''' <summary>
    ''' Re-lays out the grid whenever the form is resized.
    ''' </summary>
    Private Sub report_actual_of_sales_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub
    ''' <summary>
    ''' Turns the chosen status text into a numeric code kept in the Tag: Process 0, Accept 1,
    ''' Reject 2, Cancel 3, All 4. Any other text falls back to "0".
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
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
    ''' Returns nine pipe-separated fields: a found flag, the month, the start and end dates, and
    ''' five week-end dates, each formatted dd/MM/yyyy. With no matching row it returns "0" followed
    ''' by eight empty fields. If several rows match, the loop resets the string to "1" for each
    ''' row, so the last row's values are returned.
    ''' </summary>
    Public Function checking_date() As String
        Dim tgl As DateTime = Nothing
        Dim commandsql1 As String
        Dim data_coloumn As String = "0||||||||"
        ' Opens conn only when it is not already open, and conn is closed again before returning.
        If conn.State <> ConnectionState.Open Then conn.Open()
        commandsql1 = "select *from cut_off_date_sales where year = @year and month = @month"
        Dim command1 As New MySqlCommand(commandsql1, conn)
        command1.Parameters.AddWithValue("@year", TextBox3.Text)
        command1.Parameters.AddWithValue("@month", bulan(ComboBox2.Text, "huruf"))
        Dim Reader1 As MySqlDataReader = command1.ExecuteReader
        Do While Reader1.Read
            data_coloumn = "1"
            data_coloumn = data_coloumn & "|" & bulan(Reader1.GetString("month"), "angka")
            ' The column text is converted implicitly to DateTime, so parsing follows the current
            ' culture's date rules.
            tgl = Reader1.GetString("starting_date")

            data_coloumn = data_coloumn & "|" & Format(tgl, "dd/MM/yyyy")

            tgl = Reader1.GetString("ending_date")

            data_coloumn = data_coloumn & "|" & Format(tgl, "dd/MM/yyyy")

            tgl = Reader1.GetString("end_of_week1")

            ' A week-end date in year 9998 is written as an empty field, which keeps the field
            ' count at nine.
            If tgl.Year = 9998 Then
                data_coloumn = data_coloumn & "|"
            Else
                data_coloumn = data_coloumn & "|" & Format(tgl, "dd/MM/yyyy")
            End If
            tgl = Reader1.GetString("end_of_week2")

            If tgl.Year = 9998 Then
                data_coloumn = data_coloumn & "|"
            Else
                data_coloumn = data_coloumn & "|" & Format(tgl, "dd/MM/yyyy")
            End If
            tgl = Reader1.GetString("end_of_week3")
            If tgl.Year = 9998 Then
                data_coloumn = data_coloumn & "|"
            Else
                data_coloumn = data_coloumn & "|" & Format(tgl, "dd/MM/yyyy")
            End If
            tgl = Reader1.GetString("end_of_week4")
            If tgl.Year = 9998 Then
                data_coloumn = data_coloumn & "|"
            Else
                data_coloumn = data_coloumn & "|" & Format(tgl, "dd/MM/yyyy")
            End If
            tgl = Reader1.GetString("end_of_week5")
            If tgl.Year = 9998 Then
                data_coloumn = data_coloumn & "|"
            Else
                data_coloumn = data_coloumn & "|" & Format(tgl, "dd/MM/yyyy")
            End If

        Loop
        Reader1.Close()
        command1.Dispose()
        conn.Close()
        Return data_coloumn
    End Function
    ''' <summary>
    ''' Collects the distinct product codes of items whose sales order delivery date falls within
    ''' the range, with both ends inclusive. The count is put directly in front of the pipe list
    ''' with no separator, so codes A, B and C give "3A|B|C" and no match gives "0". conn must
    ''' already be open, and it is left open afterwards.
    ''' </summary>
    Public Function checking_product(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim data_coloumn As String = ""
        ' Both bounds pass through toSQLDate, so the inputs must be text that Year, Month and the
        ' other date functions can parse.
        Dim commandsql As String = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"
        Dim command As New MySqlCommand(commandsql, conn)
        Dim reader As MySqlDataReader = command.ExecuteReader
        Dim i As Integer = 0
        Do While reader.Read

            If data_coloumn = "" Then
                data_coloumn = reader.GetString("product_code")
            Else
                data_coloumn = data_coloumn & "|" & reader.GetString("product_code")
            End If
            i = i + 1
        Loop
        reader.Close()
        command.Dispose()

        Return i & data_coloumn
    End Function
    ''' <summary>
    ''' Runs the same query and returns the same count-prefixed format as checking_product.
    ''' </summary>
    Public Function checking_product_compound(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim data_coloumn As String = ""
        Dim commandsql As String = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"
        Dim command As New MySqlCommand(commandsql, conn)
        Dim reader As MySqlDataReader = command.ExecuteReader
        Dim i As Integer = 0
        Do While reader.Read

            If data_coloumn = "" Then
                data_coloumn = reader.GetString("product_code")
            Else
                data_coloumn = data_coloumn & "|" & reader.GetString("product_code")
            End If
            i = i + 1
        Loop
        reader.Close()
        command.Dispose()

        Return i & data_coloumn
    End Function
    ''' <summary>
    ''' Beeps and discards a typed apostrophe, so TextBox3, the year used by checking_date, cannot
    ''' contain a single quote.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Refills ComboBox5 with a blank first entry followed by every branch name. conn.Open is
    ''' unconditional, so conn must be closed on entry. The return value is always True.
    ''' </summary>
    Public Function cek_branc() As Object
        Dim command As MySqlCommand
        Dim commandsql As String
        Dim reader As MySqlDataReader
        Dim jumlah As Integer = 0
        conn.Open()
        commandsql = "select *from master_cabang"
        command = New MySqlCommand(commandsql, conn)
        ComboBox5.Items.Clear()
        reader = command.ExecuteReader

        ComboBox5.Items.Add("")
        Do While reader.Read
            ComboBox5.Items.Add(reader.GetString("nama_cabang"))
        Loop
        reader.Close()
        command.Dispose()
        conn.Close()
        Return True
    End Function
    ''' <summary>
    ''' Looks up the branch code for the chosen name. If several rows match, the last one wins. If
    ''' none match, kode_branc keeps its previous value.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        Dim command As MySqlCommand
        Dim commandsql As String
        Dim reader As MySqlDataReader
        If ComboBox5.Text = "" Then
            kode_branc = ""

        Else
            conn.Open()
            commandsql = "select *from master_cabang where nama_cabang = @nama_cabang"
            command = New MySqlCommand(commandsql, conn)
            command.Parameters.AddWithValue("@nama_cabang", ComboBox5.Text)
            reader = command.ExecuteReader
            Do While reader.Read
                kode_branc = reader.GetString("kode_cabang")
            Loop
            reader.Close()
            command.Dispose()
            conn.Close()
        End If

    End Sub
    ''' <summary>
    ''' Chr(63) is "?", which opens the province lookup through Button1_Click. Enter moves focus on
    ''' to the city box.
    ''' </summary>
    Private Sub ComboBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox8.KeyPress
        If e.KeyChar = Chr(63) Then
            Call Button1_Click(Nothing, Nothing)
            e.KeyChar = ""
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox7.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Checks the typed province name against master_provinsi when focus leaves. An unknown name
    ''' clears the province and all three lower levels. A known name stores its code in the Tag and
    ''' reloads the city list for that code.
    ''' </summary>
    Private Sub ComboBox8_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.LostFocus
        Dim commandsql As String
        Dim hitung As Double
        Dim command As MySqlCommand
        Dim reader As MySqlDataReader
        If ComboBox8.Text = "" Then
            Exit Sub
        Else
            ' The name is escaped with MySqlHelper.EscapeString because it is concatenated into
            ' the SQL text, not bound as a parameter.
            commandsql = "select count(*) from master_provinsi where nama_provinsi = '" & MySqlHelper.EscapeString(ComboBox8.Text) & "'"
        End If

        hitung = execute_commandsql(commandsql, "count", "")

        If hitung = 0 Then
            ComboBox8.Text = ""
            ComboBox8.Tag = "0"
            '=============================================================================================================================

            ComboBox7.Items.Clear() : ComboBox7.Text = "" : ComboBox7.Tag = "0"
            ComboBox6.Items.Clear() : ComboBox6.Text = "" : ComboBox6.Tag = "0"
            ComboBox4.Items.Clear() : ComboBox4.Text = "" : ComboBox4.Tag = "0"
        Else
            conn.Open()
            commandsql = "select *from master_provinsi where nama_provinsi = @nama_provinsi limit 1"
            command = New MySqlCommand(commandsql, conn)
            command.Parameters.AddWithValue("@nama_provinsi", ComboBox8.Text)
            reader = command.ExecuteReader
            ' Reset first, so a row that vanished between the count and this read leaves the Tag
            ' at "0".
            ComboBox8.Tag = "0"
            Do While reader.Read
                ComboBox8.Tag = reader.GetString("kode_provinsi")
            Loop
            reader.Close()
            command.Dispose()
            conn.Close()
            '=============================================================================================================================

            ComboBox7.Items.Clear() : ComboBox7.Text = ""
            commandsql = "select count(*) from master_kabupaten where kode_provinsi = @kode_provinsi"

            ' hitung_wilayah closes conn when it finishes, which is why conn.Open can be called
            ' next without failing.
            hitung = hitung_wilayah(commandsql)

            If hitung = 0 Then
                'auto no city
            Else
                conn.Open()
                commandsql = "select *from master_kabupaten where kode_provinsi = @kode_provinsi order by nama_kabupaten asc"
                command = perintah_wilayah(commandsql)
                ComboBox7.Items.Clear()
                reader = command.ExecuteReader
                Do While reader.Read
                    ComboBox7.Items.Add(reader.GetString("nama_kabupaten"))
                Loop
                reader.Close()
                command.Dispose()
                conn.Close()
            End If
            '=============================================================================================================================

            ComboBox6.Items.Clear() : ComboBox6.Text = "" : ComboBox6.Tag = "0"
            'auto no district
            '=============================================================================================================================

            ComboBox4.Items.Clear() : ComboBox4.Text = "" : ComboBox4.Tag = "0"
            'auto no village
        End If

    End Sub
    ''' <summary>
    ''' Refills the city, district and village lists in that order. Each level is filtered by the
    ''' Tags as they stand when the event fires, so ComboBox8.Tag must already hold the province
    ''' code. This handler does not update that Tag.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        ComboBox7.Text = ""
        ComboBox7.Items.Clear()

        Dim command As MySqlCommand
        Dim commandsql As String
        Dim reader As MySqlDataReader
        Dim hitung As Double

        commandsql = "select count(*) from master_kabupaten where kode_provinsi = @kode_provinsi"
        hitung = hitung_wilayah(commandsql)

        ' A zero count skips the list query and leaves the city list empty.
        If hitung = 0 Then
            'tidak display jika kota tidak ada atau kosong
        Else
            conn.Open()
            commandsql = "select *from master_kabupaten where kode_provinsi = @kode_provinsi order by nama_kabupaten asc"
            command = perintah_wilayah(commandsql)
            reader = command.ExecuteReader
            Do While reader.Read
                ComboBox7.Items.Add(reader.GetString("nama_kabupaten"))
            Loop
            ComboBox7.Tag = "0"
            reader.Close()
            command.Dispose()
            conn.Close()
        End If

        ComboBox6.Items.Clear()
        ComboBox6.Text = ""

        ' The district filter uses ComboBox7.Tag, which this handler has not changed, so a stale
        ' or "0" city code gives an empty list.
        commandsql = "select count(*) from master_kecamatan where kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten"
        hitung = hitung_wilayah(commandsql)

        If hitung = 0 Then
            'tidak display jika kecamatan tidak ada atau kosong
        Else
            conn.Open()
            commandsql = "select *from master_kecamatan where kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten order by nama_kecamatan asc"
            command = perintah_wilayah(commandsql)
            reader = command.ExecuteReader
            Do While reader.Read
                ComboBox6.Items.Add(reader.GetString("nama_kecamatan"))
            Loop
            reader.Close()
            command.Dispose()
            conn.Close()
        End If

        ComboBox4.Items.Clear()
        ComboBox4.Text = ""

        commandsql = "select count(*) from master_desa where kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten and kode_kecamatan = @kode_kecamatan"
        hitung = hitung_wilayah(commandsql)

        If hitung = 0 Then
            'tidak display jika desa tidak ada atau kosong
        Else
            conn.Open()
            commandsql = "select *from master_desa where kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten and kode_kecamatan = @kode_kecamatan order by nama_desa asc"
            command = perintah_wilayah(commandsql)
            reader = command.ExecuteReader
            Do While reader.Read
                ComboBox4.Items.Add(reader.GetString("nama_desa"))
            Loop
            reader.Close()
            command.Dispose()
            conn.Close()
        End If
    End Sub
    ''' <summary>
    ''' Binds all three region codes from the Tags every time, whatever the SQL text uses.
    ''' Convert.ToString turns a Nothing Tag into an empty string.
    ''' </summary>
    Private Function perintah_wilayah(ByVal commandsql As String) As MySqlCommand
        Dim command As New MySqlCommand(commandsql, conn)
        command.Parameters.AddWithValue("@kode_provinsi", Convert.ToString(ComboBox8.Tag))
        command.Parameters.AddWithValue("@kode_kabupaten", Convert.ToString(ComboBox7.Tag))
        command.Parameters.AddWithValue("@kode_kecamatan", Convert.ToString(ComboBox6.Tag))
        Return command
    End Function
    ''' <summary>
    ''' Runs a COUNT query built by perintah_wilayah and returns it as a Double. It opens conn only
    ''' if needed and always closes it afterwards, leaving conn closed for the caller's next Open.
    ''' </summary>
    Private Function hitung_wilayah(ByVal commandsql As String) As Double
        If conn.State <> ConnectionState.Open Then conn.Open()
        Dim command As MySqlCommand = perintah_wilayah(commandsql)
        Dim hasil As Double = Convert.ToDouble(command.ExecuteScalar())
        command.Dispose()
        conn.Close()
        Return hasil
    End Function
    ''' <summary>
    ''' Converts a percentage into a column width in pixels. It reads the width of the default
    ''' list_data instance, not of a new instance. With width 400 and 25 percent, the result is 100.
    ''' </summary>
    Public Function pengaturan1(ByVal persen As Integer) As Integer
        Return CInt(Int(My.Forms.list_data.ListView1.Width * persen / 100))
    End Function
    ''' <summary>
    ''' Shows a modal list of every province. A confirmed choice is written back into ComboBox8 as
    ''' the name in Text and the code in Tag.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Closes conn first so the unconditional conn.Open below does not fail if it was left
        ' open.
        conn.Close()
        Dim list_form As New list_data
        list_form.Text = "Master Province"
        list_form.Label155.Text = "List Of Data"

        list_form.ListView1.Columns.Clear()
        list_form.ListView1.View = View.Details
        list_form.ListView1.GridLines = True
        list_form.ListView1.Scrollable = True
        list_form.ListView1.FullRowSelect = True

        '=========================================================================
        list_form.ListView1.Columns.Add("Province Code", pengaturan1(25), HorizontalAlignment.Left)
        list_form.ListView1.Columns.Add("Province Name", pengaturan1(75), HorizontalAlignment.Left)

        list_form.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

        list_form.ListView1.Items.Clear()
        ' Records the 25/75 percentage split next to the column widths computed from it.
        list_form.ListView1.Tag = "25|75"
        '------------------------------------------------------------------------------------------------------------
        'isi data listview

        conn.Open()
        Dim commandsql As String = "select *from master_provinsi "
        Dim command As MySqlCommand = New MySqlCommand(commandsql, conn)
        Dim reader As MySqlDataReader
        reader = command.ExecuteReader
        Dim i As Integer = 0
        Do While reader.Read

            item = list_form.ListView1.Items.Add(reader.GetString("kode_provinsi"))
            item.SubItems.Add(reader.GetString("nama_provinsi"))

            ' This Tag is overwritten on the next line by the "nomor" column. Index i matches the
            ' new item because the list was cleared before filling.
            item.Tag = reader.GetString(0)
            list_form.ListView1.Items(i).Tag = reader.GetString("nomor")
            ' Even rows are tinted and odd rows are white, giving alternating row shading.
            If i Mod 2 = 0 Then
                list_form.ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                list_form.ListView1.Items(i).BackColor = Color.White
            End If
            i = i + 1
        Loop
        reader.Close()
        command.Dispose()
        conn.Close()
        '-----------------------------------------------------------------------------------------------------------
        If list_form.ListView1.Items.Count <> 0 Then list_form.ListView1.Items.Item(0).Selected = True

        list_form.ShowDialog()
        ' The dialog returns "code|name", so part 1 goes into the Text and part 0 into the Tag.
        If list_form.value <> "" Then
            ComboBox8.Text = Split(list_form.value, "|")(1)
            ComboBox8.Tag = Split(list_form.value, "|")(0)
        End If
    End Sub
    ''' <summary>
    ''' "?" opens the lookup through Button3_Click, and Enter moves focus on to the district box.
    ''' </summary>
    Private Sub ComboBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox7.KeyPress
        If e.KeyChar = Chr(63) Then
            Call Button3_Click(Nothing, Nothing)
            e.KeyChar = ""
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox6.Focus()
        End If
    End Sub
End Class
