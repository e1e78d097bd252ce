' Fills the incentive and bonus screen's selection lists on load and provides one shared helper
' for running SQL against the MySQL connection. The load handler runs a count query through
' execute_commandsql for each source table. It reads that table's distinct numbers into a combo
' box only when the count is non-zero. execute_commandsql closes the shared connection before and
' after every call, so callers that read directly must reopen it. Its mode string picks the
' behaviour: fill the list view, return a count, update paging controls, or just execute a
' statement.
Imports MySql.Data.MySqlClient

Partial Public Class incentive_bonus_2in1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Zero-based offset of the first record in the current page; the paging label shows it plus
    ''' one.
    ''' </summary>
    Private limit_awal As Integer
    ''' <summary>
    ''' Offset just past the current page, kept as limit_awal plus interval by the load handler;
    ''' paging compares the total against it.
    ''' </summary>
    Private limit_akhir As Integer
    ''' <summary>
    ''' Last total read by execute_commandsql in "count" or "navigasi" mode.
    ''' </summary>
    Private jumlah_record As Integer
    ''' <summary>
    ''' Page size used for the initial window and for the single-page check in paging.
    ''' </summary>
    Private interval As Integer = 100
    Private item As ListViewItem
    Private Item2 As ListViewItem

    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Start on the first page: offsets 0 to 100.
        limit_awal = 0
        limit_akhir = interval
        ' Placeholder shown until a "navigasi" call replaces it.
        ToolStripLabel1.Text = "0 - 0 dari 0"
        DateTimePicker1.Value = Now
        DateTimePicker1.Visible = True
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd/MM/yyyy"
        DateTimePicker2.Value = Now
        DateTimePicker2.Visible = True
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = "dd/MM/yyyy"
        ComboBox5.Items.Clear()
        Dim sqlstring As String
        sqlstring = "select count(*) from scheme_incentive_2in1 "
        ' execute_commandsql returns the count as text, or "fail" if no connection could be made;
        ' Val turns "fail" into 0, so a failed connection also leaves the list empty.
        If Val(execute_commandsql(sqlstring, "count", "")) <> 0 Then
            ' The count call just closed the shared connection, so it must be reopened before
            ' reading directly.
            If connect.conn.State = ConnectionState.Open Then
            Else
                connect.conn.Open()
            End If
            sqlstring = "select distinct(incentive_number) from scheme_incentive_2in1 "
            Dim sqlCommand As MySqlCommand
            Dim MyDataReader As MySqlDataReader
            sqlCommand = New MySqlCommand(sqlstring, connect.conn)
            MyDataReader = sqlCommand.ExecuteReader()
            Do While MyDataReader.Read()
                ComboBox5.Items.Add(MyDataReader.GetString("incentive_number"))
            Loop
            MyDataReader.Close()
            sqlCommand.Dispose()
            ' Close again so later execute_commandsql calls and other readers find the connection
            ' in a known state.
            connect.conn.Close()
            ' Default selection is the first distinct number; the count check above guarantees at
            ' least one item.
            ComboBox5.Text = ComboBox5.Items(0).ToString
        Else
            ComboBox5.Items.Clear()
        End If
        ComboBox6.Items.Clear()
        sqlstring = "select count(*) from scheme_incentive_lain_2in1"
        If Val(execute_commandsql(sqlstring, "count", "")) <> 0 Then
            If connect.conn.State = ConnectionState.Open Then
            Else
                connect.conn.Open()
            End If
            sqlstring = "select distinct(incentive_number) from scheme_incentive_lain_2in1"
            Dim sqlCommand As MySqlCommand
            Dim MyDataReader As MySqlDataReader
            sqlCommand = New MySqlCommand(sqlstring, connect.conn)
            MyDataReader = sqlCommand.ExecuteReader()
            Do While MyDataReader.Read()
                ComboBox6.Items.Add(MyDataReader.GetString("incentive_number"))
            Loop
            MyDataReader.Close()
            sqlCommand.Dispose()
            connect.conn.Close()
            ComboBox6.Text = ComboBox6.Items(0).ToString
        Else
            ComboBox6.Items.Clear()
        End If
        ComboBox7.Items.Clear()
        sqlstring = "select count(*) from scheme_bonus_2in1 "
        If Val(execute_commandsql(sqlstring, "count", "")) <> 0 Then
            If connect.conn.State = ConnectionState.Open Then
            Else
                connect.conn.Open()
            End If
            sqlstring = "select distinct(bonus_number) from scheme_bonus_2in1 "
            Dim sqlCommand As MySqlCommand
            Dim MyDataReader As MySqlDataReader
            sqlCommand = New MySqlCommand(sqlstring, connect.conn)
            MyDataReader = sqlCommand.ExecuteReader()
            Do While MyDataReader.Read()
                ComboBox7.Items.Add(MyDataReader.GetString("bonus_number"))
            Loop
            MyDataReader.Close()
            sqlCommand.Dispose()
            connect.conn.Close()
            ComboBox7.Text = ComboBox7.Items(0).ToString
        Else
            ComboBox7.Items.Clear()
        End If
        ComboBox9.Items.Clear()
        sqlstring = "select count(*) from scheme_bonus_semester_2in1 "
        If Val(execute_commandsql(sqlstring, "count", "")) <> 0 Then
            If connect.conn.State = ConnectionState.Open Then
            Else
                connect.conn.Open()
            End If
            sqlstring = "select distinct(bonus_number) from scheme_bonus_semester_2in1 "
            Dim sqlCommand As MySqlCommand
            Dim MyDataReader As MySqlDataReader
            sqlCommand = New MySqlCommand(sqlstring, connect.conn)
            MyDataReader = sqlCommand.ExecuteReader()
            Do While MyDataReader.Read()
                ComboBox9.Items.Add(MyDataReader.GetString("bonus_number"))
            Loop
            MyDataReader.Close()
            sqlCommand.Dispose()
            connect.conn.Close()
            ComboBox9.Text = ComboBox9.Items(0).ToString
        Else
            ComboBox9.Items.Clear()
        End If
        ComboBox10.Items.Clear()
        sqlstring = "select count(*) from scheme_bonus_year_2in1 "
        If Val(execute_commandsql(sqlstring, "count", "")) <> 0 Then
            If connect.conn.State = ConnectionState.Open Then
            Else
                connect.conn.Open()
            End If
            sqlstring = "select distinct(bonus_number) from scheme_bonus_year_2in1 "
            Dim sqlCommand As MySqlCommand
            Dim MyDataReader As MySqlDataReader
            sqlCommand = New MySqlCommand(sqlstring, connect.conn)
            MyDataReader = sqlCommand.ExecuteReader()
            Do While MyDataReader.Read()
                ComboBox10.Items.Add(MyDataReader.GetString("bonus_number"))
            Loop
            MyDataReader.Close()
            sqlCommand.Dispose()
            connect.conn.Close()
            ComboBox10.Text = ComboBox10.Items(0).ToString
        Else
            ComboBox10.Items.Clear()
        End If
        ' This flag is never changed, so the name label is set on every row and ends up showing
        ' the name from the last row read.
        Dim combo_twoinone As Byte = 1
        ComboBox1.Items.Clear()
        sqlstring = "select count(*) from sales_twoinone "
        If Val(execute_commandsql(sqlstring, "count", "")) <> 0 Then
            If connect.conn.State = ConnectionState.Open Then
            Else
                connect.conn.Open()
            End If
            sqlstring = "select *from sales_twoinone order by kode_twoinone"
            Dim sqlCommand As MySqlCommand
            Dim MyDataReader As MySqlDataReader
            sqlCommand = New MySqlCommand(sqlstring, connect.conn)
            MyDataReader = sqlCommand.ExecuteReader()

            ' "all" is inserted first, so the default selection at Items(0) is "all" rather than a
            ' single code.
            ComboBox1.Items.Add("all")
            Do While MyDataReader.Read()
                ComboBox1.Items.Add(MyDataReader.GetString("kode_twoinone"))
                If combo_twoinone = 1 Then
                    Label2.Text = MyDataReader.GetString("nama_twoinone")
                End If
            Loop
            MyDataReader.Close()
            sqlCommand.Dispose()
            connect.conn.Close()
            ComboBox1.Text = ComboBox1.Items(0).ToString
        Else
            ComboBox1.Items.Clear()
        End If

        ' These four lists are not filled here; each must already hold at least one item, or
        ' Items(0) throws ArgumentOutOfRangeException.
        ComboBox11.Text = ComboBox11.Items(0).ToString
        ComboBox12.Text = ComboBox12.Items(0).ToString
        ComboBox13.Text = ComboBox13.Items(0).ToString
        ComboBox14.Text = ComboBox14.Items(0).ToString
        DataGrid_datafield()
        ' The year boxes default to the current year as text.
        TextBox2.Text = Year(Now)
        TextBox3.Text = Year(Now)
        TextBox4.Text = Year(Now)
        TextBox5.Text = Year(Now)
        autorisasi_user()
        logging("Open form incentive dan bonus promotor 2 in 1")
    End Sub
    ''' <summary>
    ''' Runs commandsql and returns "done", the count as text in "count" mode, or "fail" when
    ''' konek_database returns False. nama_tabel is not read.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim sqlcari As String = ""
        Dim i As Integer
        Dim idhapus As String = ""
        Dim MyDataReader As MySqlDataReader
        Dim sqlCommand As MySqlCommand
        Dim hasil As String = ""
        ' Closing first ensures the Open below does not fail on an already-open connection left by
        ' a caller.
        connect.conn.Close()
        If konek_database() = True Then
            connect.conn.Open()
            sqlCommand = New MySqlCommand(commandsql, connect.conn)
            Select Case jenis_query
                Case "select"
                    ' "select" mode expects a result with code_2in1, nama_2in1 and the six amount
                    ' columns, and replaces the list view's contents with one row per record.
                    ListView1.Items.Clear()
                    MyDataReader = sqlCommand.ExecuteReader()
                    i = 0
                    Do While MyDataReader.Read()
                        item = ListView1.Items.Add(MyDataReader.GetString("code_2in1"))

                        item.SubItems.Add(MyDataReader.GetString("nama_2in1"))
                        item.SubItems.Add(MyDataReader.GetString("incentive"))
                        item.SubItems.Add(MyDataReader.GetString("incentive_lain"))
                        item.SubItems.Add(MyDataReader.GetString("bonus"))
                        item.SubItems.Add(MyDataReader.GetString("bonus_bulanan"))
                        item.SubItems.Add(MyDataReader.GetString("bonus_semester"))
                        item.SubItems.Add(MyDataReader.GetString("bonus_tahunan"))

                        item.Tag = MyDataReader.GetString("code_2in1")
                        ' Same value as item.Tag; i tracks the row index because the list was
                        ' cleared above.
                        ListView1.Items(i).Tag = MyDataReader.GetString("code_2in1")
                        ' Striping by index: rows 0, 2, 4 get the light blue background and rows
                        ' 1, 3, 5 stay white.
                        If i Mod 2 = 0 Then
                            ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)

                        Else
                            ListView1.Items(i).BackColor = Color.White

                        End If
                        i = i + 1
                    Loop
                    MyDataReader.Close()
                    sqlCommand.Dispose()
                    hasil = "done"
                Case "count"
                    ' The scalar result is converted implicitly to Integer.
                    jumlah_record = sqlCommand.ExecuteScalar()
                    ' Str adds a leading space for non-negative numbers, e.g. 5 becomes " 5"; Val
                    ' in the caller ignores it.
                    hasil = Str(jumlah_record)
                    sqlCommand.Dispose()
                ' "navigasi" expects a count query and sets the range label and the first,
                ' previous, next and last buttons from the total and the current window.
                Case "navigasi"
                    jumlah_record = sqlCommand.ExecuteScalar()
                    ' Offset at or past the total, e.g. an empty table gives "0 - 0 dari 0" with
                    ' all buttons off.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel1.Text = CStr(jumlah_record) & " - " & CStr(jumlah_record) & " dari " & CStr(jumlah_record)
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record <= interval Then
                        ToolStripLabel1.Text = CStr(limit_awal + 1) & " - " & CStr(jumlah_record) & " dari " & CStr(jumlah_record)
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
                        ToolStripLabel1.Text = CStr(limit_awal + 1) & " - " & CStr(jumlah_record) & " dari " & CStr(jumlah_record)
                        If limit_awal = 0 Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        ElseIf jumlah_record = limit_akhir Then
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
                    ElseIf jumlah_record > limit_akhir Then
                        ToolStripLabel1.Text = CStr(limit_awal + 1) & " - " & CStr(limit_akhir) & " dari " & CStr(jumlah_record)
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
                    sqlCommand.Dispose()
                    hasil = "done"
                ' Any other mode executes the statement, for example an insert or update,
                ' discarding any rows, and reports "done".
                Case Else
                    MyDataReader = sqlCommand.ExecuteReader()
                    MyDataReader.Close()
                    sqlCommand.Dispose()
                    hasil = "done"
            End Select
            ''penutup  koneksi database
            connect.conn.Close()
            ' The second shared connection is also closed on every successful call, even though
            ' this method does not use it.
            connect.conn2.Close()
        Else
            ' No statement runs when the connection check fails.
            hasil = "fail"
        End If
        Return hasil
    End Function
End Class
