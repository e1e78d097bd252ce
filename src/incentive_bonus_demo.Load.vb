' Fills the form's scheme and product-director selectors from MySQL, sets up the date pickers and
' year boxes, then runs user authorisation and writes a log entry. Each selector block first asks
' execute_commandsql for a row count and reads distinct values only when the count is non-zero.
' execute_commandsql is the shared query helper: it reconnects through konek_database and then, by
' query kind, fills ListView1, returns a count, or updates the paging label and buttons. The
' helper closes conn when it finishes, so each block reopens conn before reading. The paging
' fields and jumlah_record are shared between Load and the helper.
Imports MySql.Data.MySqlClient
Partial Public Class incentive_bonus_demo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' limit_awal and limit_akhir bound the current page window of records, zero-based at the start
    ''' and exclusive at the end, e.g. 100 and 200 for the second page.
    ''' </summary>
    Dim limit_awal As Integer
    Dim limit_akhir As Integer
    ''' <summary>
    ''' Last count produced by execute_commandsql in its "count" or "navigasi" mode; both Load and
    ''' the paging logic read it.
    ''' </summary>
    Dim jumlah_record As Integer
    ''' <summary>
    ''' Page size; limit_akhir starts at this value, and navigasi compares the total against it.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Row most recently added to ListView1 in "select" mode.
    ''' </summary>
    Dim item As ListViewItem

    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The first page window is 0 to interval, i.e. 0 to 100.
        limit_awal = 0
        limit_akhir = interval

        ' Placeholder text stays until a "navigasi" query rewrites it.
        ToolStripLabel1.Text = "0 - 0 dari 0"

        DateTimePicker1.Value = Now
        DateTimePicker1.Visible = True
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd/MM/yyyy"

        DateTimePicker2.Value = Now
        DateTimePicker2.Visible = True
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = "dd/MM/yyyy"

        Dim command_sql, command_tabel As String
        Dim reader As MySqlDataReader
        Dim command As MySqlCommand

        'incentive
        ComboBox5.Items.Clear()
        command_sql = "select count(*) from scheme_incentive_demo "
        ' Val parses the string from execute_commandsql, which Str pads with a leading space (e.g.
        ' " 12"). If the helper cannot connect it returns "fail", Val gives 0, and the combo box
        ' stays empty.
        If (Val(execute_commandsql(command_sql, "count", "")) <> 0) Then

            ' execute_commandsql closed conn on its way out, so it must be opened again here
            ' before the reader runs.
            If (conn.State <> ConnectionState.Open) Then
                conn.Open()
            End If

            command_tabel = "select distinct(incentive_number) from scheme_incentive_demo "
            command = New MySqlCommand(command_tabel, conn)
            reader = command.ExecuteReader

            While reader.Read
                ComboBox5.Items.Add(reader.GetString("incentive_number"))
            End While
            reader.Close()
            command.Dispose()
            conn.Close()

            If ComboBox5.Items.Count <> 0 Then
                ' Shows the first distinct number as the default choice; the Count check keeps
                ' Item(0) from throwing on an empty list.
                ComboBox5.Text = ComboBox5.Items.Item(0).ToString
            End If
        Else
            ComboBox5.Items.Clear()
        End If

        'incentive lain
        ComboBox6.Items.Clear()
        command_sql = "select count(*) from scheme_incentive_lain_demo"
        If (Val(execute_commandsql(command_sql, "count", "")) <> 0) Then

            If (conn.State <> ConnectionState.Open) Then
                conn.Open()
            End If

            command_tabel = "select distinct(incentive_number) from scheme_incentive_lain_demo"
            command = New MySqlCommand(command_tabel, conn)
            reader = command.ExecuteReader

            While reader.Read
                ComboBox6.Items.Add(reader.GetString("incentive_number"))
            End While
            reader.Close()
            command.Dispose()
            conn.Close()

            If ComboBox6.Items.Count <> 0 Then
                ComboBox6.Text = ComboBox6.Items.Item(0).ToString
            End If
        Else
            ComboBox6.Items.Clear()
        End If

        'bonus
        ComboBox7.Items.Clear()
        command_sql = "select count(*) from scheme_bonus_demo "
        If (Val(execute_commandsql(command_sql, "count", "")) <> 0) Then

            If (conn.State <> ConnectionState.Open) Then
                conn.Open()
            End If

            command_tabel = "select distinct(bonus_number) from scheme_bonus_demo "
            command = New MySqlCommand(command_tabel, conn)
            reader = command.ExecuteReader

            While reader.Read
                ComboBox7.Items.Add(reader.GetString("bonus_number"))
            End While
            reader.Close()
            command.Dispose()
            conn.Close()

            If ComboBox7.Items.Count <> 0 Then
                ComboBox7.Text = ComboBox7.Items.Item(0).ToString
            End If
        Else
            ComboBox7.Items.Clear()
        End If

        'bonus triwulan
        ComboBox8.Items.Clear()
        command_sql = "select count(*) from scheme_bonus_triwulan_demo "
        If (Val(execute_commandsql(command_sql, "count", "")) <> 0) Then

            If (conn.State <> ConnectionState.Open) Then
                conn.Open()
            End If

            command_tabel = "select distinct(bonus_number) from scheme_bonus_triwulan_demo "
            command = New MySqlCommand(command_tabel, conn)
            reader = command.ExecuteReader

            While reader.Read
                ComboBox8.Items.Add(reader.GetString("bonus_number"))
            End While
            reader.Close()
            command.Dispose()
            conn.Close()

            If ComboBox8.Items.Count <> 0 Then
                ComboBox8.Text = ComboBox8.Items.Item(0).ToString
            End If
        Else
            ComboBox8.Items.Clear()
        End If

        'bonus semester
        ComboBox9.Items.Clear()
        command_sql = "select count(*) from scheme_bonus_semester_demo "
        If (Val(execute_commandsql(command_sql, "count", "")) <> 0) Then

            If (conn.State <> ConnectionState.Open) Then
                conn.Open()
            End If

            command_tabel = "select distinct(bonus_number) from scheme_bonus_semester_demo "
            command = New MySqlCommand(command_tabel, conn)
            reader = command.ExecuteReader

            While reader.Read
                ComboBox9.Items.Add(reader.GetString("bonus_number"))
            End While
            reader.Close()
            command.Dispose()
            conn.Close()

            If ComboBox9.Items.Count <> 0 Then
                ComboBox9.Text = ComboBox9.Items.Item(0).ToString
            End If
        Else
            ComboBox9.Items.Clear()
        End If

        'bonus tahunan
        ComboBox10.Items.Clear()
        command_sql = "select count(*) from scheme_bonus_year_demo "
        If (Val(execute_commandsql(command_sql, "count", "")) <> 0) Then

            If (conn.State <> ConnectionState.Open) Then
                conn.Open()
            End If

            command_tabel = "select distinct(bonus_number) from scheme_bonus_year_demo "
            command = New MySqlCommand(command_tabel, conn)
            reader = command.ExecuteReader

            While reader.Read
                ComboBox10.Items.Add(reader.GetString("bonus_number"))
            End While
            reader.Close()
            command.Dispose()
            conn.Close()

            If ComboBox10.Items.Count <> 0 Then
                ComboBox10.Text = ComboBox10.Items.Item(0).ToString
            End If
        Else
            ComboBox10.Items.Clear()
        End If

        ' Flag that stays 1 until the first sales_pd row is read, so Label2 gets the nama_pd of
        ' the lowest kode_pd only.
        Dim i As Byte = 1
        'product directer
        ComboBox1.Items.Clear()
        command_sql = "select count(*) from sales_pd "
        If (Val(execute_commandsql(command_sql, "count", "")) <> 0) Then

            If (conn.State <> ConnectionState.Open) Then
                conn.Open()
            End If

            command_tabel = "select *from sales_pd order by kode_pd"
            command = New MySqlCommand(command_tabel, conn)
            reader = command.ExecuteReader
            ComboBox1.Items.Add("all")
            While reader.Read
                ComboBox1.Items.Add(reader.GetString("kode_pd"))
                If (i = 1) Then
                    Label2.Text = reader.GetString("nama_pd")
                    i = 0
                End If
            End While
            reader.Close()
            command.Dispose()
            conn.Close()

            If ComboBox1.Items.Count <> 0 Then
                ComboBox1.Text = ComboBox1.Items.Item(0).ToString
            End If
        Else
            ComboBox1.Items.Clear()
        End If

        ' These three combo boxes are not filled here, so they need design-time items; Item(0)
        ' throws on an empty list.
        ComboBox11.Text = ComboBox11.Items.Item(0).ToString
        ComboBox12.Text = ComboBox12.Items.Item(0).ToString
        ComboBox13.Text = ComboBox13.Items.Item(0).ToString

        ' Year returns an Integer, which is converted implicitly to text for the three year boxes.
        TextBox2.Text = Year(Now)
        TextBox3.Text = Year(Now)
        TextBox4.Text = Year(Now)

        ' Runs after every control is filled, so authorisation sees the populated form.
        autorisasi_user()
        logging("Open form incentive dan bonus promotor demo booker")
    End Sub

    ''' <summary>
    ''' Runs commandsql on a fresh connection and returns "done", the count as a string, or "fail"
    ''' when konek_database reports no connection. jenis_query picks the mode: "select" fills
    ''' ListView1, "count" returns a scalar, "navigasi" updates paging controls, and anything else
    ''' just executes the statement.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim hitung As String = ""
        Dim row As Integer = 0
        Dim last As String = ""
        Dim konek As Boolean
        Dim reader As MySqlDataReader
        Dim data As String = ""
        ' Closing first keeps the Open call below from failing on a connection a caller left open.
        conn.Close()
        Dim command As MySqlCommand

        konek = konek_database()

        If (konek = True) Then
            conn.Open() 'Open connection to database
            'Setup command to execute
            command = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ' The result set must contain code_pd, nama_pd and the seven incentive and
                    ' bonus columns; GetString throws on a missing column.
                    ListView1.Items.Clear()
                    reader = command.ExecuteReader

                    While reader.Read
                        item = ListView1.Items.Add(reader.GetString("code_pd"))
                        item.SubItems.Add(reader.GetString("nama_pd"))
                        item.SubItems.Add(reader.GetString("incentive"))
                        item.SubItems.Add(reader.GetString("incentive_lain"))
                        item.SubItems.Add(reader.GetString("bonus"))
                        item.SubItems.Add(reader.GetString("bonus_bulanan"))
                        item.SubItems.Add(reader.GetString("bonus_triwulan"))
                        item.SubItems.Add(reader.GetString("bonus_semester"))
                        item.SubItems.Add(reader.GetString("bonus_tahunan"))

                        ' The list was just cleared and row counts up from 0, so
                        ' ListView1.Items(row) is the same row as item and gets the same Tag.
                        item.Tag = reader.GetString("code_pd")
                        ListView1.Items(row).Tag = reader.GetString("code_pd")
                        ' Stripes the rows by index: row 0 is light blue, row 1 white, row 2 light
                        ' blue again.
                        If ((row Mod 2) = 0) Then
                            ListView1.Items(row).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(row).BackColor = Color.White
                        End If
                        row = row + 1
                    End While
                    reader.Close()
                    command.Dispose()
                    data = "done"
                Case "count"
                    ' The scalar is converted to Integer and kept in jumlah_record; Str then
                    ' returns it with a leading space, e.g. 42 becomes " 42".
                    jumlah_record = command.ExecuteScalar()
                    data = Str(jumlah_record)
                    command.Dispose()
                ' commandsql should return a total count, which the branches below compare with
                ' the page window. With window 100–200: a total of 250 shows "101 - 200 dari 250"
                ' with all buttons on. A total of 150 shows "101 - 150 dari 150", enabling first
                ' and previous only. A total of 80 with window 0–100 shows "1 - 80 dari 80" with
                ' all buttons off.
                Case "navigasi"
                    jumlah_record = command.ExecuteScalar()
                    ' The total is at or below the window start, e.g. 100 records with the window
                    ' starting at 100. The label repeats the total three times and all buttons are
                    ' disabled.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel1.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record <= interval Then
                        ToolStripLabel1.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
                        ToolStripLabel1.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
                        If limit_awal = 0 Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        Else
                            If jumlah_record = limit_akhir Then
                                first1.Enabled = True
                                previous1.Enabled = True
                                next1.Enabled = False
                                last1.Enabled = False
                            Else
                                first1.Enabled = True
                                previous1.Enabled = True
                                next1.Enabled = False
                                last1.Enabled = False
                            End If
                        End If
                    ElseIf jumlah_record > limit_akhir Then
                        ToolStripLabel1.Text = limit_awal + 1 & " - " & limit_akhir & " dari " & jumlah_record
                        If limit_awal = 0 Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        ElseIf jumlah_record = limit_akhir Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        Else
                            first1.Enabled = True
                            previous1.Enabled = True
                            next1.Enabled = True
                            last1.Enabled = True
                        End If
                    End If
                    command.Dispose()
                    data = "done"
                Case Else
                    ' For statements without a result set; the reader is opened only to run the
                    ' command and is closed at once.
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()
                    data = "done"
            End Select
            ' Both connections are closed so the next caller starts from a closed state; Load's
            ' blocks depend on this when they reopen conn.
            conn.Close()
            conn2.Close()
        Else
            data = "fail"
        End If
        Return data
    End Function
End Class
