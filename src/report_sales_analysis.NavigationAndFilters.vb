' Runs paging, date formatting and filter lookups for a sales analysis form that reads MySQL
' through the shared connection conn. The four navigation handlers move the offset limit_awal and
' the bound limit_akhir, append a MySQL "limit offset,count" clause to commandsql_umum, and then
' call execute_commandsql twice: first in "select" mode with the paged query, then in "navigasi"
' mode with commandsql_umumqount. checking_date and the two checking_product functions return
' pipe-delimited strings built from query rows, and the product queries format their date bounds
' through toSQLDate. Branch and status choices become codes held in kode_branc and in
' ToolStripComboBox1.Tag.
Imports MySql.Data.MySqlClient
Partial Public Class report_sales_analysis
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Total row count that bounds paging: next1 caps limit_akhir at it, and last1 derives the
    ''' final page offset from it.
    ''' </summary>
    Dim jumlah_record As Integer
    ''' <summary>
    ''' Branch code chosen in ComboBox5: empty for the blank entry, otherwise the kode_cabang of the
    ''' matching master_cabang row.
    ''' </summary>
    Dim kode_branc As String

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Steps back one page. MySQL reads "limit a,b" as offset a and row count b, so only limit_awal
    ''' and interval reach the query; limit_akhir is kept in step for next1's comparison.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        Dim commandsql As String
        ' Clamps to the first page when a full step would go below zero. For example, limit_awal
        ' 10 with interval 20 gives offset 0 rather than -10.
        If (limit_awal - interval) >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If

        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval


        ' Each navigation handler runs the paged "select" call first and the "navigasi" call
        ' second.
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Steps forward one page. On the last page a further press leaves it in place: with 45 rows,
    ''' interval 20 and offset 40, 60 is not below 45, so the offset stays 40.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        Dim commandsql As String
        ' When a full page lies ahead, both bounds move by interval. Otherwise limit_akhir is held
        ' at jumlah_record while limit_awal steps by interval only if rows remain past it. With 45
        ' rows, interval 20 and limit_akhir 40, limit_akhir becomes 45.
        If (limit_akhir + interval) <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            If (limit_awal + interval) < jumlah_record Then limit_awal = limit_awal + interval
        End If


        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval


        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Jumps to the first page. limit_akhir equals interval here, so passing it as the row count
    ''' gives a normal page size.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        Dim commandsql As String
        limit_awal = 0
        limit_akhir = interval

        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir

        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Jumps to the last page. The row count passed is jumlah_record, and MySQL returns only the
    ''' rows after the offset, so limit 40,45 on 45 rows yields 5 rows.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        Dim commandsql As String

        ' Offset of the last page is jumlah_record - 1 rounded down to a multiple of interval. For
        ' example, 45 rows with interval 20 gives 44 - 4 = 40, which shows rows 41 to 45. interval
        ' must not be zero here or Mod throws.
        If (jumlah_record - interval) > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            ' When every row fits within one interval, for example 15 rows with interval 20, the
            ' single page starts at offset 0.
            limit_awal = 0
        End If
        limit_akhir = jumlah_record

        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir

        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub
    ''' <summary>
    ''' Builds "yyyy-MM-dd HH:mm:ss" text for MySQL literals by zero-padding month, day, hour,
    ''' minute and second to two digits; the year is written unpadded. dateInput is untyped, and the
    ''' strings that checking_product passes are converted to Date when Year and the other functions
    ''' read them. For example, 5 March 2021 09:07:03 gives "2021-03-05 09:07:03", and 3 pm gives
    ''' hour "15" because Hour uses a 24-hour clock.
    ''' </summary>
    Function toSQLDate(ByVal dateInput)
        Dim hasil As String
        Dim tahun As String
        Dim bulan As String
        Dim hari As String
        Dim jam As String
        Dim menit As String
        Dim detik As String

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

        hasil = tahun & "-" & bulan & "-" & hari & " " & jam & ":" & menit & ":" & detik

        toSQLDate = hasil
    End Function

    ''' <summary>
    ''' Uses the same padding as toSQLDate but returns only the date part, for example "2021-03-05".
    ''' </summary>
    Function toSQLDate2(ByVal dateInput)
        Dim hasil As String
        Dim tahun As String
        Dim bulan As String
        Dim hari As String
        Dim jam As String
        Dim menit As String
        Dim detik As String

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

        hasil = tahun & "-" & bulan & "-" & hari

        toSQLDate2 = hasil
    End Function
    ''' <summary>
    ''' Rebuilds the grid layout through DataGrid_datafield on every resize of the form.
    ''' </summary>
    Private Sub report_actual_of_sales_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Stores the code for the chosen status text in Tag as a string from "0" to "4". Any other
    ''' text falls back to "0", the same code as Process.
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
    ''' Reads the cut-off row for the year in TextBox3 and the month in ComboBox2 and returns nine
    ''' pipe-separated fields. These are a found flag, the month converted back through bulan with
    ''' "angka", the start and end dates, and then the ends of weeks 1 to 5. Dates are written
    ''' dd/MM/yyyy, and a week end whose year is 9998 becomes an empty field. With no row the result
    ''' is "0||||||||", which keeps the same nine fields. If several rows match, data restarts at
    ''' "1" for each one, so the last row wins.
    ''' </summary>
    Public Function checking_date() As String

        Dim data As String = "0||||||||"
        Dim deklarasi_tanggal As DateTime = New DateTime
        ' Opens conn only when needed but always closes it at the end, so a caller that had it
        ' open finds it closed afterwards.
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        Dim commandsql As String

        commandsql = "select *from cut_off_date_sales where year = @year and month = @month"

        Dim cmd_sql As New MySqlCommand(commandsql, conn)
        cmd_sql.Parameters.AddWithValue("@year", TextBox3.Text)
        cmd_sql.Parameters.AddWithValue("@month", bulan(ComboBox2.Text, "huruf"))
        Dim mr As MySqlDataReader
        mr = cmd_sql.ExecuteReader
        While mr.Read = True
            data = "1"

            data = data & "|" & bulan(mr.GetString("month"), "angka")

            ' The text from GetString is converted implicitly to DateTime; text that does not
            ' parse as a date throws here.
            deklarasi_tanggal = mr.GetString("starting_date")
            data = data & "|" & Format(deklarasi_tanggal, "dd/MM/yyyy")

            deklarasi_tanggal = mr.GetString("ending_date")
            data = data & "|" & Format(deklarasi_tanggal, "dd/MM/yyyy")

            deklarasi_tanggal = mr.GetString("end_of_week1")
            If deklarasi_tanggal.Year = 9998 Then
                data = data & "|"
            Else
                data = data & "|" & Format(deklarasi_tanggal, "dd/MM/yyyy")
            End If

            deklarasi_tanggal = mr.GetString("end_of_week2")
            If deklarasi_tanggal.Year = 9998 Then
                data = data & "|"
            Else
                data = data & "|" & Format(deklarasi_tanggal, "dd/MM/yyyy")
            End If

            deklarasi_tanggal = mr.GetString("end_of_week3")
            If deklarasi_tanggal.Year = 9998 Then
                data = data & "|"
            Else
                data = data & "|" & Format(deklarasi_tanggal, "dd/MM/yyyy")
            End If

            deklarasi_tanggal = mr.GetString("end_of_week4")
            If deklarasi_tanggal.Year = 9998 Then
                data = data & "|"
            Else
                data = data & "|" & Format(deklarasi_tanggal, "dd/MM/yyyy")
            End If

            deklarasi_tanggal = mr.GetString("end_of_week5")
            If deklarasi_tanggal.Year = 9998 Then
                data = data & "|"
            Else
                data = data & "|" & Format(deklarasi_tanggal, "dd/MM/yyyy")
            End If

        End While
        mr.Close()
        cmd_sql.Dispose()

        conn.Close()
        checking_date = data
    End Function

    ''' <summary>
    ''' Lists the distinct product codes delivered between the two bounds, both inclusive, with each
    ''' bound turned into a quoted literal by toSQLDate. The row count is placed directly in front
    ''' of the pipe-joined codes with no separator: codes A1 and B2 give "2A1|B2", and no rows give
    ''' "0". This function neither opens nor closes conn, so conn must already be open.
    ''' </summary>
    Public Function checking_product(ByVal starting_date As String, ByVal ending_date As String) As String

        Dim data As String = ""

        Dim commandsql As String
        Dim cmd_sql As MySqlCommand
        Dim mr As MySqlDataReader
        Dim index As Integer

        commandsql = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"
        cmd_sql = New MySqlCommand(commandsql, conn)

        mr = cmd_sql.ExecuteReader
        index = 0
        While mr.Read = True
            If data = "" Then
                data = mr.GetString("product_code")
            Else
                data = data & "|" & mr.GetString("product_code")
            End If
            index = index + 1
        End While

        mr.Close()
        cmd_sql.Dispose()

        checking_product = index & data
    End Function
    ''' <summary>
    ''' Runs the same query and builds the result the same way as checking_product, so both return
    ''' identical strings for the same bounds; conn must likewise be open beforehand.
    ''' </summary>
    Public Function checking_product_compound(ByVal starting_date As String, ByVal ending_date As String) As String

        Dim data As String = ""

        Dim commandsql As String
        Dim cmd_sql As MySqlCommand
        Dim mr As MySqlDataReader
        Dim index As Integer

        commandsql = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"
        cmd_sql = New MySqlCommand(commandsql, conn)

        mr = cmd_sql.ExecuteReader
        index = 0
        While mr.Read = True
            If data = "" Then
                data = mr.GetString("product_code")
            Else
                data = data & "|" & mr.GetString("product_code")
            End If
            index = index + 1
        End While

        mr.Close()
        cmd_sql.Dispose()

        checking_product_compound = index & data
    End Function

    ''' <summary>
    ''' Keeps Label4 in step with the chosen category, so a choice X reads "X Code".
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        Label4.Text = ComboBox4.Text & " Code"
    End Sub

    Private Sub ToolStripComboBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.Click

    End Sub

    ''' <summary>
    ''' Beeps and overwrites the key character so that an apostrophe never reaches TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Applies the same apostrophe filter to TextBox3, which supplies the year that checking_date
    ''' reads.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Refills ComboBox5 with a blank first entry followed by every nama_cabang in master_cabang;
    ''' choosing the blank entry makes ComboBox5_SelectedIndexChanged clear kode_branc. conn is
    ''' opened without checking its state, so it must be closed on entry. The function always
    ''' returns True.
    ''' </summary>
    Function cek_branc()
        Dim jumlah_data As Integer = 0

        Dim commandsql As String
        Dim cmd_sql As MySqlCommand
        Dim mr As MySqlDataReader

        conn.Open()
        commandsql = "select *from master_cabang"

        cmd_sql = New MySqlCommand(commandsql, conn)
        ComboBox5.Items.Clear()
        mr = cmd_sql.ExecuteReader

        ComboBox5.Items.Add("")
        While mr.Read()
            ComboBox5.Items.Add(mr.GetString("nama_cabang"))
        End While
        mr.Close()
        cmd_sql.Dispose()
        conn.Close()
        Return True
    End Function

    ''' <summary>
    ''' Turns the chosen branch name into kode_branc. If several rows share the name, the last one
    ''' read wins; if none match, kode_branc keeps its earlier value. Like cek_branc, this handler
    ''' opens conn without checking its state.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        Dim commandsql As String
        Dim cmd_sql As MySqlCommand
        Dim mr As MySqlDataReader

        If ComboBox5.Text = "" Then
            kode_branc = ""
        Else
            conn.Open()
            commandsql = "select *from master_cabang where nama_cabang = @nama_cabang"

            cmd_sql = New MySqlCommand(commandsql, conn)
            cmd_sql.Parameters.AddWithValue("@nama_cabang", ComboBox5.Text)
            mr = cmd_sql.ExecuteReader
            While mr.Read
                kode_branc = mr.GetString("kode_cabang")
            End While
            mr.Close()
            cmd_sql.Dispose()
            conn.Close()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
