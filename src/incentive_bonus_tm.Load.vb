' Sets up the team-manager incentive and bonus form when it loads, and provides
' execute_commandsql, which runs one MySQL command in a chosen mode. The load handler resets
' paging to the first window of interval rows and sets both date pickers to today in
' day/month/year form. It then fills the scheme and team-manager dropdowns with values read from
' the database, asking for a row count first so that an empty table skips the reader.
' execute_commandsql closes the shared conn before connecting and closes it again after the
' command, so the load handler reopens conn itself after each count. Its "select" mode fills
' ListView1, "count" and "navigasi" store the total in jumlah_record, and "navigasi" also sets the
' page label and the four paging buttons from limit_awal, limit_akhir and interval.
Partial Public Class incentive_bonus_tm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The label shows rows limit_awal+1 to limit_akhir, so limit_awal is the number of rows before
    ''' the page and limit_akhir is the last row number on it. jumlah_record holds the total from
    ''' the last "count" or "navigasi" call.
    ''' </summary>
    Dim limit_awal, limit_akhir, jumlah_record As Integer
    ''' <summary>
    ''' Page size: on load, limit_akhir is set to this, so the first page covers rows 1 to 100.
    ''' </summary>
    Dim interval As Integer = 100
    Dim item As ListViewItem
    Dim item2 As ListViewItem


    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reset before any query so that a later "navigasi" call starts from the first page.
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
        Dim sql As String = "select count(*) from scheme_incentive_tm "
        ' Val turns the count text into a number; a failed connection returns "fail", and
        ' Val("fail") is 0, so that case also skips the reader.
        If Val(execute_commandsql(sql, "count", "")) <> 0 Then
            ' execute_commandsql has just closed conn, so it must be reopened here; the empty Then
            ' branch means it only opens when not already open.
            If conn.State = ConnectionState.Open Then Else conn.Open()

            Dim rd As MySql.Data.MySqlClient.MySqlDataReader
            sql = "select distinct(incentive_number) from scheme_incentive_tm "
            Dim cmd As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(sql, conn)
            rd = cmd.ExecuteReader()
            While rd.Read()
                ComboBox5.Items.Add(rd.GetString("incentive_number"))
            End While
            ' The reader must be closed before conn is, and before the next execute_commandsql
            ' call closes conn under it.
            rd.Close()
            cmd.Dispose()

            conn.Close()

            ' Preselect the first number so the form opens with a scheme chosen.
            If ComboBox5.Items.Count <> 0 Then
                ComboBox5.Text = ComboBox5.Items(0).ToString
            End If
        Else
            ComboBox5.Items.Clear()
        End If

        ComboBox7.Items.Clear()
        sql = "select count(*) from scheme_bonus_tm "
        If Val(execute_commandsql(sql, "count", "")) <> 0 Then
            If conn.State = ConnectionState.Open Then Else conn.Open()

            Dim rd As MySql.Data.MySqlClient.MySqlDataReader
            sql = "select distinct(bonus_number) from scheme_bonus_tm "
            Dim cmd As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(sql, conn)
            rd = cmd.ExecuteReader()
            While rd.Read()
                ComboBox7.Items.Add(rd.GetString("bonus_number"))
            End While
            rd.Close()
            cmd.Dispose()

            conn.Close()

            If ComboBox7.Items.Count <> 0 Then
                ComboBox7.Text = ComboBox7.Items(0).ToString
            End If
        Else
            ComboBox7.Items.Clear()
        End If

        ComboBox10.Items.Clear()
        sql = "select count(*) from scheme_bonus_year_tm "
        If Val(execute_commandsql(sql, "count", "")) <> 0 Then
            If conn.State = ConnectionState.Open Then Else conn.Open()

            Dim rd As MySql.Data.MySqlClient.MySqlDataReader
            sql = "select distinct(bonus_number) from scheme_bonus_year_tm "
            Dim cmd As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(sql, conn)
            rd = cmd.ExecuteReader()
            While rd.Read()
                ComboBox10.Items.Add(rd.GetString("bonus_number"))
            End While
            rd.Close()
            cmd.Dispose()

            conn.Close()

            If ComboBox10.Items.Count <> 0 Then
                ComboBox10.Text = ComboBox10.Items(0).ToString
            End If
        Else
            ComboBox10.Items.Clear()
        End If

        ' i is a flag: it stays 1 until the first row has been read.
        Dim i As Byte
        i = 1
        ComboBox1.Items.Clear()
        sql = "select count(*) from sales_tm "
        If Val(execute_commandsql(sql, "count", "")) <> 0 Then
            If conn.State = ConnectionState.Open Then Else conn.Open()

            Dim rd As MySql.Data.MySqlClient.MySqlDataReader
            ' Ordering by kode_tm makes the first row read the one with the lowest code, and that
            ' row's name is the one shown in Label2.
            sql = "select *from sales_tm order by kode_tm "
            Dim cmd As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(sql, conn)
            rd = cmd.ExecuteReader()
            ' "all" is added before any code, so it is item 0 and becomes the default selection
            ' below.
            ComboBox1.Items.Add("all")
            While rd.Read()
                ComboBox1.Items.Add(rd.GetString("kode_tm"))
                If i = 1 Then Label2.Text = rd.GetString("nama_tm") : i = 2
            End While
            rd.Close()
            cmd.Dispose()

            conn.Close()

            If ComboBox1.Items.Count <> 0 Then
                ComboBox1.Text = ComboBox1.Items(0).ToString
            End If
        Else
            ComboBox1.Items.Clear()
        End If

        ' These lists are not filled in this method; Items(0) throws on an empty list, so each
        ' must already hold at least one entry.
        ComboBox11.Text = ComboBox11.Items(0).ToString
        ComboBox12.Text = ComboBox12.Items(0).ToString
        ComboBox13.Text = ComboBox13.Items(0).ToString
        ComboBox14.Text = ComboBox14.Items(0).ToString

        DataGrid_datafield()

        ' The four year boxes default to the current year, converted from Integer to text.
        TextBox2.Text = Year(Now)
        TextBox3.Text = Year(Now)
        TextBox4.Text = Year(Now)
        TextBox5.Text = Year(Now)

        autorisasi_user()
        logging("Open form incentive dan bonus promotor team manager")

    End Sub

    ''' <summary>
    ''' Returns "fail" when konek_database returns False. Otherwise it returns "done", or in "count"
    ''' mode the total as text from Str, which puts a space before a positive number, so 42 gives "
    ''' 42".
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim kode_temp As String = ""
        Dim i As Integer
        Dim temp_kode As String = ""
        Dim rd As MySql.Data.MySqlClient.MySqlDataReader
        Dim pesan As String = ""

        ' Closing first keeps the Open below from failing on a connection that a caller left open.
        conn.Close()

        If konek_database() Then
            conn.Open()
            cmd = New MySql.Data.MySqlClient.MySqlCommand(commandsql, conn)

            Select Case jenis_query

                Case "select"
                    ' i is the row's index only because the list is emptied first; even
                    ' indexes get the blue shade, e.g. rows 0, 2, 4.
                    ListView1.Items.Clear()
                    ' The query must return the eight columns read below, by these names.
                    rd = cmd.ExecuteReader()
                    i = 0
                    While rd.Read()
                        item = ListView1.Items.Add(rd.GetString("code_tm"))
                        item.SubItems.Add(rd.GetString("nama_tm"))
                        item.SubItems.Add(rd.GetString("incentive"))
                        item.SubItems.Add(rd.GetString("incentive_lain"))
                        item.SubItems.Add(rd.GetString("bonus"))
                        item.SubItems.Add(rd.GetString("bonus_bulanan"))
                        item.SubItems.Add(rd.GetString("bonus_semester"))
                        item.SubItems.Add(rd.GetString("bonus_tahunan"))
                        item.Tag = rd.GetString("code_tm")

                        ListView1.Items(i).Tag = rd.GetString("code_tm")
                        If i Mod 2 = 0 Then
                            ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(i).BackColor = Color.White
                        End If

                        i = i + 1
                    End While
                    rd.Close()
                    cmd.Dispose()

                    pesan = "done"

                Case "count"   'untuk menampilkan jumlah record dari tabel
                    ' ExecuteScalar gives the first column of the first row, which is converted to
                    ' Integer here, so the query must return a single count.
                    jumlah_record = cmd.ExecuteScalar()
                    pesan = Str(jumlah_record)
                    cmd.Dispose()

                Case "navigasi"   'untuk navigasi
                    jumlah_record = cmd.ExecuteScalar()
                    ' The start is at or past the total, e.g. after rows were deleted, so both
                    ' ends of the label show the total and all buttons are disabled.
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
                        ElseIf jumlah_record <= limit_akhir Then
                            first1.Enabled = True
                            previous1.Enabled = True
                            next1.Enabled = False
                            last1.Enabled = False
                        Else
                            first1.Enabled = True
                            previous1.Enabled = True
                            next1.Enabled = True
                            last1.Enabled = True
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
                    cmd.Dispose()

                    pesan = "done"

                ' Any other mode runs the command through a reader and discards its rows.
                Case Else  'untuk yang lain
                    rd = cmd.ExecuteReader()
                    rd.Close()
                    cmd.Dispose()

                    pesan = "done"
            End Select

            conn.Close()
            conn2.Close()
        Else
            pesan = "fail"

        End If

        Return pesan
    End Function


End Class
