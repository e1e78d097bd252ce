' Sets up a form for demo-booker incentive and bonus schemes, backed by a MySQL database, and
' provides a general query helper for it. On load, each scheme table is counted first through
' execute_commandsql, and only non-empty tables are read on the shared conn to fill their combo
' boxes. The form then fills the sales list, sets the default years, checks user authorisation and
' writes a log entry. execute_commandsql picks one of four behaviours from jenis_query: fill
' ListView1, return a count, update the paging label and buttons, or just run the statement. It
' and the load code share conn and the paging values limit_awal, limit_akhir, interval and
' jumlah_record.
Imports MySql.Data.MySqlClient

Partial Public Class incentive_bonus_demo_booker_backup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reused for each row that execute_commandsql adds to ListView1 in "select" mode.
    ''' </summary>
    Dim item As ListViewItem

    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The paging window starts at offset 0 and spans one interval; the label stays at zero
        ' until a "navigasi" query recounts.
        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0 - 0 dari 0"

        ComboBox5.Items.Clear()
        Dim sql As String = "select count(*) from scheme_incentive_demo_booker "
        ' Val turns the helper's string back into a number; both a zero count and "fail" give 0,
        ' so empty or unreachable tables skip the read and never reach Items(0) on an empty list.
        If Not (Val(execute_commandsql(sql, "count", "")) = 0) Then

            ' execute_commandsql always closes conn before returning, so it must be reopened here
            ' before the reader runs.
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If

            ' DISTINCT keeps each scheme number to one entry even when the table holds many rows
            ' per scheme.
            sql = "select distinct(incentive_number) from scheme_incentive_demo_booker "
            Dim command As MySqlCommand
            command = New MySqlCommand(sql, conn)

            Dim reader As MySqlDataReader
            reader = command.ExecuteReader()

            While reader.Read()
                ComboBox5.Items.Add(reader.GetString("incentive_number"))
            End While

            reader.Close()
            command.Dispose()
            conn.Close()

            ' Preselects the first scheme number read; the count check above is what guards this
            ' index.
            ComboBox5.Text = ComboBox5.Items(0).ToString
        Else
            ComboBox5.Items.Clear()
        End If

        ComboBox6.Items.Clear()
        sql = "select count(*) from scheme_incentive_lain_demo_booker"
        If Not (Val(execute_commandsql(sql, "count", "")) = 0) Then

            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If

            sql = "select distinct(incentive_number) from scheme_incentive_lain_demo_booker"
            Dim command As MySqlCommand
            command = New MySqlCommand(sql, conn)

            Dim reader As MySqlDataReader
            reader = command.ExecuteReader()


            While reader.Read()
                ComboBox6.Items.Add(reader.GetString("incentive_number"))
            End While

            reader.Close()
            command.Dispose()
            conn.Close()

            ' Same count-then-read pattern as ComboBox5, applied to the other incentive table.
            ComboBox6.Text = ComboBox6.Items(0).ToString
        Else
            ComboBox6.Items.Clear()
        End If

        ComboBox7.Items.Clear()
        sql = "select count(*) from scheme_bonus_demo_booker "
        If Not (Val(execute_commandsql(sql, "count", "")) = 0) Then

            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If

            sql = "select distinct(bonus_number) from scheme_bonus_demo_booker "
            Dim command As MySqlCommand
            command = New MySqlCommand(sql, conn)

            Dim reader As MySqlDataReader
            reader = command.ExecuteReader()


            While reader.Read()
                ComboBox7.Items.Add(reader.GetString("bonus_number"))
            End While

            reader.Close()
            command.Dispose()
            conn.Close()

            ' ComboBox7 through ComboBox10 repeat the pattern for the monthly, quarterly, semester
            ' and yearly bonus tables, keyed by bonus_number.
            ComboBox7.Text = ComboBox7.Items(0).ToString
        Else
            ComboBox7.Items.Clear()
        End If

        ComboBox8.Items.Clear()
        sql = "select count(*) from scheme_bonus_triwulan_demo_booker "
        If Not (Val(execute_commandsql(sql, "count", "")) = 0) Then

            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If

            sql = "select distinct(bonus_number) from scheme_bonus_triwulan_demo_booker "
            Dim command As MySqlCommand
            command = New MySqlCommand(sql, conn)

            Dim reader As MySqlDataReader
            reader = command.ExecuteReader()

            While reader.Read()
                ComboBox8.Items.Add(reader.GetString("bonus_number"))
            End While

            reader.Close()
            command.Dispose()
            conn.Close()
            ComboBox8.Text = ComboBox8.Items(0).ToString
        Else
            ComboBox8.Items.Clear()
        End If

        ComboBox9.Items.Clear()
        sql = "select count(*) from scheme_bonus_semester_demo_booker "
        If Not (Val(execute_commandsql(sql, "count", "")) = 0) Then

            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If

            sql = "select distinct(bonus_number) from scheme_bonus_semester_demo_booker "
            Dim command As MySqlCommand
            command = New MySqlCommand(sql, conn)

            Dim reader As MySqlDataReader
            reader = command.ExecuteReader()

            While reader.Read()
                ComboBox9.Items.Add(reader.GetString("bonus_number"))
            End While

            reader.Close()
            command.Dispose()
            conn.Close()
            ComboBox9.Text = ComboBox9.Items(0).ToString
        Else
            ComboBox9.Items.Clear()
        End If

        ComboBox10.Items.Clear()
        sql = "select count(*) from scheme_bonus_year_demo_booker "
        If Not (Val(execute_commandsql(sql, "count", "")) = 0) Then

            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If

            sql = "select distinct(bonus_number) from scheme_bonus_year_demo_booker "
            Dim command As MySqlCommand
            command = New MySqlCommand(sql, conn)

            Dim reader As MySqlDataReader
            reader = command.ExecuteReader()

            While reader.Read()
                ComboBox10.Items.Add(reader.GetString("bonus_number"))
            End While

            reader.Close()
            command.Dispose()
            conn.Close()
            ComboBox10.Text = ComboBox10.Items(0).ToString
        Else
            ComboBox10.Items.Clear()
        End If

        ' i counts the rows read, so that only the first row's nama_db is copied into Label2.
        Dim i As Integer
        i = 1
        ComboBox1.Items.Clear()
        sql = "select count(*) from sales_db "
        If Not (Val(execute_commandsql(sql, "count", "")) = 0) Then

            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If

            sql = "select *from sales_db "
            Dim command As MySqlCommand
            command = New MySqlCommand(sql, conn)

            Dim reader As MySqlDataReader
            reader = command.ExecuteReader()

            ' "all" is added before any kode_db, so it sits at index 0 and becomes the default
            ' selection below.
            ComboBox1.Items.Add("all")
            While reader.Read()
                ComboBox1.Items.Add(reader.GetString("kode_db"))
                If i = 1 Then
                    Label2.Text = reader.GetString("nama_db")
                End If
                i += 1
            End While

            reader.Close()
            command.Dispose()
            conn.Close()
            ComboBox1.Text = ComboBox1.Items(0).ToString
        Else
            ComboBox1.Items.Clear()
        End If

        ' No count check guards these three; each must already hold at least one item, or Items(0)
        ' throws.
        ComboBox11.Text = ComboBox11.Items(0).ToString
        ComboBox12.Text = ComboBox12.Items(0).ToString
        ComboBox13.Text = ComboBox13.Items(0).ToString

        DataGrid_datafield()

        ' All three year boxes default to the current calendar year.
        TextBox2.Text = Year(Now)
        TextBox3.Text = Year(Now)
        TextBox4.Text = Year(Now)


        ' Authorisation runs only after every control is filled, and the open is logged last.
        Call autorisasi_user()
        Call logging("Open form incentive dan bonus promotor Demo Booker")
    End Sub
    ''' <summary>
    ''' Returns "done" for the select, navigasi and other modes, the count as a string in "count"
    ''' mode, or "fail" when konek_database returns False; nama_tabel is not read.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim sql_cmd As MySqlCommand
        Dim temp_header As String = ""
        Dim total_colom As Integer
        Dim temp_input_title As String = ""
        Dim sqlreader As MySqlDataReader
        Dim temp_status As String = ""
        ' Closing first lets every call start from a fresh open, whatever state an earlier caller
        ' left conn in.
        conn.Close()

        If konek_database() = True Then
            conn.Open()

            sql_cmd = New MySqlCommand(commandsql, conn)

            Select Case jenis_query
                Case "select"
                    ' The list is cleared first, so i matches each new item's index, starting at
                    ' 0.
                    ListView1.Items.Clear()
                    sqlreader = sql_cmd.ExecuteReader()
                    Dim i As Integer = 0
                    While sqlreader.Read()
                        ' The eight columns are added in a fixed order; the query must return
                        ' every one of these named columns.
                        item = ListView1.Items.Add(sqlreader.GetString("code_demo_booker"))
                        item.SubItems.Add(sqlreader.GetString("nama_demo_booker"))
                        item.SubItems.Add(sqlreader.GetString("incentive"))
                        item.SubItems.Add(sqlreader.GetString("incentive_lain"))
                        item.SubItems.Add(sqlreader.GetString("bonus"))
                        item.SubItems.Add(sqlreader.GetString("bonus_bulanan"))
                        item.SubItems.Add(sqlreader.GetString("bonus_semester"))
                        item.SubItems.Add(sqlreader.GetString("bonus_tahunan"))

                        item.Tag = (sqlreader.GetString("code_demo_booker"))
                        ' This sets the same Tag as the line above, through the index i.
                        ListView1.Items(i).Tag = (sqlreader.GetString("code_demo_booker"))

                        ' Alternates row shading, so even indexes (0, 2, ...) are light blue and
                        ' odd ones are white.
                        If i Mod 2 = 0 Then
                            ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(i).BackColor = Color.White
                        End If
                        i += 1
                    End While
                    sqlreader.Close()
                    sql_cmd.Dispose()


                    temp_status = "done"
                Case "count"
                    jumlah_record = sql_cmd.ExecuteScalar
                    ' Str puts a leading space before non-negative numbers (5 becomes " 5");
                    ' callers pass the result through Val, which ignores it.
                    temp_status = Str(jumlah_record)
                    sql_cmd.Dispose()
                Case "navigasi"
                    jumlah_record = sql_cmd.ExecuteScalar
                    ' When the count is at or below the start offset, the window lies past the
                    ' data and all four buttons are disabled; with 0 records and offset 0, the
                    ' label reads "0 - 0 dari 0".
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
                    sql_cmd.Dispose()

                    temp_status = "done"
                Case Else
                    ' For any other mode, the statement is run through a reader that is closed at
                    ' once, and any rows are discarded.
                    sqlreader = sql_cmd.ExecuteReader()
                    sqlreader.Close()
                    sql_cmd.Dispose()
                    temp_status = "done"
            End Select
            ' Both connections are closed, whichever mode ran.
            conn.Close()
            conn2.Close()
        Else
            ' The caller gets "fail" without any query having run.
            temp_status = "fail"
        End If
        Return temp_status
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Passes this form, the "db" argument and False to hitung_incentive_bonus, which does the
        ' calculation.
        hitung_incentive_bonus(Me, "db", False)
    End Sub
End Class
