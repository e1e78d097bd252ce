' Fills the filter and paging controls of the incentive and bonus form when it opens, and provides
' one helper that runs every SQL statement the form issues. For each scheme table, the Load
' handler first asks execute_commandsql for a row count. Only if that count is non-zero does it
' open the shared conn and read distinct numbers into the matching ComboBox. execute_commandsql
' always closes conn before it starts and again when it finishes, so callers reopen conn
' themselves. The form fields jumlah_record, limit_awal, limit_akhir and interval connect the
' "count" and "navigasi" query types to the ToolStripLabel1 text and the first1, previous1, next1
' and last1 buttons.
Imports MySql.Data.MySqlClient
Partial Public Class incentive_bonus_demo_booker
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' limit_awal and limit_akhir hold the current paging window; Load sets them to 0 and interval,
    ''' giving rows 0 to 100.
    ''' </summary>
    Dim limit_awal As Integer
    Dim limit_akhir As Integer
    ''' <summary>
    ''' Written by the "count" and "navigasi" cases of execute_commandsql, so it holds whichever
    ''' count ran last.
    ''' </summary>
    Dim jumlah_record As Integer
    Dim interval As Integer = 100
    ''' <summary>
    ''' Shared by every "select" call; it points at the row most recently added to ListView1.
    ''' </summary>
    Dim item As ListViewItem

    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts paging at the first window and sets the label for an empty result, before any
        ' navigasi query has run.
        limit_awal = 0
        limit_akhir = interval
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
        Dim query As String
        query = "select count(*) from scheme_incentive_demo_booker "
        ' execute_commandsql returns Str(count), such as " 5" for five rows; Val ignores the
        ' leading space and gives 5. A connection failure returns "fail", and Val of that is 0, so
        ' it takes the same branch as an empty table.
        If Val(execute_commandsql(query, "count", "")) <> 0 Then
            ' execute_commandsql closed conn before returning, so conn is normally closed here and
            ' is opened again.
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If
            Dim commandsql = "select distinct(incentive_number) from scheme_incentive_demo_booker "
            Dim cmd As New MySqlCommand(commandsql, conn)
            Dim myReader As MySqlDataReader = cmd.ExecuteReader()
            While (myReader.Read())
                ComboBox5.Items.Add(myReader.GetString("incentive_number"))
            End While
            myReader.Close()
            cmd.Dispose()
            conn.Close()
            ' Nothing for an Integer is 0, so this checks that at least one item was read; the box
            ' then shows the first number returned.
            If ComboBox5.Items.Count <> Nothing Then
                ComboBox5.Text = ComboBox5.Items(0).ToString

            End If

        Else

            ' Reached when the table is empty or the connection failed; the box stays empty with
            ' no default text.
            ComboBox5.Items.Clear()


        End If
        ComboBox6.Items.Clear()
        query = "select count(*) from scheme_incentive_lain_demo_booker"
        ' Follows the same count-then-read pattern as ComboBox5, this time for the other-incentive
        ' table.
        If Val(execute_commandsql(query, "count", "")) <> 0 Then
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If
            Dim commandsql = "select distinct(incentive_number) from scheme_incentive_lain_demo_booker"
            Dim cmd As New MySqlCommand(commandsql, conn)
            Dim myReader As MySqlDataReader = cmd.ExecuteReader()
            While (myReader.Read())
                ComboBox6.Items.Add(myReader.GetString("incentive_number"))
            End While
            myReader.Close()
            cmd.Dispose()
            conn.Close()
            If ComboBox6.Items.Count <> Nothing Then
                ComboBox6.Text = ComboBox6.Items(0).ToString

            End If
        Else

            ComboBox6.Items.Clear()


        End If
        ComboBox7.Items.Clear()
        query = "select count(*) from scheme_bonus_demo_booker "
        ' The bonus tables use the column bonus_number instead of incentive_number; the steps are
        ' otherwise the same.
        If Val(execute_commandsql(query, "count", "")) <> 0 Then
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If
            Dim commandsql = "select distinct(bonus_number) from scheme_bonus_demo_booker "
            Dim cmd As New MySqlCommand(commandsql, conn)
            Dim myReader As MySqlDataReader = cmd.ExecuteReader()

            While (myReader.Read())
                ComboBox7.Items.Add(myReader.GetString("bonus_number"))
            End While
            myReader.Close()
            cmd.Dispose()
            conn.Close()
            If ComboBox7.Items.Count <> Nothing Then
                ComboBox7.Text = ComboBox7.Items(0).ToString

            End If

        Else

            ComboBox7.Items.Clear()

        End If
        ComboBox8.Items.Clear()
        query = "select count(*) from scheme_bonus_triwulan_demo_booker "
        ' Same pattern for the triwulan bonus table, filling ComboBox8.
        If Val(execute_commandsql(query, "count", "")) <> 0 Then
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If
            Dim commandsql = "select distinct(bonus_number) from scheme_bonus_triwulan_demo_booker "
            Dim cmd As New MySqlCommand(commandsql, conn)
            Dim myReader As MySqlDataReader = cmd.ExecuteReader()

            While (myReader.Read())
                ComboBox8.Items.Add(myReader.GetString("bonus_number"))
            End While
            myReader.Close()
            cmd.Dispose()
            conn.Close()
            If ComboBox8.Items.Count <> Nothing Then
                ComboBox8.Text = ComboBox8.Items(0).ToString

            End If
        Else

            ComboBox8.Items.Clear()


        End If
        ComboBox9.Items.Clear()
        query = "select count(*) from scheme_bonus_semester_demo_booker "
        ' Same pattern for the semester bonus table, filling ComboBox9.
        If Val(execute_commandsql(query, "count", "")) <> 0 Then
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If
            Dim commandsql = "select distinct(bonus_number) from scheme_bonus_semester_demo_booker "
            Dim cmd As New MySqlCommand(commandsql, conn)
            Dim myReader As MySqlDataReader = cmd.ExecuteReader()

            While (myReader.Read())
                ComboBox9.Items.Add(myReader.GetString("bonus_number"))
            End While
            myReader.Close()
            cmd.Dispose()
            conn.Close()
            If ComboBox9.Items.Count <> Nothing Then
                ComboBox9.Text = ComboBox9.Items(0).ToString

            End If
        Else

            ComboBox9.Items.Clear()


        End If
        ComboBox10.Items.Clear()
        query = "select count(*) from scheme_bonus_year_demo_booker "
        ' Same pattern for the yearly bonus table, filling ComboBox10.
        If Val(execute_commandsql(query, "count", "")) <> 0 Then
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If
            Dim commandsql = "select distinct(bonus_number) from scheme_bonus_year_demo_booker "
            Dim cmd As New MySqlCommand(commandsql, conn)
            Dim myReader As MySqlDataReader = cmd.ExecuteReader()

            While (myReader.Read())
                ComboBox10.Items.Add(myReader.GetString("bonus_number"))
            End While
            myReader.Close()
            cmd.Dispose()
            conn.Close()
            If ComboBox10.Items.Count <> Nothing Then
                ComboBox10.Text = ComboBox10.Items(0).ToString

            End If
        Else


            ComboBox10.Items.Clear()

        End If

        ' k is a one-shot flag. It lets only the first row read, the lowest kode_db under the
        ' ORDER BY, set Label2.
        Dim k As Byte
        k = 1
        ComboBox1.Items.Clear()
        query = "select count(*) from sales_db"
        If Val(execute_commandsql(query, "count", "")) <> 0 Then

            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If
            Dim commandsql = "select *from sales_db order by kode_db"
            Dim cmd As New MySqlCommand(commandsql, conn)
            Dim myReader As MySqlDataReader = cmd.ExecuteReader()
            ' "all" goes in before any codes, so Items(0) is always "all" and becomes the default
            ' selection below, not the first code.
            ComboBox1.Items.Add("all")
            While (myReader.Read())
                ComboBox1.Items.Add(myReader.GetString("kode_db"))
                If k = 1 Then
                    Label2.Text = myReader.GetString("nama_db")
                    k = 0
                End If

            End While
            myReader.Close()
            cmd.Dispose()
            conn.Close()

            If ComboBox1.Items.Count <> Nothing Then
                ComboBox1.Text = ComboBox1.Items(0).ToString

            End If
        Else

            ComboBox1.Items.Clear()

        End If

        ' These three boxes are not filled in this method; each one takes the first item its list
        ' already holds.
        ComboBox11.Text = ComboBox11.Items(0).ToString
        ComboBox12.Text = ComboBox12.Items(0).ToString
        ComboBox13.Text = ComboBox13.Items(0).ToString


        ' The three year text boxes all start at the current year taken from the system clock.
        TextBox2.Text = Year(Now())
        TextBox3.Text = Year(Now())
        TextBox4.Text = Year(Now())

        ' Runs after every control has its default, and the open is logged last.
        autorisasi_user()
        logging("Open form incentive dan bonus promotor demo booker")
    End Sub
    ''' <summary>
    ''' Runs commandsql on a fresh connection and returns "done" for select, navigasi and other
    ''' statements, Str(count) for "count", or "fail" when konek_database returns False. jenis_query
    ''' chooses how the result is used. "select" fills ListView1, "count" and "navigasi" read a
    ''' scalar into jumlah_record, and any other value runs the statement and discards its reader.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim sql_cmd As MySqlCommand

        Dim i As Integer
        Dim j As String = ""
        Dim sqlreader As MySqlDataReader
        Dim hasil_exc As String = ""
        ' Closing first means a connection left open by a caller does not block the Open below.
        conn.Close()

        If konek_database() = True Then
            conn.Open()
            sql_cmd = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ' Rows are rebuilt from scratch, so i matches each new item's index in
                    ' ListView1.
                    ListView1.Items.Clear()
                    sqlreader = sql_cmd.ExecuteReader
                    i = 0
                    While (sqlreader.Read())
                        ' The result set must supply code_db, nama_db and the seven incentive and
                        ' bonus columns, in the same order as the ListView1 columns.
                        item = ListView1.Items.Add(sqlreader.GetString("code_db"))
                        item.SubItems.Add((sqlreader.GetString("nama_db")))
                        item.SubItems.Add((sqlreader.GetString("incentive")))
                        item.SubItems.Add((sqlreader.GetString("incentive_lain")))
                        item.SubItems.Add((sqlreader.GetString("bonus")))
                        item.SubItems.Add((sqlreader.GetString("bonus_bulanan")))
                        item.SubItems.Add((sqlreader.GetString("bonus_triwulan")))
                        item.SubItems.Add((sqlreader.GetString("bonus_semester")))
                        item.SubItems.Add((sqlreader.GetString("bonus_tahunan")))
                        item.Tag = sqlreader.GetString("code_db")
                        ListView1.Items(i).Tag = sqlreader.GetString("code_db")
                        ' Alternates the colours: rows 0, 2 and 4 get the light blue, and rows 1,
                        ' 3 and 5 stay white.
                        If i Mod 2 = 0 Then
                            ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(i).BackColor = Color.White
                        End If

                        i = i + 1

                    End While
                    sqlreader.Close()
                    sql_cmd.Dispose()
                    j = "done"
                Case "count"
                    ' ExecuteScalar returns an Object, which is converted to Integer on
                    ' assignment; the query must return one numeric value.
                    jumlah_record = sql_cmd.ExecuteScalar
                    j = Str(jumlah_record)
                    sql_cmd.Dispose()
                Case "navigasi"
                    jumlah_record = sql_cmd.ExecuteScalar
                    ' A count at or below the window start means nothing is left to show. With
                    ' limit_awal 0 and a count of 0, the label reads "0 - 0 dari 0" and all four
                    ' buttons are disabled.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel1.Text = CStr(jumlah_record) + " - " + CStr(jumlah_record) + " dari " + CStr(jumlah_record)
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record <= interval Then
                        ToolStripLabel1.Text = CStr(limit_awal + 1) + " - " + CStr(jumlah_record) + " dari " + CStr(jumlah_record)
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf (jumlah_record >= limit_awal And jumlah_record <= limit_akhir) Then
                        ToolStripLabel1.Text = CStr(limit_awal + 1) + " - " + CStr(jumlah_record) + " dari " + CStr(jumlah_record)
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
                        ToolStripLabel1.Text = CStr(limit_awal + 1) + " - " + CStr(limit_akhir) + " dari " + CStr(jumlah_record)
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
                    j = "done"
                Case Else
                    ' Used for statements whose rows are not needed; the reader is closed at once
                    ' so conn can be closed below.
                    sqlreader = sql_cmd.ExecuteReader()
                    sqlreader.Close()
                    sql_cmd.Dispose()
                    j = "done"
            End Select
            ' Both connections are closed on every successful path, so the next caller must open
            ' conn again.
            conn.Close()
            conn2.Close()
        Else
            j = "fail"
        End If

        Return j
    End Function


End Class
