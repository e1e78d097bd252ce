' Builds a monthly incentive and bonus report for delivery staff and hands it to Crystal Reports.
' On load, the form fills the scheme combo (ComboBox5) from scheme_incentive_delivery and the
' staff combo (ComboBox1) from deliveryman. Button1 sums delivered quantities per deliveryman for
' the chosen month and year and multiplies each sum by the chosen scheme's incentive. It writes
' detail rows into ListView1 and one summary row per deliveryman, with a computed Total, into
' ListView2. Button2 copies either grid into a DataSet for a report. The paging buttons share
' limit_awal, limit_akhir, interval and jumlah_record with execute_commandsql, which reloads
' ListView1 and refreshes the page label and buttons.
Imports MySql.Data.MySqlClient
Imports DevComponents.DotNetBar
Public Class incentive_bonus_delivery


    ''' <summary>
    ''' Base SELECT text that the paging handlers extend with a "limit offset,count" clause;
    ''' commandsql_umumqount is its count query, run in "navigasi" mode after each page load.
    ''' </summary>
    Dim commandsql_umum As String
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' Zero-based offset of the first row on the current page; laporan_Load and first1 reset it to
    ''' 0.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' Number of the last row shown on the current page, normally limit_awal + interval and clipped
    ''' to jumlah_record on the last page; the label prints limit_awal + 1 to this value.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total row count from the latest "count" or "navigasi" call; next1 and last1 read it to
    ''' compute page bounds, so a navigasi call must run before them.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size in rows, used as the LIMIT count and as the step size for next and previous.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Row being built in ListView1, shared by Button1 and the "select" branch of
    ''' execute_commandsql, so each builder reassigns it before adding cells.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' Row being built in ListView2 by Button1's summary logic.
    ''' </summary>
    Dim item2 As ListViewItem

    ''' <summary>
    ''' Returns True only when the connection file exists, its reader does not return "rusak", and
    ''' connect_database1 accepts the settings read from it; every other path returns False.
    ''' </summary>
    Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                konek_database = False
            Else
                Dim server, username, password, port As String
                ' The file content is split on "|" and read again for each field; field 0 is
                ' skipped and fields 1 to 4 are server, user, password and port, so content with
                ' fewer than five fields raises an index error here.
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                If connect_database1(server, username, password, port) = True Then
                    konek_database = True
                Else
                    konek_database = False
                End If
            End If
        Else
            konek_database = False
        End If
    End Function

    ''' <summary>
    ''' Clears and recreates the columns of both grids; laporan_Load and the SizeChanged handler
    ''' call it, so column widths follow ListView1's current width each time the form is resized.
    ''' </summary>
    Function DataGrid_datafield() As Boolean

        Dim kolom As New ColumnHeader

        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True

        ListView1.Scrollable = True
        ListView1.FullRowSelect = True

        ' ListView1's nine column headers are blank because Button1 writes its own title and
        ' header rows into the grid; the widths 10+15+15 plus six times 10 add up to 100 percent
        ' of the width.
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add(" ", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add(" ", pengaturan(15), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)

        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

        ListView2.Columns.Clear()
        ListView2.View = View.Details
        ListView2.GridLines = True
        ListView2.Scrollable = True
        ListView2.FullRowSelect = True

        ' ListView2 holds one summary row per deliveryman with ten cells; Button1 writes the Bonus
        ' value at index 4 and the computed total at index 9, the Total column.
        ListView2.Columns.Add("Kode Delivery ", pengaturan2(10), HorizontalAlignment.Left)
        ListView2.Columns.Add("Nama Delivery ", pengaturan2(15), HorizontalAlignment.Left)
        ListView2.Columns.Add("Incentive ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Other Incentive ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus ", pengaturan2(10), HorizontalAlignment.Right)

        ListView2.Columns.Add("", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("", pengaturan2(10), HorizontalAlignment.Right)

        ListView2.Columns.Add("Total", pengaturan2(10), HorizontalAlignment.Right)

        ListView2.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function

    ''' <summary>
    ''' Converts a percentage into pixels of ListView1's width and truncates with Int, so a width of
    ''' 800 and 15 percent gives 120.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        pengaturan = Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Computes the same value as pengaturan for the same percentage and is used for ListView2's
    ''' columns.
    ''' </summary>
    Function pengaturan2(ByVal persen As Integer) As Integer
        pengaturan2 = Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Reads the first "|"-separated field of ButtonItem160's Tag on Menu_Utama; "0" disables the
    ''' print button Button2, and any other value enables it.
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem160.Tag, "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If
    End Function

''' <summary>
''' Resets paging, fills both combos, selects defaults, builds the grid columns and applies the
''' print permission. Each combo is filled only after a count query reports rows, so reading
''' Items(0) afterwards has an entry to read.
''' </summary>
Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ComboBox5.Items.Clear()

        Dim count_datas As String
        count_datas = "select count(*) from scheme_incentive_delivery "
        ' The "count" mode returns Str of the count, which puts a leading space before positive
        ' numbers; Val skips it, so " 3" becomes 3.
        If Val(execute_commandsql(count_datas, "count", "")) = 0 Then
            ComboBox5.Items.Clear()
        Else
            ' execute_commandsql closes conn before it returns, so the connection is reopened here
            ' before the reader runs.
            If conn.State <> ConnectionState.Open Then
                conn.Open()
            End If
            Dim commandsql2 As String
            commandsql2 = "select distinct(incentive_number) from scheme_incentive_delivery "

            Dim cmd3 As New MySqlCommand(commandsql2, conn)
            Dim rd3 As MySqlDataReader

            rd3 = cmd3.ExecuteReader

            While rd3.Read = True

                ComboBox5.Items.Add(rd3.GetString("incentive_number"))
            End While
            rd3.Close()
            cmd3.Dispose()
            conn.Close()
            ' The count above was non-zero, so the distinct query yields at least one number and
            ' Items(0) exists.
            ComboBox5.Text = ComboBox5.Items.Item(0).ToString

        End If

        Dim flaglist As Byte = 1

        ComboBox1.Items.Clear()

        count_datas = "select count(*) from deliveryman "
        If Val(execute_commandsql(count_datas, "count", "")) = 0 Then
            ComboBox1.Items.Clear()
        Else
            If conn.State <> ConnectionState.Open Then
                conn.Open()
            End If
            Dim commandsql As String
            commandsql = "select *from deliveryman "

            Dim cmd As New MySqlCommand(commandsql, conn)
            Dim rd As MySqlDataReader

            rd = cmd.ExecuteReader
            ' "all" is added before the staff entries so that it becomes Items(0) and the default;
            ' Button1 compares against this exact text to choose its all-staff branch.
            ComboBox1.Items.Add("all")
            While rd.Read = True

                ' Entries use the form "code - name"; Button1 splits on " - " to recover the code
                ' and name, so both places must use the same separator.
                ComboBox1.Items.Add(rd.GetString("deliveryman_code") & " - " & rd.GetString("deliveryman_name"))
            End While
            rd.Close()
            cmd.Dispose()
            conn.Close()
            ComboBox1.Text = ComboBox1.Items.Item(0).ToString

        End If


        ' These month combos get their items from the designer; Items(0) is read without a check,
        ' so each must have at least one item.
        ComboBox11.Text = ComboBox11.Items.Item(0).ToString
        ComboBox12.Text = ComboBox12.Items.Item(0).ToString
        ComboBox13.Text = ComboBox13.Items.Item(0).ToString
        DataGrid_datafield()
        ' TextBox2 supplies the year that Button1 puts into its query.
        TextBox2.Text = Year(Now)

        TextBox3.Text = Year(Now)
        TextBox4.Text = Year(Now)
        autorisasi_user()

        logging("Open form incentive dan bonus delivery")
