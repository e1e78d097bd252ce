' Pages through query results, formats dates as MySQL text, reads cut-off dates and product codes,
' and fills a chain of location combo boxes on this report form. The paging handlers share
' limit_awal, limit_akhir, interval and jumlah_record. Each one appends a MySQL "limit
' offset,count" clause to commandsql_umum and passes it to execute_commandsql. The lookups share
' the one conn connection: several open it without checking its state, so it must be closed when
' they start, while checking_product and checking_product_compound need it already open and leave
' it open. Location choices flow from ComboBox8 to ComboBox7, ComboBox6 and ComboBox4, and each
' combo's Tag holds the code that filters the next level.
Option Explicit On

Imports MySql.Data.MySqlClient
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class report_populasi_product
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Base query with no limit clause. It must be set before any navigation button is used,
    ''' because each handler builds its page query by appending " limit offset,count" to it.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Query passed to execute_commandsql in "navigasi" mode after every page change, so it runs
    ''' once per click, right after the page query.
    ''' </summary>
    Dim commandsql_umumqount As String

    ''' <summary>
    ''' Steps back one interval and clamps the offset at zero. With interval 10 and limit_awal 5, 5
    ''' - 10 is negative, so the page becomes offset 0 and end 10 instead of a negative offset,
    ''' which MySQL would reject.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        If (limit_awal - interval) >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        ' MySQL reads "limit a,b" as skip a rows, then return at most b rows. The page size is
        ' therefore interval, while limit_akhir only tracks the end of the shown range.
        Dim commandsql_add = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql_add, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Moves forward one interval without passing jumlah_record. With 25 records, interval 10,
    ''' limit_awal 10 and limit_akhir 20, the sum 30 exceeds 25. limit_akhir becomes 25, and since
    ''' 10 + 10 = 20 &lt; 25, the offset moves to 20. On the final page the offset stays where it
    ''' is.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        If (limit_akhir + interval) <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            If (limit_awal + interval) < jumlah_record Then limit_awal = limit_awal + interval
        End If
        Dim commandsql_add = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql_add, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Resets to the first page by setting offset 0 and range end interval, then reruns the page
    ''' query and the navigation query in the same order as the other buttons.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        Dim commandsql_add = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql_add, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        ' Example with 25 records and interval 10: 24 Mod 10 is 4, so the page starts at 24 - 4 = 20.
        ' interval must not be zero, because Mod by zero throws.
        If (jumlah_record - interval) > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        Dim commandsql_add = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql_add, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Builds a "yyyy-MM-dd HH:mm:ss" string for SQL literals. The parameter is untyped, so a date
    ''' string such as those passed by checking_product is converted by the DateAndTime functions
    ''' before its parts are read.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput)
        ' Each part is read as a number and stored as text, so the Len checks below can tell
        ' one-digit values apart. A month of 3 becomes "03" and a minute of 5 becomes "05". The
        ' year is used exactly as read.
        Dim Year As String = DateAndTime.Year(dateInput)
        Dim Month As String = DateAndTime.Month(dateInput)
        Dim Day As String = DateAndTime.Day(dateInput)
        Dim Hour As String = DateAndTime.Hour(dateInput)
        Dim Minute As String = DateAndTime.Minute(dateInput)
        Dim Second As String = DateAndTime.Second(dateInput)


        If Len(Hour) = 1 Then
            Hour = "0" & Hour
        ElseIf Len(Hour) = 0 Then
            Hour = "00"
        End If
        If Len(Minute) = 1 Then
            Minute = "0" & Minute
        ElseIf Len(Minute) = 0 Then
            Minute = "00"
        End If
        If Len(Second) = 1 Then
            Second = "0" & Second
        ElseIf Len(Second) = 0 Then
            Second = "00"
        End If

        If Len(Day) = 1 Then
            Day = "0" & Day
        ElseIf Len(Day) = 0 Then
            Day = "00"
        End If

        If Len(Month) = 1 Then
            Month = "0" & Month
        ElseIf Len(Month) = 0 Then
            Month = "00"
        End If

        Return Year & "-" & Month & "-" & Day & " " & Hour & ":" & Minute & ":" & Second
    End Function


    ''' <summary>
    ''' Same padding steps as toSQLDate, but returns only the "yyyy-MM-dd" part. The time parts are
    ''' still computed and padded, then dropped.
    ''' </summary>
    Public Function toSQLDate2(ByVal dateInput)
        Dim Year As String = DateAndTime.Year(dateInput)
        Dim Month As String = DateAndTime.Month(dateInput)
        Dim Day As String = DateAndTime.Day(dateInput)
        Dim Hour As String = DateAndTime.Hour(dateInput)
        Dim Minute As String = DateAndTime.Minute(dateInput)
        Dim Second As String = DateAndTime.Second(dateInput)


        If Len(Hour) = 1 Then
            Hour = "0" & Hour
        ElseIf Len(Hour) = 0 Then
            Hour = "00"
        End If
        If Len(Minute) = 1 Then
            Minute = "0" & Minute
        ElseIf Len(Minute) = 0 Then
            Minute = "00"
        End If
        If Len(Second) = 1 Then
            Second = "0" & Second
        ElseIf Len(Second) = 0 Then
            Second = "00"
        End If

        If Len(Day) = 1 Then
            Day = "0" & Day
        ElseIf Len(Day) = 0 Then
            Day = "00"
        End If

        If Len(Month) = 1 Then
            Month = "0" & Month
        ElseIf Len(Month) = 0 Then
            Month = "00"
        End If

        Return Year & "-" & Month & "-" & Day
    End Function

    ''' <summary>
    ''' SizeChanged fires for every size change, including each step while the border is dragged, so
    ''' DataGrid_datafield can run many times during one resize.
    ''' </summary>
    Private Sub report_actual_of_sales_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Stores a status code in the combo's Tag as text: Process "0", Accept "1", Reject "2", Cancel
    ''' "3", All "4". Any other text, including an empty one, falls back to "0", the same as
    ''' Process.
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
    ''' Returns one pipe-separated string with nine fields. If no row matches, the result is "0"
    ''' followed by eight empty fields. If a row matches, the result is "1", the month from
    ''' bulan(..., "angka"), then the starting date, ending date and five week-end dates as
    ''' dd/MM/yyyy. A week date whose year is 9998 becomes an empty field, so the field count stays
    ''' nine.
    ''' </summary>
    Public Function checking_date() As String
        Dim DA_misc As MySql.Data.MySqlClient.MySqlCommand
        Dim SQL_misc As String
        Dim DR_misc As MySql.Data.MySqlClient.MySqlDataReader
        Dim tgl As DateTime = New DateTime
        Dim msg As String = "0||||||||"
        Dim y As Integer
        ' Opens conn only if it is not already open, but always closes it at the end. A caller
        ' that opened conn itself gets it back closed.
        If conn.State <> ConnectionState.Open Then : conn.Open() : End If
        SQL_misc = "select *from cut_off_date_sales where year = @year and month = @month"
        DA_misc = New MySql.Data.MySqlClient.MySqlCommand(SQL_misc, conn)
        DA_misc.Parameters.AddWithValue("@year", TextBox3.Text)
        DA_misc.Parameters.AddWithValue("@month", bulan(ComboBox2.Text, "huruf"))
        DR_misc = DA_misc.ExecuteReader
        While DR_misc.Read = True
            ' msg is restarted as "1" on every row, so if several rows match the year and month,
            ' only the last row's values are returned.
            msg = "1"
            msg = msg & "|" & bulan(DR_misc.GetString("month"), "angka")
            ' The string column is assigned to a DateTime and converted implicitly, so an
            ' unparseable value throws here while the reader is still open.
            tgl = DR_misc.GetString("starting_date") : msg = msg & "|" & Format(tgl, "dd/MM/yyyy")
            tgl = DR_misc.GetString("ending_date") : msg = msg & "|" & Format(tgl, "dd/MM/yyyy")
            tgl = DR_misc.GetString("end_of_week1")
            If tgl.Year = 9998 Then : msg = msg & "|" : Else : msg = msg & "|" & Format(tgl, "dd/MM/yyyy") : End If
            tgl = DR_misc.GetString("end_of_week2")
            If tgl.Year = 9998 Then : msg = msg & "|" : Else : msg = msg & "|" & Format(tgl, "dd/MM/yyyy") : End If
            tgl = DR_misc.GetString("end_of_week3")
            If tgl.Year = 9998 Then : msg = msg & "|" : Else : msg = msg & "|" & Format(tgl, "dd/MM/yyyy") : End If
            tgl = DR_misc.GetString("end_of_week4")
            If tgl.Year = 9998 Then : msg = msg & "|" : Else : msg = msg & "|" & Format(tgl, "dd/MM/yyyy") : End If
            tgl = DR_misc.GetString("end_of_week5")
            If tgl.Year = 9998 Then : msg = msg & "|" : Else : msg = msg & "|" & Format(tgl, "dd/MM/yyyy") : End If

        End While
        DR_misc.Close()
        DA_misc.Dispose()
        conn.Close()
        Return msg
    End Function


    ''' <summary>
    ''' Returns the number of distinct product codes delivered between the two dates, followed
    ''' directly by the codes joined with "|". Three codes A, B and C give "3A|B|C", and no rows
    ''' give "0". conn must already be open, because this method neither opens nor closes it.
    ''' </summary>
    Public Function checking_product(starting_date As String, ending_date As String) As String
        Dim DA_misc As MySql.Data.MySqlClient.MySqlCommand
        Dim SQL_misc As String
        Dim DR_misc As MySql.Data.MySqlClient.MySqlDataReader
        Dim msg As String = ""
        Dim y As Integer
        Dim table_SO, table_SO_item, table_CN, table_CN_item As String
        ' "Backup" switches to the _backup tables. "Existing", or any other text, uses the live
        ' tables. Only the sales order tables are used in the query below.
        If ToolStripComboBox2.Text = "Existing" Then
            table_SO = "entry_actual_of_sales"
            table_SO_item = "entry_actual_of_sales_item"
            table_CN = "entry_credit_notes"
            table_CN_item = "entry_credit_notes_item"
        ElseIf ToolStripComboBox2.Text = "Backup" Then
            table_SO = "entry_actual_of_sales_backup"
            table_SO_item = "entry_actual_of_sales_item_backup"
            table_CN = "entry_credit_notes_backup"
            table_CN_item = "entry_credit_notes_item_backup"
        Else
            table_SO = "entry_actual_of_sales"
            table_SO_item = "entry_actual_of_sales_item"
            table_CN = "entry_credit_notes"
            table_CN_item = "entry_credit_notes_item"
        End If
        ' The dates go through toSQLDate, so both bounds are full timestamps and the range
        ' includes both ends.
        SQL_misc = "select distinct b.product_code from " & table_SO & " a, " & table_SO_item & " b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"
        DA_misc = New MySql.Data.MySqlClient.MySqlCommand(SQL_misc, conn)
        DR_misc = DA_misc.ExecuteReader
        y = 0
        While DR_misc.Read = True

            If msg = "" Then
                msg = DR_misc.GetString("product_code")
            Else
                msg = msg & "|" & DR_misc.GetString("product_code")
            End If
            y = y + 1
        End While
        DR_misc.Close()
        DA_misc.Dispose()
        Return y & msg
    End Function


    ''' <summary>
    ''' Runs the same table choice, query and "count then codes" result format as checking_product,
    ''' with the same need for conn to be open already.
    ''' </summary>
    Public Function checking_product_compound(starting_date As String, ending_date As String) As String
        Dim DA_misc As MySql.Data.MySqlClient.MySqlCommand
        Dim SQL_misc As String
        Dim DR_misc As MySql.Data.MySqlClient.MySqlDataReader
        Dim msg As String = ""
        Dim y As Integer
        Dim table_SO, table_SO_item, table_CN, table_CN_item As String
        If ToolStripComboBox2.Text = "Existing" Then
            table_SO = "entry_actual_of_sales"
            table_SO_item = "entry_actual_of_sales_item"
            table_CN = "entry_credit_notes"
            table_CN_item = "entry_credit_notes_item"
        ElseIf ToolStripComboBox2.Text = "Backup" Then
            table_SO = "entry_actual_of_sales_backup"
            table_SO_item = "entry_actual_of_sales_item_backup"
            table_CN = "entry_credit_notes_backup"
            table_CN_item = "entry_credit_notes_item_backup"
        Else
            table_SO = "entry_actual_of_sales"
            table_SO_item = "entry_actual_of_sales_item"
            table_CN = "entry_credit_notes"
            table_CN_item = "entry_credit_notes_item"
        End If
        SQL_misc = "select distinct b.product_code from " & table_SO & " a, " & table_SO_item & " b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"
        DA_misc = New MySql.Data.MySqlClient.MySqlCommand(SQL_misc, conn)
        DR_misc = DA_misc.ExecuteReader
        y = 0
        While DR_misc.Read = True

            If msg = "" Then
                msg = DR_misc.GetString("product_code")
            Else
                msg = msg & "|" & DR_misc.GetString("product_code")
            End If
            y = y + 1
        End While
        DR_misc.Close()
        DA_misc.Dispose()
        Return y & msg
    End Function


    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If e.KeyChar = "'" Then : Beep() : e.KeyChar = Chr(0) : End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox5 with an empty first entry followed by every nama_cabang, and always returns
    ''' True. conn.Open is called without a state check, so conn must be closed on entry.
    ''' </summary>
    Function cek_branc()
        Dim DA_branc As MySql.Data.MySqlClient.MySqlCommand
        Dim SQL_branc As String
        Dim DR_branc As MySql.Data.MySqlClient.MySqlDataReader
        Dim n_branc As Integer = 0
        conn.Open()
        SQL_branc = "select *from master_cabang"
        DA_branc = New MySql.Data.MySqlClient.MySqlCommand(SQL_branc, conn)
        ' The empty item is added first so the user can pick "no value".
        ' ComboBox5_SelectedIndexChanged then clears kode_branc for it.
        ComboBox5.Items.Clear() : DR_branc = DA_branc.ExecuteReader : ComboBox5.Items.Add("")
        While DR_branc.Read = True
            ComboBox5.Items.Add(DR_branc.GetString("nama_cabang"))
        End While
        DR_branc.Close()
        DA_branc.Dispose()
        conn.Close() : Return True
    End Function

    ''' <summary>
    ''' Turns the chosen ComboBox5 name into kode_branc. If several rows share the name, the last
    ''' one read wins. If none match, kode_branc keeps its previous value.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged

        Dim SQL As String
        Dim DR As MySqlDataReader
        If ComboBox5.Text = "" Then
            kode_branc = ""
        Else
            conn.Open()
            SQL = "select *from master_cabang where nama_cabang = @nama_cabang"
            Dim DA As New MySqlCommand(SQL, conn)
            DA.Parameters.AddWithValue("@nama_cabang", ComboBox5.Text)
            DR = DA.ExecuteReader
            While DR.Read = True
                kode_branc = DR.GetString("kode_cabang")
            End While
            DR.Close()
            DA.Dispose()
            conn.Close()
        End If

    End Sub

    ''' <summary>
    ''' "?" runs Button1_Click and is discarded, so it never shows up in the province text. Enter
    ''' moves focus to ComboBox7.
    ''' </summary>
    Private Sub ComboBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox8.KeyPress
        If e.KeyChar = "?"c Then
            Button1_Click(Nothing, Nothing) : e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then : ComboBox7.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Checks the typed province name. If it exists, ComboBox8.Tag gets its code, ComboBox7 is
    ''' reloaded, and the two lower levels are cleared. If it does not exist, the text is cleared
    ''' and all four combos are reset with Tag "0". An empty text returns at once and leaves
    ''' everything as it is.
    ''' </summary>
    Private Sub ComboBox8_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.LostFocus
        Dim SQL_pro As String
        Dim DR_pro As MySql.Data.MySqlClient.MySqlDataReader
        Dim DA_pro As MySql.Data.MySqlClient.MySqlCommand
        Dim Commandsql As String
        If ComboBox8.Text = "" Then
            Exit Sub
        End If
        Commandsql = "select count(*) from master_provinsi where nama_provinsi = '" & MySqlHelper.EscapeString(ComboBox8.Text) & "'"
        ' The count runs through execute_commandsql while conn is closed, and Val turns its result
        ' into a number. conn is opened only after that, because a second Open on an open
        ' connection throws.
        If Val(execute_commandsql(Commandsql, "count", "")) <> 0 Then
            conn.Open()
            SQL_pro = "select *from master_provinsi where nama_provinsi = @nama_provinsi limit 1"
            DA_pro = New MySql.Data.MySqlClient.MySqlCommand(SQL_pro, conn)
            DA_pro.Parameters.AddWithValue("@nama_provinsi", ComboBox8.Text)
            ' Tag is set to "0" before reading, so it falls back to "0" if the row disappears
            ' between the count and this query.
            DR_pro = DA_pro.ExecuteReader : ComboBox8.Tag = "0"
            While DR_pro.Read = True
                ComboBox8.Tag = DR_pro.GetString("kode_provinsi")

            End While
            DR_pro.Close()
            DA_pro.Dispose()
            conn.Close()
            ComboBox7.Items.Clear() : ComboBox7.Text = "" : ComboBox7.Tag = "0"
            ' The Tag code found above is the filter here. Stale kabupaten names are cleared
            ' first, so ComboBox7 is left empty when the province has none.
            Commandsql = "select count(*) from master_kabupaten where kode_provinsi = '" & ComboBox8.Tag & "'"
            If Val(execute_commandsql(Commandsql, "count", "")) <> 0 Then

                conn.Open()
                SQL_pro = "select *from master_kabupaten where kode_provinsi = '" & ComboBox8.Tag & "' order by nama_kabupaten asc"
                DA_pro = New MySql.Data.MySqlClient.MySqlCommand(SQL_pro, conn) : ComboBox7.Items.Clear()
                DR_pro = DA_pro.ExecuteReader
                While DR_pro.Read = True
                    ComboBox7.Items.Add(DR_pro.GetString("nama_kabupaten"))
                End While
                DR_pro.Close()
                DA_pro.Dispose()
                conn.Close()
            End If
            ' The lower levels are reset to Tag "0" because their codes belonged to the previous
            ' province.
            ComboBox6.Items.Clear() : ComboBox6.Text = "" : ComboBox6.Tag = "0"
            ComboBox4.Items.Clear() : ComboBox4.Text = "" : ComboBox4.Tag = "0"
        Else
            ComboBox8.Text = "" : ComboBox8.Tag = "0"
            ComboBox7.Items.Clear() : ComboBox7.Text = "" : ComboBox7.Tag = "0"
            ComboBox6.Items.Clear() : ComboBox6.Text = "" : ComboBox6.Tag = "0"
            ComboBox4.Items.Clear() : ComboBox4.Text = "" : ComboBox4.Tag = "0"
        End If
    End Sub

    ''' <summary>
    ''' This handler first runs ComboBox8_LostFocus, so ComboBox8.Tag holds the code of the selected
    ''' province before filtering.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        ' Each level's query below filters on the Tag values of the levels above it, in order from
        ' ComboBox8 to ComboBox7 to ComboBox6. Running them in a different order would filter with
        ' codes from the earlier selection.
        ComboBox8_LostFocus(Nothing, Nothing)
        Dim SQL_pro As String
        Dim Commandsql As String
        Dim DR_pro As MySql.Data.MySqlClient.MySqlDataReader
        Dim DA_pro As MySql.Data.MySqlClient.MySqlCommand
        ComboBox7.Text = "" : ComboBox7.Items.Clear()
        Commandsql = "select count(*) from master_kabupaten where kode_provinsi = '" & ComboBox8.Tag & "'"
        If Val(execute_commandsql(Commandsql, "count", "")) <> 0 Then

            conn.Open()
            SQL_pro = "select *from master_kabupaten where kode_provinsi = '" & ComboBox8.Tag & "' order by nama_kabupaten asc"
            DA_pro = New MySql.Data.MySqlClient.MySqlCommand(SQL_pro, conn)
            DR_pro = DA_pro.ExecuteReader
            While DR_pro.Read = True
                ComboBox7.Items.Add(DR_pro.GetString("nama_kabupaten"))
            End While
            ' ComboBox7.Tag is reset after loading its list, so the kecamatan query below uses
            ' that reset code until another handler sets it.
            ComboBox7.Tag = "0"
            DR_pro.Close()
            DA_pro.Dispose()
            conn.Close()
        End If
        ComboBox6.Items.Clear() : ComboBox6.Text = ""

        ' Each lower list is loaded only if its count is not zero, and each list was cleared
        ' first, so an empty result leaves the combo empty instead of showing old entries.
        Commandsql = "select count(*) from master_kecamatan where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "'"
        If Val(execute_commandsql(Commandsql, "count", "")) <> 0 Then

            conn.Open()
            SQL_pro = "select *from master_kecamatan where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' order by nama_kecamatan asc"
            DA_pro = New MySql.Data.MySqlClient.MySqlCommand(SQL_pro, conn)
            DR_pro = DA_pro.ExecuteReader
            While DR_pro.Read = True
                ComboBox6.Items.Add(DR_pro.GetString("nama_kecamatan"))
            End While
            DR_pro.Close()
            DA_pro.Dispose()
            conn.Close()
        End If

        ComboBox4.Items.Clear() : ComboBox4.Text = ""

        ' Filters on all three higher codes. ComboBox6.Tag is not changed in this handler, so it
        ' still holds whatever value ComboBox8_LostFocus left.
        Commandsql = "select count(*) from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "'"
        If Val(execute_commandsql(Commandsql, "count", "")) <> 0 Then

            conn.Open()
            SQL_pro = "select *from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "' order by nama_desa asc"
            DA_pro = New MySql.Data.MySqlClient.MySqlCommand(SQL_pro, conn)
            DR_pro = DA_pro.ExecuteReader
            While DR_pro.Read = True
                ComboBox4.Items.Add(DR_pro.GetString("nama_desa"))
            End While
            DR_pro.Close()
            DA_pro.Dispose()
            conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Converts a percentage into a pixel width of list_data.ListView1, truncated by Int. A width
    ''' of 801 with persen 33 gives 264.33, which becomes 264.
    ''' </summary>
    Function pengaturan1(ByVal persen As Integer) As Integer
        Return Int(list_data.ListView1.Width * persen / 100)
    End Function
End Class
