' When the form loads, it fills combo boxes with the distinct scheme numbers from several demo
' incentive and bonus tables and with the codes from sales_pd. It then sets the default selections
' and years, and finishes with DataGrid_datafield, autorisasi_user and logging. execute_commandsql
' is the shared helper: it reopens the shared conn and runs one SQL string. Depending on its mode,
' it fills ListView1, returns a row count as text, or updates the paging label and the
' first/previous/next/last buttons. The paging fields limit_awal, limit_akhir, interval and
' jumlah_record are shared between these steps. Load sets the first page window before any
' "navigasi" call reads it.
Imports MySql.Data.MySqlClient

Partial Public Class incentive_bonus_demo_back
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' limit_awal is the zero-based offset of the first record on the current page and limit_akhir
    ''' is the end of that page. jumlah_record holds the total from the latest "count" or "navigasi"
    ''' call.
    ''' </summary>
    Dim limit_awal, limit_akhir, jumlah_record As Integer
    ''' <summary>
    ''' Page size in records; limit_akhir is set from it, so a page covers records limit_awal to
    ''' limit_awal + 100.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Form-level so the "select" branch of execute_commandsql can reuse it for each row it adds.
    ''' </summary>
    Dim item As ListViewItem


    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The first page starts at offset 0, so the window is 0 to 100.
        limit_awal = 0

        limit_akhir = interval
        ' The label format is "first - last dari total"; it shows zeros until a "navigasi" call
        ' runs.
        ToolStripLabel1.Text = "0 - 0 dari 0"

        ComboBox5.Items.Clear()
        ' The count runs first, so the distinct query and Items(0) are reached only when the table
        ' has rows. If the connection fails, the helper returns "fail", Val gives 0, and the box
        ' is left empty.
        If Val(execute_commandsql("select count(*) from scheme_incentive_demo ", "count", "")) <> 0 Then
            ' execute_commandsql closes conn when it finishes, so here the connection is normally
            ' closed and is opened again.
            If conn.State = ConnectionState.Open Then


            Else
                conn.Open()
            End If
            Dim command As MySqlCommand
            Dim sqlquery = "select distinct(incentive_number) from scheme_incentive_demo "
            Dim reader As MySqlDataReader

            command = New MySqlCommand(sqlquery, conn)
            ' The reader holds the connection until it is closed, which is why reader.Close comes
            ' before conn.Close.
            reader = command.ExecuteReader


            While reader.Read()
                ComboBox5.Items.Add(reader.GetString("incentive_number"))

            End While
            reader.Close()
            command.Dispose()
            conn.Close()

            ' The first distinct number becomes the default selection.
            ComboBox5.Text = ComboBox5.Items(0).ToString
        Else
            ComboBox5.Items.Clear()
        End If

        ' The same count-then-fill pattern repeats for the other incentive table and for the
        ' monthly, quarterly, semester and yearly bonus tables, one combo box each.
        ComboBox6.Items.Clear()
        If Val(execute_commandsql("select count(*) from scheme_incentive_lain_demo", "count", "")) <> 0 Then
            If conn.State = ConnectionState.Open Then


            Else
                conn.Open()
            End If
            Dim command As MySqlCommand
            Dim sqlquery = "select distinct(incentive_number) from  scheme_incentive_lain_demo"
            Dim reader As MySqlDataReader

            command = New MySqlCommand(sqlquery, conn)
            reader = command.ExecuteReader


            While reader.Read()
                ComboBox6.Items.Add(reader.GetString("incentive_number"))

            End While
            reader.Close()
            command.Dispose()
            conn.Close()

            ComboBox6.Text = ComboBox6.Items(0).ToString
        Else
            ComboBox6.Items.Clear()
        End If

        ComboBox7.Items.Clear()
        If Val(execute_commandsql("select count(*) from scheme_bonus_demo ", "count", "")) <> 0 Then
            If conn.State = ConnectionState.Open Then


            Else
                conn.Open()
            End If
            Dim command As MySqlCommand
            Dim sqlquery = "select distinct(bonus_number) from scheme_bonus_demo "
            Dim reader As MySqlDataReader

            command = New MySqlCommand(sqlquery, conn)
            reader = command.ExecuteReader


            While reader.Read()
                ComboBox7.Items.Add(reader.GetString("bonus_number"))

            End While
            reader.Close()
            command.Dispose()
            conn.Close()

            ComboBox7.Text = ComboBox7.Items(0).ToString
        Else
            ComboBox7.Items.Clear()
        End If


        ComboBox8.Items.Clear()
        If Val(execute_commandsql("select count(*) from scheme_bonus_triwulan_demo ", "count", "")) <> 0 Then
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If
            Dim command As MySqlCommand
            Dim sqlquery = "select distinct(bonus_number) from scheme_bonus_triwulan_demo "
            Dim reader As MySqlDataReader

            command = New MySqlCommand(sqlquery, conn)
            reader = command.ExecuteReader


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
        If Val(execute_commandsql("select count(*) from scheme_bonus_semester_demo ", "count", "")) <> 0 Then
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If
            Dim command As MySqlCommand
            Dim sqlquery = "select distinct(bonus_number) from scheme_bonus_semester_demo "
            Dim reader As MySqlDataReader

            command = New MySqlCommand(sqlquery, conn)
            reader = command.ExecuteReader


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
        If Val(execute_commandsql("select count(*) from scheme_bonus_year_demo ", "count", "")) <> 0 Then
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If
            Dim command As MySqlCommand
            Dim sqlquery = "select distinct(bonus_number) from scheme_bonus_year_demo "
            Dim reader As MySqlDataReader

            command = New MySqlCommand(sqlquery, conn)
            reader = command.ExecuteReader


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

        ' This flag is set to 0 after the first row, so only the first row's name goes to Label2.
        Dim no As Byte
        no = 1
        ComboBox1.Items.Clear()
        If Val(execute_commandsql("select count(*) from sales_pd ", "count", "")) <> 0 Then
            If conn.State = ConnectionState.Open Then

            Else

                conn.Open()
            End If

            Dim command As MySqlCommand
            Dim sqlquery = "select *from sales_pd "
            Dim reader As MySqlDataReader
            command = New MySqlCommand(sqlquery, conn)
            reader = command.ExecuteReader
            ' "all" is added before any code, so Items(0), the default at the end of this block,
            ' is "all". Label2 still shows the name belonging to the first code read.
            ComboBox1.Items.Add("all")
            While reader.Read()


                ComboBox1.Items.Add(reader.GetString("kode_pd"))
                If no = 1 Then
                    Label2.Text = reader.GetString("nama_pd")
                    no = 0

                End If

            End While
            reader.Close()
            command.Dispose()
            conn.Close()
            ComboBox1.Text = ComboBox1.Items(0).ToString

        Else
            ComboBox1.Items.Clear()

        End If
        ' These three boxes are not filled in this method, so Items(0) reads entries they already
        ' hold.
        ComboBox11.Text = ComboBox11.Items(0).ToString
        ComboBox12.Text = ComboBox12.Items(0).ToString
        ComboBox13.Text = ComboBox13.Items(0).ToString
        DataGrid_datafield()
        ' The current year is the default in all three year boxes.
        TextBox2.Text = Year(Now)
        TextBox3.Text = Year(Now)
        TextBox4.Text = Year(Now)

        ' Runs after every box has been filled, so any control state it changes is not overwritten
        ' by the loading above.
        autorisasi_user()

        logging("Open form incentive dan bonus promotor Demo")
    End Sub

    ''' <summary>
    ''' Runs commandsql on conn and returns "done", the count as text, or "fail" if konek_database
    ''' does not return True. The result starts as an empty string and stays so for no path that
    ''' completes.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim command As MySqlCommand
        Dim data_set, query, sqlquery As String
        Dim row As Integer
        Dim hasil_kode As String = ""
        Dim reader As MySqlDataReader
        execute_commandsql = ""
        ' The connection is closed first so that the following Open does not throw on an already
        ' open connection.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            command = New MySqlCommand(commandsql, conn)

            ' jenis_query chooses the mode: "select" fills the list, "count" returns a number,
            ' "navigasi" updates paging, and any other value only executes the statement.
            Select Case jenis_query
                Case "select"
                    ' The list is cleared before reading, so row is the index of the item just
                    ' added and Items(row) is that item.
                    ListView1.Items.Clear()
                    reader = command.ExecuteReader
                    row = 0
                    While reader.Read()
                        ' The query must return the columns code_demo, nama_demo, incentive,
                        ' incentive_lain, bonus, bonus_bulanan, bonus_semester and bonus_tahunan.
                        ' Each value is read as a string and becomes a column of the row.
                        item = ListView1.Items.Add(reader.GetString("code_demo"))
                        item.SubItems.Add(reader.GetString("nama_demo"))
                        item.SubItems.Add(reader.GetString("incentive"))
                        item.SubItems.Add(reader.GetString("incentive_lain"))
                        item.SubItems.Add(reader.GetString("bonus"))
                        item.SubItems.Add(reader.GetString("bonus_bulanan"))
                        item.SubItems.Add(reader.GetString("bonus_semester"))
                        item.SubItems.Add(reader.GetString("bonus_tahunan"))

                        item.Tag = reader.GetString("code_demo")
                        ListView1.Items(row).Tag = reader.GetString("code_demo")
                        ' Alternate rows are striped: row 0 is light blue, row 1 white, row 2
                        ' light blue, and so on.
                        If row Mod 2 = 0 Then
                            ListView1.Items(row).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(row).BackColor = Color.White
                        End If
                        row = row + 1

                    End While

                    reader.Close()
                    command.Dispose()
                    execute_commandsql = "done"


                Case "count"
                    ' The scalar from count(*) is converted implicitly to Integer when it is
                    ' assigned.
                    jumlah_record = command.ExecuteScalar
                    ' Str puts a leading space before non-negative numbers, for example 5 becomes
                    ' " 5". Val ignores that space when Load checks it.
                    execute_commandsql = Str(jumlah_record)
                    command.Dispose()

                ' commandsql is expected to be a count query. The total is compared with the
                ' current window to set the label and decide which navigation buttons are usable.
                Case "navigasi"
                    jumlah_record = command.ExecuteScalar
                    ' The offset is at or past the total. For example, 0 records at offset 0 gives
                    ' "0 - 0 dari 0" with every button off.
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

                        Else
                            If jumlah_record = limit_akhir Then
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
                    End If
                    command.Dispose()
                    execute_commandsql = "done"


                ' For any other mode, the statement runs through a reader that is closed at once,
                ' so only its effect on the database counts.
                Case Else
                    reader = command.ExecuteReader

                    reader.Close()
                    command.Dispose()
                    execute_commandsql = "done"
            End Select

            ' Both connections are closed after every successful call, which is why callers open
            ' conn again before reusing it.
            conn.Close()
            conn2.Close()

        Else
            execute_commandsql = "fail"
        End If
    End Function

End Class