End Sub

    ''' <summary>
    ''' Runs a SQL command in the mode named by jenis_query. "select" fills ListView1, "count"
    ''' stores the scalar in jumlah_record and returns it as text, and "navigasi" stores the count
    ''' and sets the page label and buttons. Any other mode executes the command and discards its
    ''' result. Returns "fail" when konek_database fails; otherwise returns "done" or the count
    ''' text.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String

        Dim cmd As MySqlCommand
        Dim status As String = ""
        Dim counter As Integer
        Dim date_value As String = ""
        Dim rd As MySqlDataReader
        Dim hasil As String = ""

        ' The shared connection is closed before reconnecting, and conn and conn2 are closed again
        ' at the end. Callers that need a connection afterwards must open it themselves, as
        ' laporan_Load does.
        connect.conn.Close()
        If konek_database() = True Then

            conn.Open()
            cmd = New MySqlCommand(commandsql, conn)

            Select Case jenis_query

                Case "select"
                    ' Expects the result to contain columns code_2in1, nama_2in1, incentive,
                    ' incentive_lain, bonus, bonus_bulanan, bonus_semester and bonus_tahunan;
                    ' GetString raises an error if a named column is absent.
                    ListView1.Items.Clear()

                    rd = cmd.ExecuteReader

                    counter = 0

                    While rd.Read = True

                        item = ListView1.Items.Add(rd.GetString("code_2in1"))

                        item.SubItems.Add(rd.GetString("nama_2in1"))


                        item.SubItems.Add(rd.GetString("incentive"))
                        item.SubItems.Add(rd.GetString("incentive_lain"))
                        item.SubItems.Add(rd.GetString("bonus"))
                        item.SubItems.Add(rd.GetString("bonus_bulanan"))
                        item.SubItems.Add(rd.GetString("bonus_semester"))
                        item.SubItems.Add(rd.GetString("bonus_tahunan"))


                        item.Tag = rd.GetString("code_2in1")

                        ' counter equals the index of the row just added, because the grid was
                        ' cleared first. Even rows get the light blue background and odd rows
                        ' white, so rows 0, 2 and 4 are blue.
                        ListView1.Items.Item(counter).Tag = rd.GetString("code_2in1")
                        If counter Mod 2 = 0 Then
                            ListView1.Items.Item(counter).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items.Item(counter).BackColor = Color.White

                        End If
                        counter = counter + 1
                    End While
                    rd.Close()
                    cmd.Dispose()
                    status = "done"
                Case "count"
                    ' The scalar from count(*) is converted implicitly to Integer and kept in
                    ' jumlah_record for the paging handlers.
                    jumlah_record = cmd.ExecuteScalar()
                    status = Str(jumlah_record)
                    cmd.Dispose()

                Case "navigasi"
                    jumlah_record = cmd.ExecuteScalar()
                    ' With interval 100 and 250 rows, page one (offset 0, last 100) reaches the
                    ' last branch and shows "1 - 100 dari 250" with only next and last enabled.
                    ' The final page (offset 200, last 250) reaches the third branch and shows
                    ' "201 - 250 dari 250" with only first and previous enabled. A total at or
                    ' below the offset, such as 0, shows the total three times and disables all
                    ' four buttons.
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
                    cmd.Dispose()
                    status = "done"

                Case Else
                    ' Other modes run the command through a reader that is closed at once, for
                    ' statements whose rows are not needed.
                    rd = cmd.ExecuteReader
                    rd.Close()
                    cmd.Dispose()
                    status = "done"
            End Select

            conn.Close()
            conn2.Close()

        Else
            status = "fail"
        End If

        execute_commandsql = status
    End Function

    ''' <summary>
    ''' Runs only when CheckBox1 is ticked and a staff entry is chosen. It writes a bold title row,
    ''' a violet header row, one detail row per deliveryman and a blank spacer row into ListView1,
    ''' with matching summary rows in ListView2. It then turns blank summary cells into "0" and
    ''' fills each Total.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim zzz As Integer
        Dim flag2 As Byte
        Dim flag3 As Integer
        Dim nilai1 As Double
        Dim nilai2 As Double
        Dim nilai3 As Double
        ' loop1 holds the ListView1 index of the row most recently added, so
        ' ListView1.Items(loop1) refers to the current deliveryman's detail row when the summary
        ' is copied from it.
        Dim loop1 As Integer = 0

        flag2 = 0
        zzz = 0

        ListView1.Items.Clear()

        ListView2.Items.Clear()

        If CheckBox1.Checked = True Then
            If ComboBox1.Text <> "" Then
                nilai1 = 0
                nilai2 = 0
                nilai3 = 0

                item = ListView1.Items.Add("Bonus Of Month [ " & ComboBox11.Text & " " & TextBox2.Text & " ] :")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                ' loop1 is still 0 here, so this styles the title row.
                ListView1.Items.Item(loop1).Font = New Font(ListView1.Font, FontStyle.Bold)

                item = ListView1.Items.Add("Delivery Code")
                item.SubItems.Add("Delivery Name")
                item.SubItems.Add("Count Of Product")
                item.SubItems.Add("Bonus @ Product")
                item.SubItems.Add("Bonus")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")

                ' loop1 becomes 1, the index of the column header row just added.
                loop1 = loop1 + 1
                ListView1.Items.Item(loop1).BackColor = Color.BlueViolet
                ListView1.Items.Item(loop1).ForeColor = Color.White
                ListView1.Items.Item(loop1).Font = New Font(ListView1.Font, FontStyle.Bold)


                ' The "all" branch walks the deliveryman list on conn3 while the quantity query
                ' runs on conn and the scheme lookup on conn2. MySql.Data allows one open reader
                ' per connection, so the three nested readers need separate connections.
                If ComboBox1.Text = "all" Then
                    If conn3.State <> ConnectionState.Open Then
                        conn3.Open()
                    End If

                    Dim commandsql3 = "select * from deliveryman order by deliveryman_code"
                    Dim cm As New MySqlCommand(commandsql3, conn3)
                    Dim rda As MySqlDataReader
                    rda = cm.ExecuteReader
                    While rda.Read
                        Dim flaganti As Boolean = False
                        If conn.State <> ConnectionState.Open Then
                            conn.Open()
                        End If

                        ' Sums item quantities of billed sales orders delivered in the given month
                        ' and year by one deliveryman. Grouping by deliveryman gives one row at
                        ' most, or none when nothing was delivered, so the loop below runs zero or
                        ' one time.
                        Dim commandsql As String = "select sum(b.quantity) as total_product from billing a, entry_actual_of_sales_item b where a.nomor_sales_order = b.nomor and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and a.deliveryman_code = @kode group by deliveryman_code"
                        Dim cmd As New MySqlCommand(commandsql, conn)
                        ' The month parameter is whatever bulan returns for the selected month
                        ' text; the year is passed as the raw text of TextBox2.
                        cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                        cmd.Parameters.AddWithValue("@tahun", TextBox2.Text)
                        cmd.Parameters.AddWithValue("@kode", rda.GetString("deliveryman_code"))
                        Dim rd As MySqlDataReader

                        rd = cmd.ExecuteReader
                        While rd.Read = True
                            flaganti = True
                            loop1 = loop1 + 1

                            item = ListView1.Items.Add(rda.GetString("deliveryman_code"))
                            item.SubItems.Add(rda.GetString("deliveryman_name"))
                            ' Cells so far are code, name and the formatted quantity; the scheme
                            ' lookup adds the rate at index 3 and the bonus at index 4.
                            item.SubItems.Add(format_currency(rd.GetString("total_product")))
                            If conn2.State <> ConnectionState.Open Then
                                conn2.Open()
                            End If
                            Dim flag22 As Boolean = False
                            ' Every scheme row with the selected incentive number appends its rate
                            ' and rate times quantity, then four blanks. A rate of 500 and a
                            ' quantity of 40 give a Bonus cell formatted from 20000; the two
                            ' strings are multiplied after implicit numeric conversion.
                            Dim commandsql2 = "select * from scheme_incentive_delivery where incentive_number = @nomor "
                            Dim cm2 As New MySqlCommand(commandsql2, conn2)
                            cm2.Parameters.AddWithValue("@nomor", ComboBox5.Text)
                            Dim rda2 As MySqlDataReader
                            rda2 = cm2.ExecuteReader

                            While rda2.Read
                                flag22 = True
                                item.SubItems.Add(rda2.GetString("incentive"))
                                item.SubItems.Add(format_currency(rda2.GetString("incentive") * rd.GetString("total_product")))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                nilai1 = nilai1 + (rda2.GetString("incentive") * rd.GetString("total_product"))
                            End While
                            ' With no scheme row, "0" fills the rate and bonus cells so that the
                            ' detail row still has nine cells.
                            If flag22 = False Then
                                item.SubItems.Add("0")
                                item.SubItems.Add("0")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                            End If
                            rda2.Close()
                            cm2.Dispose()
                            conn2.Close()

                        End While
                        ' A deliveryman with no deliveries still gets a row, with quantity and
                        ' rate "0" but a blank Bonus cell at index 4; the final pass turns the
                        ' copied blank into "0" in ListView2.
                        If flaganti = False Then
                            loop1 = loop1 + 1
                            item = ListView1.Items.Add(rda.GetString("deliveryman_code"))
                            item.SubItems.Add(rda.GetString("deliveryman_name"))
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                        End If
                        ' When ListView2 is empty, the first summary row is added and flag2 is set
                        ' to 3; while flag2 is 3, each later deliveryman gets a new row. The else
                        ' branch updates a row whose code matches, copying cells 4 and 5 from the
                        ' detail row.
                        If Not ListView2.Items.Count = 0 Then
                            If flag2 = 3 Then
                                item2 = ListView2.Items.Add(rda.GetString("deliveryman_code"))
                                item2.SubItems.Add(rda.GetString("deliveryman_name"))
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                ' SubItems(4) of the worker row is the "Bonus" cell; the
                                ' summary row stores it at its own index 4.
                                item2.SubItems.Add(ListView1.Items.Item(loop1).SubItems(4).Text)
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                            Else
                                For flag3 = 0 To ListView2.Items.Count - 1
                                    If ListView2.Items.Item(flag3).Text = rda.GetString("deliveryman_code") Then
                                        ListView2.Items.Item(flag3).SubItems.Item(4).Text = ListView1.Items.Item(loop1).SubItems(4).Text
                                        ListView2.Items.Item(flag3).SubItems.Item(5).Text = ListView1.Items.Item(loop1).SubItems(5).Text
                                    End If

                                Next
                            End If
                        Else
                            item2 = ListView2.Items.Add(rda.GetString("deliveryman_code"))
                            item2.SubItems.Add(rda.GetString("deliveryman_name"))
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add(ListView1.Items.Item(loop1).SubItems(4).Text)
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            flag2 = 3
                        End If

                        ' The quantity reader and conn are released before the next deliveryman is
                        ' read, and the running sums restart at zero for that deliveryman.
                        rd.Close()
                        cmd.Dispose()
                        conn.Close()
                        nilai1 = 0
                        nilai2 = 0
                    End While
                    rda.Close()
                    cm.Dispose()
                    conn3.Close()
                Else
                    ' The single-staff branch runs the same steps for one deliveryman. The code
                    ' and name come from splitting ComboBox1's text on " - ", so a name that
                    ' itself contains " - " is cut at that point.
                    Dim flaganti As Boolean = False
                    If conn.State <> ConnectionState.Open Then
                        conn.Open()
                    End If

                    Dim commandsql As String = "select sum(b.quantity) as total_product from billing a, entry_actual_of_sales_item b where a.nomor_sales_order = b.nomor and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and a.deliveryman_code = @kode group by deliveryman_code"
                    Dim cmd As New MySqlCommand(commandsql, conn)
                    cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                    cmd.Parameters.AddWithValue("@tahun", TextBox2.Text)
                    cmd.Parameters.AddWithValue("@kode", Split(ComboBox1.Text, " - ")(0))
                    Dim rd As MySqlDataReader

                    rd = cmd.ExecuteReader
                    While rd.Read = True
                        flaganti = True
                        loop1 = loop1 + 1

                        item = ListView1.Items.Add(Split(ComboBox1.Text, " - ")(0))
                        item.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                        item.SubItems.Add(format_currency(rd.GetString("total_product")))
                        If conn2.State <> ConnectionState.Open Then
                            conn2.Open()
                        End If
                        Dim flag22 As Boolean = False
                        Dim commandsql2 = "select * from scheme_incentive_delivery where incentive_number = @nomor "
                        Dim cmd2 As New MySqlCommand(commandsql2, conn2)
                        cmd2.Parameters.AddWithValue("@nomor", ComboBox5.Text)
                        Dim rd2 As MySqlDataReader
                        rd2 = cmd2.ExecuteReader

                        While rd2.Read
                            flag22 = True
                            item.SubItems.Add(rd2.GetString("incentive"))
                            item.SubItems.Add(format_currency(rd2.GetString("incentive") * rd.GetString("total_product")))
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            nilai1 = nilai1 + (rd2.GetString("incentive") * rd.GetString("total_product"))
                        End While
                        If flag22 = False Then
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                        End If
                        rd2.Close()
                        cmd2.Dispose()
                        conn2.Close()

                    End While
                    If flaganti = False Then
                        loop1 = loop1 + 1
                        item = ListView1.Items.Add(Split(ComboBox1.Text, " - ")(0))
                        item.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                        item.SubItems.Add("0")
                        item.SubItems.Add("0")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                    End If
                    If Not ListView2.Items.Count = 0 Then
                        If flag2 = 3 Then
                            item2 = ListView2.Items.Add(Split(ComboBox1.Text, " - ")(0))
                            item2.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add(ListView1.Items.Item(loop1).SubItems(4).Text)
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                        Else
                            For flag3 = 0 To ListView2.Items.Count - 1
                                If ListView2.Items.Item(flag3).Text = Split(ComboBox1.Text, " - ")(0) Then
                                    ListView2.Items.Item(flag3).SubItems.Item(4).Text = ListView1.Items.Item(loop1).SubItems(4).Text
                                    ListView2.Items.Item(flag3).SubItems.Item(5).Text = ListView1.Items.Item(loop1).SubItems(5).Text
                                End If

                            Next
                        End If
                    Else
                        item2 = ListView2.Items.Add(Split(ComboBox1.Text, " - ")(0))
                        item2.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add(ListView1.Items.Item(loop1).SubItems(4).Text)
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        flag2 = 3
                    End If

                    rd.Close()
                    cmd.Dispose()
                    conn.Close()
                    nilai1 = 0
                    nilai2 = 0
                End If
                ' A blank spacer row ends the block; loop1 moves past it and then once more.
                loop1 = loop1 + 1
                item = ListView1.Items.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")

                loop1 = loop1 + 1
            End If
        End If
        ' For every summary row, blank cells 2 to 8 become "0". Dots are removed before Int, so a
        ' cell such as "20.000" reads as 20000, and the sum of the seven cells goes through
        ' format_currency into the Total cell at index 9. A row with only a Bonus of 20.000 totals
        ' 20000.
        If Not ListView2.Items.Count = 0 Then

            Dim nilai4 As Double
            For flag3 = 0 To ListView2.Items.Count - 1
                nilai4 = 0
                If ListView2.Items.Item(flag3).SubItems(2).Text = "" Then
                    ListView2.Items.Item(flag3).SubItems(2).Text = "0"
                End If
                If ListView2.Items.Item(flag3).SubItems(3).Text = "" Then
                    ListView2.Items.Item(flag3).SubItems(3).Text = "0"
                End If
                If ListView2.Items.Item(flag3).SubItems(4).Text = "" Then
                    ListView2.Items.Item(flag3).SubItems(4).Text = "0"
                End If
                If ListView2.Items.Item(flag3).SubItems(5).Text = "" Then
                    ListView2.Items.Item(flag3).SubItems(5).Text = "0"
                End If
                If ListView2.Items.Item(flag3).SubItems(6).Text = "" Then
                    ListView2.Items.Item(flag3).SubItems(6).Text = "0"
                End If
                If ListView2.Items.Item(flag3).SubItems(7).Text = "" Then
                    ListView2.Items.Item(flag3).SubItems(7).Text = "0"
                End If
                If ListView2.Items.Item(flag3).SubItems(8).Text = "" Then
                    ListView2.Items.Item(flag3).SubItems(8).Text = "0"
                End If

                nilai4 = Int(Replace(ListView2.Items.Item(flag3).SubItems(2).Text, ".", "")) + Int(Replace(ListView2.Items.Item(flag3).SubItems(3).Text, ".", "")) + Int(Replace(ListView2.Items.Item(flag3).SubItems(4).Text, ".", "")) + Int(Replace(ListView2.Items.Item(flag3).SubItems(5).Text, ".", "")) + Int(Replace(ListView2.Items.Item(flag3).SubItems(6).Text, ".", "")) + Int(Replace(ListView2.Items.Item(flag3).SubItems(7).Text, ".", "")) + Int(Replace(ListView2.Items.Item(flag3).SubItems(8).Text, ".", ""))
                ListView2.Items.Item(flag3).SubItems(9).Text = format_currency(nilai4)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Any runtime error jumps to keluar, and both checks also end there, so double-clicking a row
    ''' performs no action.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error GoTo keluar
        If ListView1.Items.Count = 0 Then
            GoTo keluar
        End If

        If ListView1.SelectedItems.Count = 0 Then

            GoTo keluar
        End If

keluar:

    End Sub

    ''' <summary>
    ''' Works only when ListView1 has rows. It asks through pilihan_cetak which layout to print.
    ''' Value "1" prints ListView1's nine columns with incentive_bonus_colection_cetak. Value "2"
    ''' prints ListView2's ten columns with incentive_bonus_collection_detail_cetak, but only if
    ''' ListView2 has rows. An empty value prints nothing.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        If ListView1.Items.Count <> 0 Then
            Dim pilihan As New pilihan_cetak

            pilihan.RadioButton1.Text = "Show Detail"
            pilihan.RadioButton2.Text = "Not Show Detail"

            pilihan.ShowDialog()

            If Not pilihan.value = "" Then
                If pilihan.value = "1" Then
                    Dim rpt As New incentive_bonus_colection_cetak
                    Dim drow As DataRow = Nothing
                    Dim newdatatable As DataSet = New DataSet

                    ' The report is bound to this single string table; cell n of each grid row
                    ' goes into column n, so the table needs as many columns as the cells read
                    ' below.
                    newdatatable.Tables.Add("ListViewData")
                    With newdatatable.Tables(0).Columns
                        .Add("Field1", Type.GetType("System.String"))
                        .Add("Field2", Type.GetType("System.String"))
                        .Add("Field3", Type.GetType("System.String"))
                        .Add("Field4", Type.GetType("System.String"))
                        .Add("Field5", Type.GetType("System.String"))
                        .Add("Field6", Type.GetType("System.String"))

                        .Add("Field7", Type.GetType("System.String"))
                        .Add("Field8", Type.GetType("System.String"))
                        .Add("Field9", Type.GetType("System.String"))

                    End With
                    ' Rows built by Button1 carry nine cells, which these nine assignments read by
                    ' index.
                    For Each item As ListViewItem In ListView1.Items
                        drow = newdatatable.Tables(0).NewRow
                        drow(0) = item.SubItems(0).Text
                        drow(1) = item.SubItems(1).Text
                        drow(2) = item.SubItems(2).Text
                        drow(3) = item.SubItems(3).Text
                        drow(4) = item.SubItems(4).Text
                        drow(5) = item.SubItems(5).Text
                        drow(6) = item.SubItems(6).Text
                        drow(7) = item.SubItems(7).Text
                        drow(8) = item.SubItems(8).Text
                        newdatatable.Tables(0).Rows.Add(drow)
                    Next

                    rpt.SetDataSource(newdatatable)

                    Dim myTextObject As CrystalDecisions.CrystalReports.Engine.TextObject
                    ' The report object named text4 receives the title before the report is shown.
                    myTextObject = rpt.ReportDefinition.ReportObjects("text4")
                    myTextObject.Text = "Incentive and Bonus Delivery"

                    form_cetak.CrystalReportViewer2.ReportSource = rpt
                    form_cetak.ShowDialog()
                    ' The DataSet is disposed only after the modal viewer closes, so the report
                    ' keeps its data while it is displayed.
                    newdatatable.Dispose()
                    newdatatable = Nothing
                ElseIf pilihan.value = "2" Then
                    If ListView2.Items.Count <> 0 Then
                        Dim rpt As New incentive_bonus_collection_detail_cetak
                        Dim drow As DataRow = Nothing
                        Dim newdatatable As DataSet = New DataSet

                        newdatatable.Tables.Add("ListViewData")
                        With newdatatable.Tables(0).Columns
                            .Add("Field1", Type.GetType("System.String"))
                            .Add("Field2", Type.GetType("System.String"))
                            .Add("Field3", Type.GetType("System.String"))
                            .Add("Field4", Type.GetType("System.String"))
                            .Add("Field5", Type.GetType("System.String"))
                            .Add("Field6", Type.GetType("System.String"))

                            .Add("Field7", Type.GetType("System.String"))
                            .Add("Field8", Type.GetType("System.String"))
                            .Add("Field9", Type.GetType("System.String"))
                            .Add("Field10", Type.GetType("System.String"))

                        End With
                        ' Summary rows have ten cells, and index 9 is the Total filled at the end
                        ' of Button1.
                        For Each item As ListViewItem In ListView2.Items
                            drow = newdatatable.Tables(0).NewRow
                            drow(0) = item.SubItems(0).Text
                            drow(1) = item.SubItems(1).Text
                            drow(2) = item.SubItems(2).Text
                            drow(3) = item.SubItems(3).Text
                            drow(4) = item.SubItems(4).Text
                            drow(5) = item.SubItems(5).Text
                            drow(6) = item.SubItems(6).Text
                            drow(7) = item.SubItems(7).Text
                            drow(8) = item.SubItems(8).Text
                            drow(9) = item.SubItems(9).Text
                            newdatatable.Tables(0).Rows.Add(drow)
                        Next

                        rpt.SetDataSource(newdatatable)

                        Dim myTextObject As CrystalDecisions.CrystalReports.Engine.TextObject
                        myTextObject = rpt.ReportDefinition.ReportObjects("text4")
                        myTextObject.Text = "Incentive and Bonus Delivery"

                        form_cetak.CrystalReportViewer2.ReportSource = rpt
                        form_cetak.ShowDialog()
                        newdatatable.Dispose()
                        newdatatable = Nothing

                    End If
                End If


            End If
        End If



    End Sub

    ''' <summary>
    ''' Moves the offset back by one page and clamps it at 0, then reloads the page and recounts, so
    ''' the buttons match the new position. From offset 200 this gives offset 100 and last row 200.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If

        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Advances a full page when it fits within jumlah_record; otherwise it clips the last row to
    ''' the total. With 250 rows, page one moves to offset 100 and last row 200, and the next click
    ''' moves to offset 200 and last row 250.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If

        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        ' limit_akhir equals interval here, so the LIMIT count is one page.
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        ' The last page's offset is total - 1 rounded down to a page boundary, so 250 rows give
        ' 200. For an exact multiple such as 300 it is 299 - 99 = 200, a full last page. The
        ' count passed is the total, which covers whatever lies beyond the offset.
        If jumlah_record - interval > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If

        ' Setting the last row to the total makes the navigasi branch show "201 - 250 dari 250"
        ' for 250 rows and disable next and last.
        limit_akhir = jumlah_record

        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Formats a date value as "yyyy-MM-dd HH:mm:ss" text for SQL by padding month, day, hour,
    ''' minute and second to two digits, so a month of 3 and an hour of 9 become "03" and "09". The
    ''' year is not padded.
    ''' </summary>
    Function toSQLDate(ByVal dateInput) As Object
        Dim jam As String
        Dim menit As String
        Dim detik As String

        Dim tahun As String
        Dim bulan As String
        Dim hari As String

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
        toSQLDate = tahun & "-" & bulan & "-" & hari & " " & jam & ":" & menit & ":" & detik
        Return toSQLDate

    End Function

    ''' <summary>
    ''' Applies the same padding as toSQLDate but returns only the date part, "yyyy-MM-dd".
    ''' </summary>
    Function toSQLDate2(ByVal dateInput) As Object
        Dim jam As String
        Dim menit As String
        Dim detik As String

        Dim tahun As String
        Dim bulan As String
        Dim hari As String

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
        toSQLDate2 = tahun & "-" & bulan & "-" & hari
        Return toSQLDate2

    End Function

    ''' <summary>
    ''' Rebuilds the grid columns on every resize so their widths track ListView1's new width.
    ''' </summary>
    Private Sub report_actual_of_sales_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Lists the distinct product codes of sales delivered between the two dates, which pass
    ''' through toSQLDate into the SQL text. It runs on conn without opening it, so the caller must
    ''' open the connection first.
    ''' </summary>
    Public Function checking_product(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim commandsql As String
        Dim cmd As MySqlCommand
        Dim rd As MySqlDataReader
        Dim counter As Integer
        checking_product = ""

        commandsql = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"

        cmd = New MySqlCommand(commandsql, conn)
        rd = cmd.ExecuteReader
        counter = 0
        While rd.Read
            If checking_product = "" Then
                checking_product = rd.GetString("product_code")
            Else
                checking_product = checking_product & "|" & rd.GetString("product_code")
            End If
            counter = counter + 1
        End While
        rd.Close()
        cmd.Dispose()

        ' The count is prepended with no separator, so two codes A and B give "2A|B" and no rows
        ' give "0".
        checking_product = counter & checking_product

        Return checking_product

    End Function


    ''' <summary>
    ''' Runs the same query and builds the same "count followed by |-joined codes" result as
    ''' checking_product.
    ''' </summary>
    Public Function checking_product_compound(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim commandsql As String
        Dim cmd As MySqlCommand
        Dim rd As MySqlDataReader
        Dim counter As Integer
        checking_product_compound = ""

        commandsql = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"

        cmd = New MySqlCommand(commandsql, conn)
        rd = cmd.ExecuteReader
        counter = 0
        While rd.Read
            If checking_product_compound = "" Then
                checking_product_compound = rd.GetString("product_code")
            Else
                checking_product_compound = checking_product_compound & "|" & rd.GetString("product_code")
            End If
            counter = counter + 1
        End While
        rd.Close()
        cmd.Dispose()

        checking_product_compound = counter & checking_product_compound

        Return checking_product_compound
    End Function

    ''' <summary>
    ''' An apostrophe keystroke is replaced with Chr(0), which discards it, and a beep sounds; all
    ''' other keys pass through.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
End Class
