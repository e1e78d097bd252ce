' Builds a Windows form that reports the monthly bonus each coordinator earns from collected
' billing, scored against a chosen bonus scheme, and prints the result. Load fills the scheme and
' coordinator pickers and lays out two grids. Button1_Click sums each coordinator's collections
' for the chosen month and year, matches them against scheme rows, and fills a detail grid
' (ListView1) and a summary grid (ListView2) that it then totals. Button2_Click copies either grid
' into a DataSet for a Crystal report. execute_commandsql and the four paging handlers share the
' offset, end and record-count fields, and all database work goes through the shared conn, conn2
' and conn3 connections.
Imports MySql.Data.MySqlClient
''' <summary>
''' Only the paging state, the two saved queries and the row cursors item and item2 live at class
''' level; every other value is local to a handler, so Button1_Click starts from cleared grids on
''' each click.
''' </summary>
Public Class incentive_bonus_coordinator
    ''' <summary>
    ''' These hold the base select and its matching count query for the paging handlers. Each
    ''' handler appends a limit clause to commandsql_umum to fetch the page rows, then runs
    ''' commandsql_umumqount in "navigasi" mode to refresh the label and buttons. Both must hold
    ''' valid SQL before any paging button is pressed.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    ''' <summary>
    ''' Zero-based offset of the first row on the current page. Load resets it to 0, and the paging
    ''' handlers move it in steps of interval.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' Offset one past the last row shown, which is also the 1-based number of the last row on the
    ''' page: 100 for the first full page, and jumlah_record on the final page. Load overwrites the
    ''' initial 1 with interval.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Most recent row count, written by execute_commandsql in "count" and "navigasi" modes.
    ''' next1_Click and last1_Click read it to clamp the page bounds.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size: each page query asks for this many rows starting at limit_awal, and the paging
    ''' handlers move the bounds by this step.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Cursors for the row currently being built in ListView1 (item) and ListView2 (item2).
    ''' SubItems.Add appends to whichever row the cursor points at, so every run of cell additions
    ''' must follow the matching Items.Add.
    ''' </summary>
    Dim item, item2 As ListViewItem
    ''' <summary>
    ''' Returns False when the connection file is missing or its reader reports "rusak". Otherwise
    ''' it takes fields 1 to 4 of the |-separated contents as server, user name, password and port,
    ''' with field 0 ignored, and returns connect_database1's result unchanged. The file is read
    ''' again for every field.
    ''' </summary>
    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            Dim server, password, port, username As String
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            End If
            ' Fields 1 to 4 require at least five |-separated parts. With fewer, the index raises
            ' IndexOutOfRangeException before any connection is attempted.
            server = (Split((baca_file_koneksi("vndlnx.dll")), "|"))(1)
            username = (Split((baca_file_koneksi("vndlnx.dll")), "|"))(2)
            password = (Split((baca_file_koneksi("vndlnx.dll")), "|"))(3)
            port = (Split((baca_file_koneksi("vndlnx.dll")), "|"))(4)
            If connect_database1(server, username, password, port) = True Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Rebuilds both grids' columns from scratch. Clearing first stops repeated calls, from Load
    ''' and from every resize, from stacking duplicate columns. ListView1 gets nine untitled columns
    ''' because Button1_Click writes its own title and caption rows as data. ListView2 gets ten
    ''' titled summary columns, the last of which holds the total Button1_Click computes.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        Dim kolom As New ColumnHeader
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ' Widths are percentages of the grid width: 10 + 15 + 15 + six × 10 = 100 per cent for
        ' ListView1. On an 800-pixel grid that gives 80, 120, 120 and then 80 pixels for each
        ' remaining column.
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

        ' ListView2's ten columns add up to 10 + 15 + eight × 10 = 105 per cent. Because
        ' Scrollable is on, the grid scrolls sideways by the extra width.
        ListView2.Columns.Clear()
        ListView2.View = View.Details
        ListView2.GridLines = True
        ListView2.Scrollable = True
        ListView2.FullRowSelect = True
        ' The column order is the cell order Button1_Click relies on. Cell 4 (Bonus) receives the
        ' detail grid's bonus, cells 2 to 8 are the amounts that get summed, and cell 9 (Total)
        ' receives their sum.
        ListView2.Columns.Add("Kode Coordinator ", pengaturan2(10), HorizontalAlignment.Left)
        ListView2.Columns.Add("Nama Coordinator ", pengaturan2(15), HorizontalAlignment.Left)
        ListView2.Columns.Add("Incentive ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Other Incentive ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Prestasi", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Semester I ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Semester II ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Year ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Total ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function
    ''' <summary>
    ''' Turns a percentage into a pixel width of ListView1, truncated by Int. At a width of 805, 10
    ''' per cent is Int(80.5) = 80, so the columns can end a few pixels short of the full width.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        Dim lebar As Double
        lebar = Int(ListView1.Width * persen / 100)
        Return lebar
    End Function
    ''' <summary>
    ''' Same computation, also measured against ListView1's width. ListView2's column widths
    ''' therefore follow ListView1's size whenever the columns are rebuilt.
    ''' </summary>
    Function pengaturan2(ByVal persen As Integer) As Integer
        Dim lebar As Double
        lebar = Int(ListView1.Width * persen / 100)
        Return lebar
    End Function
    ''' <summary>
    ''' Disables Button2 (printing) when the first |-separated field of the main menu item's Tag is
    ''' "0"; any other first field enables it. It runs only at the end of Load, so later changes to
    ''' the Tag take effect the next time the form loads.
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem160.Tag, "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If
    End Function
    ''' <summary>
    ''' Resets paging, loads scheme numbers into ComboBox5 and coordinators into ComboBox1, selects
    ''' their first entries, lays out the grids, sets the year boxes and applies the print
    ''' permission. Each list is filled only after a count query reports rows, so an empty table
    ''' leaves its combo empty rather than reading Items(0) from an empty list.
    ''' </summary>
    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        limit_awal = 0
        limit_akhir = interval
        ' The label reads "first - last dari total"; execute_commandsql's "navigasi" mode rewrites
        ' it whenever a page is shown.
        ToolStripLabel1.Text = "0 - 0 dari 0"
        Dim sqlcommand As MySqlCommand
        Dim readerku As MySqlDataReader
        ComboBox5.Items.Clear()
        Dim q1 As String = "select count(*) from scheme_bonus_coordinator "
        ' execute_commandsql reconnects, runs the count and closes conn. Val turns its result into
        ' a number: a count from Str such as " 3", or "fail" after a failed connection, which Val
        ' reads as 0. A connection failure therefore behaves like an empty table.
        If Val(execute_commandsql(q1, "count", "")) <> 0 Then
            ' The count call ends with conn.Close, so in practice this takes the Else branch and
            ' reopens conn before the reader runs.
            If connect.conn.State = ConnectionState.Open Then

            Else
                conn.Open()
            End If

            ' distinct gives one entry per scheme number, even though one scheme spans several
            ' range rows.
            Dim q As String = "select distinct(bonus_number) from scheme_bonus_coordinator "
            sqlcommand = New MySqlCommand(q, conn)
            readerku = sqlcommand.ExecuteReader
            While readerku.Read
                ComboBox5.Items.Add(readerku.GetString("bonus_number"))
            End While

            ' The reader is closed before the command and connection are released. conn then stays
            ' closed until the next call opens it.
            readerku.Close()
            sqlcommand.Dispose()
            conn.Close()

            ' The first scheme number becomes the default @bonus that Button1_Click uses to select
            ' scheme rows.
            ComboBox5.Text = ComboBox5.Items(0).ToString
        Else
            ComboBox5.Items.Clear()
        End If

        Dim no As Byte = 1
        ComboBox1.Items.Clear()
        Dim q_count As String = "select count(*) from operation_coordinator "
        ' Same guard as for the schemes: the coordinator list is read only when
        ' operation_coordinator has rows.
        If Val(execute_commandsql(q_count, "count", "")) <> 0 Then
            If connect.conn.State = ConnectionState.Open Then

            Else
                conn.Open()
            End If
            ' Each coordinator becomes a "code - name" entry, which Button1_Click splits on " - "
            ' to get the code and the name back.
            Dim q As String = "select *from operation_coordinator "
            sqlcommand = New MySqlCommand(q, conn)
            readerku = sqlcommand.ExecuteReader
            ' "all" goes in first and is selected below, so by default Button1_Click reports every
            ' coordinator.
            ComboBox1.Items.Add("all")
            While readerku.Read
                ComboBox1.Items.Add(readerku.GetString("kode_coordinator") & " - " & readerku.GetString("nama_coordinator"))
            End While
            readerku.Close()
            sqlcommand.Dispose()
            conn.Close()
            ComboBox1.Text = ComboBox1.Items(0).ToString
        Else
            ' With no coordinators, ComboBox1 has no entries to pick from.
            ComboBox1.Items.Clear()
        End If

        ' ComboBox11 supplies the month for Button1_Click. ComboBox11 to ComboBox13 need items
        ' from the designer, because Items(0) on an empty list raises ArgumentOutOfRangeException.
        ComboBox11.Text = ComboBox11.Items(0).ToString
        ComboBox12.Text = ComboBox12.Items(0).ToString
        ComboBox13.Text = ComboBox13.Items(0).ToString
        ' The grids get their columns here and have no rows until Button1_Click runs.
        DataGrid_datafield()
        ' TextBox2 is the year that Button1_Click filters collections on. All three year boxes
        ' start at the current year.
        TextBox2.Text = Year(Now)
        TextBox3.Text = Year(Now)
        TextBox4.Text = Year(Now)
        autorisasi_user()
        ' The form's opening is recorded through logging after everything above has succeeded.
        logging("Open form incentive dan bonus coordinator")
    End Sub
    ''' <summary>
    ''' Runs commandsql on a fresh connection and interprets it according to jenis_query. "select"
    ''' refills ListView1 with one striped row per record. "count" stores the scalar in
    ''' jumlah_record and returns it as text. "navigasi" stores the count and sets the page label
    ''' and paging buttons. Any other value simply executes the statement. It returns "done" or the
    ''' count on success, and "fail" when konek_database cannot connect.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim q, hsl, ds, selecet_field, string1, string2 As String
        Dim no As Integer
        Dim sqlcommand As MySqlCommand
        Dim readerku As MySqlDataReader
        execute_commandsql = ""
        ' conn is closed before reconnecting so that konek_database starts from a closed
        ' connection. conn and conn2 are both closed again at the end, so a caller that needs conn
        ' afterwards must reopen it.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            sqlcommand = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ' Because the grid is cleared first, no is both the record counter and the
                    ' index of the row just added.
                    ListView1.Items.Clear()
                    readerku = sqlcommand.ExecuteReader
                    no = 0
                    While readerku.Read
                        ' Each row gets eight cells, from code_2in1 through bonus_tahunan. The Tag
                        ' carries code_2in1, set once through item and again through the index,
                        ' both of which refer to the same row.
                        item = ListView1.Items.Add(readerku.GetString("code_2in1"))
                        item.SubItems.Add(readerku.GetString("nama_2in1"))
                        item.SubItems.Add(readerku.GetString("incentive"))
                        item.SubItems.Add(readerku.GetString("incentive_lain"))
                        item.SubItems.Add(readerku.GetString("bonus"))
                        item.SubItems.Add(readerku.GetString("bonus_bulanan"))
                        item.SubItems.Add(readerku.GetString("bonus_semester"))
                        item.SubItems.Add(readerku.GetString("bonus_tahunan"))
                        item.Tag = readerku.GetString("code_2in1")
                        ListView1.Items(no).Tag = readerku.GetString("code_2in1")
                        ' Zebra striping: rows with an even index (0, 2, 4…) are light blue and
                        ' odd rows are white.
                        If no Mod 2 = 0 Then
                            ListView1.Items(no).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(no).BackColor = Color.White
                        End If
                        no = no + 1
                    End While
                    readerku.Close()
                    sqlcommand.Dispose()
                    execute_commandsql = "done"
                Case "count"
                    ' The scalar is converted to Integer for jumlah_record. Str returns a
                    ' non-negative number with a leading space, for example " 250", which Val in
                    ' the callers still reads.
                    jumlah_record = sqlcommand.ExecuteScalar
                    execute_commandsql = Str(jumlah_record)
                    sqlcommand.Dispose()
                Case "navigasi"
                    ' The branches below classify the page by comparing the fresh count with
                    ' limit_awal, limit_akhir and interval. first1/previous1 and next1/last1 are
                    ' always switched as pairs.
                    jumlah_record = sqlcommand.ExecuteScalar
                    ' No rows at or beyond the offset. With 0 records at offset 0 the label reads
                    ' "0 - 0 dari 0" and all four buttons are off.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel1.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record <= interval Then
                        ToolStripLabel1.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
                        ToolStripLabel1.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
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
                                next1.Enabled = True
                                last1.Enabled = True
                            End If
                        End If
                    ElseIf jumlah_record > limit_akhir Then
                        ToolStripLabel1.Text = (limit_awal + 1) & " - " & limit_akhir & " dari " & jumlah_record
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
                    sqlcommand.Dispose()
                    execute_commandsql = "done"
                ' Statements that return no rows only need to be executed, so the reader is opened
                ' and closed straight away.
                Case Else
                    readerku = sqlcommand.ExecuteReader
                    readerku.Close()
                    sqlcommand.Dispose()
                    execute_commandsql = "done"
            End Select
            ' Every mode ends with both conn and conn2 closed.
            conn.Close() : conn2.Close()
        Else
            ' When konek_database fails, nothing is executed and "fail" is returned. Callers that
            ' pass the result through Val get 0.
            hsl = "fail"
            execute_commandsql = hsl
        End If
    End Function
    ''' <summary>
    ''' Builds the monthly coordinator bonus report. ListView1 gets a title row, a coloured caption
    ''' row, one row per coordinator (collected total and bonus) and a blank spacer. ListView2 gets
    ''' one summary row per coordinator, whose Bonus column copies that bonus, and a final pass
    ''' fills in the Total column. Nothing is built unless CheckBox1 is ticked and ComboBox1 has
    ''' text.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim q, q2, q3, hsl, ds, selecet_field, string1, string2 As String
        Dim calculator As Integer
        Dim dv As Byte
        Dim sqlcommand, sqlcommand2, sqlcommand3 As MySqlCommand
        Dim readerku, readerku2, readerku3 As MySqlDataReader
        Dim incentive As String
        Dim total_incentive, ths_bonus, achievement As Double
        Dim detil_1, detil_2, detil_3 As Boolean
        Dim qng_bulan_number, qng_bulan_huruf As Integer
        Dim w, y, z, bonus_number_selected_month, operator_range, operator_inrange, total_achievement, total_achievement_kondisi, coordinator_code As String
        Dim level_bonus, level_bonus_tahunan, level_bonus_semester, level_incentive_lainya, total_bonus_menjadi_angka, total_bonus_prestasi_menjadi_angka, total_bonus_semester1_menjadi_angka, total_bonus_semester11_menjadi_angka, total_bonus_tahunan_menjadi_angka As String
        Dim w2 As Double
        Dim no As Integer
        Dim str, selected_month As String
        Dim field_missing, retail_price As String
        Dim field_missing_on_warehouse, field_missing_on_branch_offce, field_missing_on_promotion_free, field_missing_on_second_sales As String
        ' no is the index of the last row added to ListView1. It must go up by one before every
        ' coordinator row, so that ListView1.Items(no) later reads the row just built.
        no = 0
        calculator = 0
        dv = 0
        ' Both grids are cleared, so each click rebuilds the report from scratch. The summary
        ' logic below depends on ListView2 starting empty.
        ListView1.Items.Clear()
        ListView2.Items.Clear()

        If CheckBox1.Checked = True Then
            If ComboBox1.Text <> "" Then
                total_incentive = 0 : ths_bonus = 0 : achievement = 0
                ' Title row at index 0, showing the chosen month and year. It is padded with eight
                ' empty cells so that it has the nine cells the print handler copies.
                item = ListView1.Items.Add("Bonus Of Month [ " & ComboBox11.Text & " " & TextBox2.Text & " ] :")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                ListView1.Items(no).Font = New Font(ListView1.Font, FontStyle.Bold)
                ' Caption row at index 1. ListView1's real column headers are blank, so this row
                ' labels the code, name, total and bonus cells.
                item = ListView1.Items.Add("Coordinator Code")
                item.SubItems.Add("Coordinator Name")
                item.SubItems.Add("Total Of Achievement")
                item.SubItems.Add("Bonus")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                no = no + 1
                ListView1.Items(no).BackColor = Color.BlueViolet
                ListView1.Items(no).ForeColor = Color.White
                ListView1.Items(no).Font = New Font(ListView1.Font, FontStyle.Bold)
                '------------------------------------------------------------------------------------------------------
                If ComboBox1.Text = "all" Then
                    ' Three connections are needed because the coordinator reader on conn3 stays
                    ' open while the per-coordinator billing reader (conn) and scheme reader
                    ' (conn2) run. A MySqlConnection allows only one open reader at a time.
                    If connect.conn3.State = ConnectionState.Open Then

                    Else
                        conn3.Open()
                    End If
                    ' Ordered by code, so the detail and summary rows come out in code order.
                    q3 = "select * from operation_coordinator order by kode_coordinator"
                    sqlcommand3 = New MySqlCommand(q3, conn3)
                    readerku3 = sqlcommand3.ExecuteReader
                    While readerku3.Read
                        ' detil_1 records whether the billing query returned a row for this
                        ' coordinator. If it did not, a zero row is added after the loop.
                        detil_1 = False
                        If connect.conn.State = ConnectionState.Open Then
                        Else
                            conn.Open()
                        End If

                        ' Sums pay for billing detail lines that belong to a billing header and
                        ' were collected in the chosen month and year. Only lines with an lhi_no,
                        ' pay equal to kredit and installment other than 1 count. Because @kode
                        ' fixes one coordinator and the result is grouped by it, the reader yields
                        ' at most one row.
                        q = "select coordinator_code, sum(b.pay) as total_achievement  from billing a, billing_detail b where a.nomor_sales_order = b.nomor_sales_order and month(b.collection_date) = @bulan and year(b.collection_date) = @tahun and b.lhi_no <> '' and b.pay = b.kredit and b.coordinator_code = @kode and b.installment <> 1 group by coordinator_code"
                        sqlcommand = New MySqlCommand(q, conn)
                        ' The result of bulan(ComboBox11.Text, "huruf") is bound as @bulan and
                        ' compared with month(collection_date), and TextBox2's text is bound as
                        ' the year.
                        sqlcommand.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                        sqlcommand.Parameters.AddWithValue("@tahun", TextBox2.Text)
                        sqlcommand.Parameters.AddWithValue("@kode", readerku3.GetString("kode_coordinator"))
                        readerku = sqlcommand.ExecuteReader
                        While readerku.Read
                            detil_1 = True
                            ' no is advanced before Items.Add so that it equals the index of this
                            ' row.
                            no = no + 1
                            item = ListView1.Items.Add(readerku3.GetString("kode_coordinator"))
                            item.SubItems.Add(readerku3.GetString("nama_coordinator"))
                            ' The total is displayed through format_currency. The raw value is
                            ' still used for the range tests below.
                            item.SubItems.Add(format_currency(readerku.GetString("total_achievement")))
                            ' achievement expresses the total as a percentage of 1,000,000: a
                            ' total of 2,500,000 gives 250, and 750,000 gives 75. The range tests
                            ' use the raw total, and the inner tests use this percentage.
                            achievement = ((readerku.GetString("total_achievement") / 1000000) * 100)
                            If connect.conn2.State = ConnectionState.Open Then
                            Else
                                conn2.Open()
                            End If
                            ' detil_2 records whether the selected scheme has any rows at all.
                            detil_2 = False
                            ' There is no ORDER BY, so scheme rows are tested in whatever order
                            ' MySQL returns them. The first row whose range and inner test pass
                            ' decides the result, so overlapping ranges depend on that order.
                            q2 = "select * from scheme_bonus_coordinator where bonus_number = @bonus "
                            sqlcommand2 = New MySqlCommand(q2, conn2)
                            ' ComboBox5 holds the scheme number chosen on Load or by the user.
                            sqlcommand2.Parameters.AddWithValue("@bonus", ComboBox5.Text)
                            readerku2 = sqlcommand2.ExecuteReader
                            While readerku2.Read
                                detil_2 = True
                                detil_3 = False
                                ' operator_range decides how the collected total is compared with
                                ' the row's range bounds. A value outside the five cases below
                                ' matches nothing, and the scan moves on to the next row.
                                operator_range = readerku2.GetString("operator_range")
                                Select Case operator_range
                                    ' Range "<" means strictly inside the range. With bounds
                                    ' 1,000,000 and 5,000,000, a total of exactly 1,000,000 fails
                                    ' and 1,000,001 passes.
                                    Case "<"
                                        If (readerku.GetDouble("total_achievement") > readerku2.GetDouble("mulai_range_achievement")) And (readerku.GetDouble("total_achievement") < readerku2.GetDouble("sampai_range_achievement")) Then
                                            ' When the inner test pays a bonus, Exit While ends
                                            ' the scheme scan; otherwise the next row is tested.
                                            operator_inrange = readerku2.GetString("operator")
                                            ' The row's operator then applies the same kinds of
                                            ' test to the percentage, against mulai_achievement
                                            ' and sampai_achievement.
                                            Select Case operator_inrange
                                                ' Inner "<": the percentage must lie strictly
                                                ' between the two bounds. With bounds 100 and 200,
                                                ' an achievement of 150 pays and 100 does not.
                                                Case "<"
                                                    If (achievement > readerku2.GetDouble("mulai_achievement")) And (achievement < readerku2.GetDouble("sampai_achievement")) Then
                                                        ' A paid bonus fills cell 3 and adds five blanks,
                                                        ' bringing the row to nine cells. The Count > 3
                                                        ' check afterwards can only pass once this has run.
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                ' Inner ">" ignores mulai_achievement and tests only
                                                ' whether the percentage exceeds sampai_achievement.
                                                ' With sampai 200, an achievement of 250 pays and
                                                ' 200 does not.
                                                Case ">"
                                                    If (achievement > readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                ' Inner "<=": an inclusive range, so an achievement
                                                ' exactly on either bound pays.
                                                Case "<="
                                                    If (achievement >= readerku2.GetDouble("mulai_achievement")) And (achievement <= readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                ' Inner ">=": sampai_achievement or more. With
                                                ' sampai 200, an achievement of 200 pays.
                                                Case ">="
                                                    If (achievement >= readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                ' Inner "=": exact Double equality with
                                                ' sampai_achievement. 250 pays against 250, but a
                                                ' fractional percentage such as 33.5 does not equal
                                                ' a whole-number bound.
                                                Case "="
                                                    If (achievement = readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                            End Select
                                        End If
                                        ' Exit Select only ends this case, since Visual Basic
                                        ' cases do not fall through. When no bonus was paid, the
                                        ' While continues with the next scheme row.
                                        Exit Select
                                    ' Range ">": the total must exceed sampai_range_achievement;
                                    ' mulai_range_achievement is not used.
                                    Case ">"
                                        If (readerku.GetDouble("total_achievement") > readerku2.GetDouble("sampai_range_achievement")) Then
                                            operator_inrange = readerku2.GetString("operator")
                                            Select Case operator_inrange
                                                Case "<"
                                                    If (achievement > readerku2.GetDouble("mulai_achievement")) And (achievement < readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">"
                                                    If (achievement > readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "<="
                                                    If (achievement >= readerku2.GetDouble("mulai_achievement")) And (achievement <= readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">="
                                                    If (achievement >= readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "="
                                                    If (achievement = readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                            End Select
                                        End If
                                        Exit Select
                                    ' Range "<=": the total must lie within the range, both bounds
                                    ' included.
                                    Case "<="
                                        If (readerku.GetDouble("total_achievement") >= readerku2.GetDouble("mulai_range_achievement")) And (readerku.GetDouble("total_achievement") <= readerku2.GetDouble("sampai_range_achievement")) Then
                                            operator_inrange = readerku2.GetString("operator")
                                            Select Case operator_inrange
                                                Case "<"
                                                    If (achievement > readerku2.GetDouble("mulai_achievement")) And (achievement < readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">"
                                                    If (achievement > readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "<="
                                                    If (achievement >= readerku2.GetDouble("mulai_achievement")) And (achievement <= readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">="
                                                    If (achievement >= readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "="
                                                    If (achievement = readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                            End Select
                                        End If
                                        Exit Select
                                    ' Range ">=": the total must be at or above
                                    ' sampai_range_achievement.
                                    Case ">="
                                        If (readerku.GetDouble("total_achievement") >= readerku2.GetDouble("sampai_range_achievement")) Then
                                            operator_inrange = readerku2.GetString("operator")
                                            Select Case operator_inrange
                                                Case "<"
                                                    If (achievement > readerku2.GetDouble("mulai_achievement")) And (achievement < readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">"
                                                    If (achievement > readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "<="
                                                    If (achievement >= readerku2.GetDouble("mulai_achievement")) And (achievement <= readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">="
                                                    If (achievement >= readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "="
                                                    If (achievement = readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                            End Select
                                        End If
                                        Exit Select
                                    ' Range "=": the total must equal either bound, compared as
                                    ' Doubles.
                                    Case "="
                                        If (readerku.GetDouble("total_achievement") = readerku2.GetDouble("mulai_range_achievement")) Or (readerku.GetDouble("total_achievement") = readerku2.GetDouble("sampai_range_achievement")) Then
                                            operator_inrange = readerku2.GetString("operator")
                                            Select Case operator_inrange
                                                Case "<"
                                                    If (achievement > readerku2.GetDouble("mulai_achievement")) And (achievement < readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">"
                                                    If (achievement > readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "<="
                                                    If (achievement >= readerku2.GetDouble("mulai_achievement")) And (achievement <= readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">="
                                                    If (achievement >= readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "="
                                                    If (achievement = readerku2.GetDouble("sampai_achievement")) Then
                                                        item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                    End If
                                                    detil_3 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                            End Select
                                        End If
                                        Exit Select
                                End Select
                            End While
                            ' When no scheme row paid a bonus (no row's range and percentage test
                            ' both passed), the row still has only code, name
                            ' and total, and is padded with six blanks to reach nine cells.
                            If item.SubItems.Count = 3 Then
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                            End If
                            ' When the scheme has no rows, the padding above has already run, so
                            ' six more blanks bring the row to fifteen cells. Only the first nine
                            ' fall under ListView1's columns, and the print handler copies only
                            ' those nine.
                            If detil_2 = False Then
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                            End If
                            ' The scheme reader and conn2 are closed for each coordinator, so the
                            ' next coordinator can open a new reader on conn2.
                            readerku2.Close()
                            sqlcommand2.Dispose()
                            conn2.Close()
                        End While
                        ' No collections in the month: a row with total "0" and bonus "0" keeps
                        ' the coordinator in the report, with nine cells like the other rows.
                        If detil_1 = False Then
                            no = no + 1
                            item = ListView1.Items.Add(readerku3.GetString("kode_coordinator"))
                            item.SubItems.Add(readerku3.GetString("nama_coordinator"))
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                        End If
                        ' Summary row. While ListView2 is empty, a new row is added and dv is set
                        ' to 3; after that, dv = 3 makes every later coordinator append a row too.
                        ' Each summary row copies the bonus from ListView1 cell 3 into its Bonus
                        ' column and leaves the other amounts blank for the zero-fill pass.
                        If ListView2.Items.Count <> 0 Then
                            If dv = 3 Then
                                item2 = ListView2.Items.Add(readerku3.GetString("kode_coordinator"))
                                item2.SubItems.Add(readerku3.GetString("nama_coordinator"))
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                ' Row no is the coordinator row built above, either from billing
                                ' or the zero row, so cell 3 holds its bonus, a blank, or "0".
                                item2.SubItems.Add(ListView1.Items(no).SubItems.Item(3).Text)
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                            Else
                                ' This branch finds an existing summary row with the same code and
                                ' overwrites its Bonus and Bonus Prestasi columns with detail
                                ' cells 3 and 4.
                                Dim xj2 As Integer
                                For xj2 = 0 To ListView2.Items.Count - 1
                                    If ListView2.Items(xj2).Text = readerku3.GetString("kode_coordinator") Then
                                        ListView2.Items(xj2).SubItems.Item(4).Text = ListView1.Items(no).SubItems.Item(3).Text
                                        ListView2.Items(xj2).SubItems.Item(5).Text = ListView1.Items(no).SubItems.Item(4).Text
                                    End If
                                Next
                            End If
                        Else
                            ' First summary row. Setting dv to 3 afterwards sends every later
                            ' coordinator in this click to the append branch above.
                            item2 = ListView2.Items.Add(readerku3.GetString("kode_coordinator"))
                            item2.SubItems.Add(readerku3.GetString("nama_coordinator"))
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add(ListView1.Items(no).SubItems.Item(3).Text)
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            dv = 3
                        End If
                        ' The billing reader and conn are closed for each coordinator, and conn is
                        ' reopened at the top of the next iteration. total_incentive and ths_bonus
                        ' restart at zero.
                        readerku.Close()
                        sqlcommand.Dispose()
                        conn.Close()
                        total_incentive = 0 : ths_bonus = 0
                    End While
                    ' After the last coordinator, the outer reader and conn3 are released.
                    readerku3.Close()
                    sqlcommand3.Dispose()
                    connect.conn3.Close()
                    '------------------------------------------------------------------------------------------------------
                Else
                    ' Single-coordinator path. It follows the same steps as the "all" loop, but
                    ' takes the code and name from ComboBox1's "code - name" text, as parts 0 and
                    ' 1 of a split on " - ".
                    detil_1 = False
                    If connect.conn.State = ConnectionState.Open Then

                    Else
                        conn.Open()
                    End If
                    q = "select coordinator_code, sum(b.pay) as total_achievement  from billing a, billing_detail b where a.nomor_sales_order = b.nomor_sales_order and month(b.collection_date) = @bulan and year(b.collection_date) = @tahun and b.lhi_no <> '' and b.pay = b.kredit and b.coordinator_code = @kode and b.installment <> 1 group by coordinator_code"
                    sqlcommand = New MySqlCommand(q, conn)
                    sqlcommand.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                    sqlcommand.Parameters.AddWithValue("@tahun", TextBox2.Text)
                    ' Only the text before the first " - " is bound as the code. Part 1, used as
                    ' the name below, stops at any further " - ".
                    sqlcommand.Parameters.AddWithValue("@kode", Split(ComboBox1.Text, " - ")(0))
                    readerku = sqlcommand.ExecuteReader
                    While readerku.Read
                        detil_1 = True
                        no = no + 1
                        item = ListView1.Items.Add(Split(ComboBox1.Text, " - ")(0))
                        item.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                        item.SubItems.Add(format_currency(readerku.GetString("total_achievement")))
                        ' Same percentage of 1,000,000 as in the "all" path: 1,200,000 gives 120.
                        achievement = ((readerku.GetString("total_achievement") / 1000000) * 100)
                        If connect.conn2.State = ConnectionState.Open Then
                        Else
                            conn2.Open()
                        End If
                        detil_2 = False
                        q2 = "select * from scheme_bonus_coordinator where bonus_number = @bonus "
                        sqlcommand2 = New MySqlCommand(q2, conn2)
                        sqlcommand2.Parameters.AddWithValue("@bonus", ComboBox5.Text)
                        readerku2 = sqlcommand2.ExecuteReader
                        ' The scheme scan works as in the "all" path: rows are tested in the order
                        ' returned, and the first paid bonus ends the loop.
                        While readerku2.Read
                            detil_2 = True
                            detil_3 = False
                            operator_range = readerku2.GetString("operator_range")
                            Select Case operator_range
                                Case "<"
                                    ' Range "<": strictly inside the range, so a total equal to
                                    ' either bound fails.
                                    If (readerku.GetDouble("total_achievement") > readerku2.GetDouble("mulai_range_achievement")) And (readerku.GetDouble("total_achievement") < readerku2.GetDouble("sampai_range_achievement")) Then
                                        operator_inrange = readerku2.GetString("operator")
                                        Select Case operator_inrange
                                            Case "<"
                                                ' Inner "<": both percentage bounds are excluded.
                                                If (achievement > readerku2.GetDouble("mulai_achievement")) And (achievement < readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">"
                                                ' Inner ">": only sampai_achievement is tested.
                                                If (achievement > readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "<="
                                                ' Inner "<=": both percentage bounds are included.
                                                If (achievement >= readerku2.GetDouble("mulai_achievement")) And (achievement <= readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">="
                                                ' Inner ">=": sampai_achievement itself pays.
                                                If (achievement >= readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "="
                                                ' Inner "=": exact Double match against
                                                ' sampai_achievement.
                                                If (achievement = readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                        End Select
                                    End If
                                    Exit Select
                                Case ">"
                                    ' Range ">": only sampai_range_achievement is tested against
                                    ' the total.
                                    If (readerku.GetDouble("total_achievement") > readerku2.GetDouble("sampai_range_achievement")) Then
                                        operator_inrange = readerku2.GetString("operator")
                                        Select Case operator_inrange
                                            Case "<"
                                                If (achievement > readerku2.GetDouble("mulai_achievement")) And (achievement < readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">"
                                                If (achievement > readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "<="
                                                If (achievement >= readerku2.GetDouble("mulai_achievement")) And (achievement <= readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">="
                                                If (achievement >= readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "="
                                                If (achievement = readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                        End Select
                                    End If
                                    Exit Select
                                Case "<="
                                    ' Range "<=": the total may equal either range bound.
                                    If (readerku.GetDouble("total_achievement") >= readerku2.GetDouble("mulai_range_achievement")) And (readerku.GetDouble("total_achievement") <= readerku2.GetDouble("sampai_range_achievement")) Then
                                        operator_inrange = readerku2.GetString("operator")
                                        Select Case operator_inrange
                                            Case "<"
                                                If (achievement > readerku2.GetDouble("mulai_achievement")) And (achievement < readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">"
                                                If (achievement > readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "<="
                                                If (achievement >= readerku2.GetDouble("mulai_achievement")) And (achievement <= readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">="
                                                If (achievement >= readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "="
                                                If (achievement = readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                        End Select
                                    End If
                                    Exit Select
                                Case ">="
                                    ' Range ">=": the total may equal sampai_range_achievement.
                                    If (readerku.GetDouble("total_achievement") >= readerku2.GetDouble("sampai_range_achievement")) Then
                                        operator_inrange = readerku2.GetString("operator")
                                        Select Case operator_inrange
                                            Case "<"
                                                If (achievement > readerku2.GetDouble("mulai_achievement")) And (achievement < readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">"
                                                If (achievement > readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "<="
                                                If (achievement >= readerku2.GetDouble("mulai_achievement")) And (achievement <= readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">="
                                                If (achievement >= readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "="
                                                If (achievement = readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                        End Select
                                    End If
                                    Exit Select
                                Case "="
                                    ' Range "=": the total must equal mulai_range_achievement or
                                    ' sampai_range_achievement exactly.
                                    If (readerku.GetDouble("total_achievement") = readerku2.GetDouble("mulai_range_achievement")) Or (readerku.GetDouble("total_achievement") = readerku2.GetDouble("sampai_range_achievement")) Then
                                        operator_inrange = readerku2.GetString("operator")
                                        Select Case operator_inrange
                                            Case "<"
                                                If (achievement > readerku2.GetDouble("mulai_achievement")) And (achievement < readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">"
                                                If (achievement > readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "<="
                                                If (achievement >= readerku2.GetDouble("mulai_achievement")) And (achievement <= readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">="
                                                If (achievement >= readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "="
                                                If (achievement = readerku2.GetDouble("sampai_achievement")) Then
                                                    item.SubItems.Add(format_currency(readerku2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_incentive = total_incentive + readerku2.GetDouble("bonus")
                                                End If
                                                detil_3 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                        End Select
                                    End If
                                    Exit Select
                            End Select
                        End While
                        ' Nothing paid: the row is padded to nine cells, as in the "all" path.
                        If item.SubItems.Count = 3 Then
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                        End If
                        ' A scheme with no rows runs both paddings here too, giving fifteen cells.
                        If detil_2 = False Then
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                        End If
                        readerku2.Close()
                        sqlcommand2.Dispose()
                        conn2.Close()
                    End While
                    ' No collections for the selected coordinator: a row with "0" total and "0"
                    ' bonus is added instead.
                    If detil_1 = False Then
                        no = no + 1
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

                    ' In this path ListView2 is still empty at this point, because it was cleared
                    ' at the start and nothing else adds to it. The new-row branch at the end is
                    ' the one taken.
                    If ListView2.Items.Count <> 0 Then
                        If dv = 3 Then
                            item2 = ListView2.Items.Add(Split(ComboBox1.Text, " - ")(0))
                            item2.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            ' Cell 3 of row no is the coordinator's bonus, or "0" when there were
                            ' no collections.
                            item2.SubItems.Add(ListView1.Items(no).SubItems.Item(3).Text)
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                        Else
                            Dim xj2 As Integer
                            For xj2 = 0 To ListView2.Items.Count - 1
                                If ListView2.Items(xj2).Text = Split(ComboBox1.Text, " - ")(0) Then
                                    ListView2.Items(xj2).SubItems.Item(4).Text = ListView1.Items(no).SubItems.Item(3).Text
                                    ListView2.Items(xj2).SubItems.Item(5).Text = ListView1.Items(no).SubItems.Item(4).Text
                                End If
                            Next
                        End If
                    Else
                        item2 = ListView2.Items.Add(Split(ComboBox1.Text, " - ")(0))
                        item2.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add(ListView1.Items(no).SubItems.Item(3).Text)
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        dv = 3
                    End If
                    ' The billing reader and conn are released once this coordinator is done.
                    readerku.Close()
                    sqlcommand.Dispose()
                    conn.Close()
                    total_incentive = 0 : ths_bonus = 0
                End If

                ' A blank nine-cell spacer row ends the section, and no moves past it.
                no = no + 1
                item = ListView1.Items.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                no = no + 1
            End If
        End If
        '------------------------------------------------------------------------------------------------------
        If ListView2.Items.Count <> 0 Then
            Dim xj As Integer
            For xj = 0 To ListView2.Items.Count - 1
                ' w3 is declared inside the loop and reset, so each summary row starts its sum at
                ' 0.
                Dim w3 As Double
                w3 = 0
                ' A blank cell would make the conversion below fail, so each empty amount is
                ' turned into "0" first.
                If ListView2.Items(xj).SubItems.Item(2).Text = "" Then
                    ListView2.Items(xj).SubItems.Item(2).Text = "0"
                End If
                If ListView2.Items(xj).SubItems.Item(3).Text = "" Then
                    ListView2.Items(xj).SubItems.Item(3).Text = "0"
                End If
                If ListView2.Items(xj).SubItems.Item(4).Text = "" Then
                    ListView2.Items(xj).SubItems.Item(4).Text = "0"
                End If
                If ListView2.Items(xj).SubItems.Item(5).Text = "" Then
                    ListView2.Items(xj).SubItems.Item(5).Text = "0"
                End If
                If ListView2.Items(xj).SubItems.Item(6).Text = "" Then
                    ListView2.Items(xj).SubItems.Item(6).Text = "0"
                End If
                If ListView2.Items(xj).SubItems.Item(7).Text = "" Then
                    ListView2.Items(xj).SubItems.Item(7).Text = "0"
                End If
                If ListView2.Items(xj).SubItems.Item(8).Text = "" Then
                    ListView2.Items(xj).SubItems.Item(8).Text = "0"
                End If
                ' Dots are removed before conversion, so "1.500.000" counts as 1500000, and Int
                ' drops any fraction. A row with Bonus "1.500.000" and every other amount "0" gets
                ' a total of 1500000.
                w3 = Int((Replace(ListView2.Items(xj).SubItems.Item(2).Text, ".", ""))) + Int((Replace(ListView2.Items(xj).SubItems.Item(3).Text, ".", ""))) + Int((Replace(ListView2.Items(xj).SubItems.Item(4).Text, ".", ""))) + Int((Replace(ListView2.Items(xj).SubItems.Item(5).Text, ".", ""))) + Int((Replace(ListView2.Items(xj).SubItems.Item(6).Text, ".", ""))) + Int((Replace(ListView2.Items(xj).SubItems.Item(7).Text, ".", ""))) + Int((Replace(ListView2.Items(xj).SubItems.Item(8).Text, ".", "")))
                ' Column 9 exists because every summary row is created with ten cells.
                ListView2.Items(xj).SubItems.Item(9).Text = format_currency(w3)
            Next
        End If

    End Sub
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        ' Any runtime error in this handler is skipped, and execution continues with the next
        ' statement.
        On Error Resume Next
        Dim kodenya As String
        Dim x As Integer
        Dim j As Integer = 0
        If ListView1.Items.Count = 0 Then

        Else
            j = ListView1.SelectedItems.Count

            If ListView1.SelectedItems.Count = 0 Then
                Exit Sub
            End If

        End If
    End Sub
    ''' <summary>
    ''' Prints one of the two grids. The choice dialog returns "1" for its first option (Show
    ''' Detail), which prints every row of ListView1, including the title, caption and spacer rows.
    ''' It returns "2" for the second option, which prints ListView2. The chosen grid is copied cell
    ''' by cell into a one-table DataSet of string columns, which the report is bound to.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Nothing is printed while the detail grid is empty. The same check covers option 2,
        ' because ListView2 is only filled together with ListView1.
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        Dim jenis As pilihan_cetak
        jenis = New pilihan_cetak
        jenis.RadioButton1.Text = "Show Detail"
        jenis.RadioButton2.Text = "Not Show Detail"
        jenis.ShowDialog()
        ' jenis.value is read after the modal dialog closes. Only "1" and "2" lead to a report,
        ' and any other value prints nothing.
        If jenis.value <> "" Then
            If jenis.value = "1" Then
                Dim report As New incentive_bonus_colection_cetak
                Dim dr As DataRow = Nothing
                Dim DS As New DataSet
                ' Field1 to Field9 match ListView1's nine cells one to one.
                DS.Tables.Add("ListViewData")
                With DS.Tables(0).Columns
                    .Add("Field1", System.Type.GetType("System.String"))
                    .Add("Field2", System.Type.GetType("System.String"))
                    .Add("Field3", System.Type.GetType("System.String"))
                    .Add("Field4", System.Type.GetType("System.String"))
                    .Add("Field5", System.Type.GetType("System.String"))
                    .Add("Field6", System.Type.GetType("System.String"))
                    .Add("Field7", System.Type.GetType("System.String"))
                    .Add("Field8", System.Type.GetType("System.String"))
                    .Add("Field9", System.Type.GetType("System.String"))
                End With
                Dim lvi As ListViewItem
                ' Each row must have at least nine cells, because SubItems(8) is read. Rows built
                ' by Button1_Click have nine or more, and any cells beyond the ninth are left out.
                For Each lvi In ListView1.Items
                    dr = DS.Tables(0).NewRow
                    dr(0) = lvi.SubItems(0).Text
                    dr(1) = lvi.SubItems(1).Text
                    dr(2) = lvi.SubItems(2).Text
                    dr(3) = lvi.SubItems(3).Text
                    dr(4) = lvi.SubItems(4).Text
                    dr(5) = lvi.SubItems(5).Text
                    dr(6) = lvi.SubItems(6).Text
                    dr(7) = lvi.SubItems(7).Text
                    dr(8) = lvi.SubItems(8).Text
                    DS.Tables(0).Rows.Add(dr)
                Next

                report.SetDataSource(DS)
                Dim oText As CrystalDecisions.CrystalReports.Engine.TextObject
                ' The report must contain a text object named text4, which receives the title.
                oText = report.ReportDefinition.ReportObjects("text4") 'mencari textbox berdasarkan nama textboxnya
                oText.Text = "Incentive and Bonus Coordinator"
                ' The report goes into form_cetak's viewer, which is shown modally. The DataSet is
                ' disposed only after the preview is closed.
                form_cetak.CrystalReportViewer2.ReportSource = report
                form_cetak.ShowDialog()
                DS.Dispose()
                DS = Nothing
            ElseIf jenis.value = "2" Then
                ' Option 2 has its own empty check, this time on ListView2.
                If ListView2.Items.Count = 0 Then
                    Exit Sub
                End If
                Dim report As New incentive_bonus_collection_detail_cetak
                Dim dr As DataRow = Nothing
                Dim DS As New DataSet
                DS.Tables.Add("ListViewData")
                With DS.Tables(0).Columns
                    .Add("Field1", System.Type.GetType("System.String"))
                    .Add("Field2", System.Type.GetType("System.String"))
                    .Add("Field3", System.Type.GetType("System.String"))
                    .Add("Field4", System.Type.GetType("System.String"))
                    .Add("Field5", System.Type.GetType("System.String"))
                    .Add("Field6", System.Type.GetType("System.String"))
                    .Add("Field7", System.Type.GetType("System.String"))
                    .Add("Field8", System.Type.GetType("System.String"))
                    .Add("Field9", System.Type.GetType("System.String"))
                    .Add("Field10", System.Type.GetType("System.String"))
                End With
                Dim lvi As ListViewItem
                ' Ten cells per summary row, matching ListView2's ten columns and Field1 to
                ' Field10.
                For Each lvi In ListView2.Items
                    dr = DS.Tables(0).NewRow
                    dr(0) = lvi.SubItems(0).Text
                    dr(1) = lvi.SubItems(1).Text
                    dr(2) = lvi.SubItems(2).Text
                    dr(3) = lvi.SubItems(3).Text
                    dr(4) = lvi.SubItems(4).Text
                    dr(5) = lvi.SubItems(5).Text
                    dr(6) = lvi.SubItems(6).Text
                    dr(7) = lvi.SubItems(7).Text
                    dr(8) = lvi.SubItems(8).Text
                    dr(9) = lvi.SubItems(9).Text
                    DS.Tables(0).Rows.Add(dr)
                Next

                report.SetDataSource(DS)
                Dim oText As CrystalDecisions.CrystalReports.Engine.TextObject
                oText = report.ReportDefinition.ReportObjects("text4") 'mencari textbox berdasarkan nama textboxnya
                oText.Text = "Incentive and Bonus Coordinator"
                form_cetak.CrystalReportViewer2.ReportSource = report
                form_cetak.ShowDialog()
                DS.Dispose()
                DS = Nothing
            End If
        End If

    End Sub
    'navigasi data
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        ' Steps back one page, stopping at offset 0. From 200–250 it moves to 100–200, and from
        ' offset 50 it moves to 0–100.
        If limit_awal - interval < 0 Then
            limit_awal = 0 : limit_akhir = interval
        Else
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        End If
        Dim q, q2 As String
        ' The page query always asks for interval rows from the new offset. The "select" call
        ' refills ListView1, then "navigasi" recounts so the label and buttons match the new
        ' bounds.
        q = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(q, "select", "")
        q2 = commandsql_umumqount
        execute_commandsql(q2, "navigasi", "")
    End Sub
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        ' Steps forward one page. If a full step would pass the total, the end is clamped to the
        ' total: with 250 records, 100–200 becomes 200–250, while 0–100 becomes 100–200.
        If limit_akhir + interval > jumlah_record Then
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        Else
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        End If
        Dim q, q2 As String
        q = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(q, "select", "")
        q2 = commandsql_umumqount
        execute_commandsql(q2, "navigasi", "")
    End Sub
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        ' Returns to the first page. Here the limit count is limit_akhir, which equals interval,
        ' so the query reads the first 100 rows.
        limit_awal = 0
        limit_akhir = interval
        Dim q, q2 As String
        q = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(q, "select", "")
        q2 = commandsql_umumqount
        execute_commandsql(q2, "navigasi", "")
    End Sub
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        ' The last page starts at total - 1 rounded down to a multiple of 100: with 250 records
        ' the offset is 249 − 49 = 200. The count given to limit is the full total, 250, and MySQL
        ' returns only the 50 rows that remain. With 100 records or fewer the offset is 0.
        If jumlah_record - interval > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        ' Setting limit_akhir to the total makes the "navigasi" check see the final page and
        ' switch off next1 and last1.
        limit_akhir = jumlah_record
        Dim q, q2 As String
        q = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(q, "select", "")
        q2 = commandsql_umumqount
        execute_commandsql(q2, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Formats a date value as "yyyy-mm-dd hh:mm:ss" text for a SQL literal, padding month, day,
    ''' hour, minute and second to two digits: month 3, day 5 and hour 9 become "03", "05" and "09".
    ''' CDate reads a string argument in the current culture's date format and raises
    ''' InvalidCastException when it cannot parse it.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput) As Object
        Dim y, m, d, h, n, s As String

        ' The parts are stored as strings so that Len can count their digits.
        y = Year(CDate(dateInput))
        m = Month(CDate(dateInput))
        d = Microsoft.VisualBasic.Day(CDate(dateInput))

        ' Hour returns 0 to 23, so the time is on a 24-hour clock: two in the afternoon becomes
        ' "14".
        h = Hour(CDate(dateInput))
        n = Minute(CDate(dateInput))
        s = Second(CDate(dateInput))

        ' A one-digit value gets a leading zero, so 7 minutes past becomes "07" and the string
        ' keeps a fixed width.
        If Len(h) = 1 Then
            h = "0" & h
        ElseIf Len(h) = 0 Then
            h = "00"
        End If

        If Len(n) = 1 Then
            n = "0" & n
        ElseIf Len(n) = 0 Then
            n = "00"
        End If

        If Len(s) = 1 Then
            s = "0" & s
        ElseIf Len(s) = 0 Then
            s = "00"
        End If

        If Len(d) = 1 Then
            d = "0" & d
        ElseIf Len(d) = 0 Then
            d = "00"
        End If

        If Len(m) = 1 Then
            m = "0" & m
        ElseIf Len(m) = 0 Then
            m = "00"
        End If

        ' The year is not padded. A four-digit year gives the usual 19-character date-time form.
        toSQLDate = y & "-" & m & "-" & d & " " & h & ":" & n & ":" & s
        toSQLDate = toSQLDate
    End Function
    ''' <summary>
    ''' Uses the same padding as toSQLDate, but the result holds only year, month and day: month 3
    ''' and day 5 become "-03-05" after the year.
    ''' </summary>
    Public Function toSQLDate2(ByVal dateInput) As Object
        Dim y, m, d, h, n, s As String

        y = Year(CDate(dateInput))
        m = Month(CDate(dateInput))
        d = Microsoft.VisualBasic.Day(CDate(dateInput))

        h = Hour(CDate(dateInput))
        n = Minute(CDate(dateInput))
        s = Second(CDate(dateInput))

        If Len(h) = 1 Then
            h = "0" & h
        ElseIf Len(h) = 0 Then
            h = "00"
        End If

        If Len(n) = 1 Then
            n = "0" & n
        ElseIf Len(n) = 0 Then
            n = "00"
        End If

        If Len(s) = 1 Then
            s = "0" & s
        ElseIf Len(s) = 0 Then
            s = "00"
        End If

        If Len(d) = 1 Then
            d = "0" & d
        ElseIf Len(d) = 0 Then
            d = "00"
        End If

        If Len(m) = 1 Then
            m = "0" & m
        ElseIf Len(m) = 0 Then
            m = "00"
        End If

        ' A four-digit year gives a 10-character date with no time part.
        toSQLDate2 = y & "-" & m & "-" & d
        toSQLDate2 = toSQLDate2
    End Function
    ''' <summary>
    ''' Column widths are fixed pixel values taken from the grid width when DataGrid_datafield runs.
    ''' Rebuilding the columns on every resize keeps them proportional.
    ''' </summary>
    Private Sub report_actual_of_sales_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub


    ''' <summary>
    ''' Lists the distinct product codes delivered between two dates, using sales whose deli_date
    ''' falls in the inclusive range. The codes are joined with "|", and the count is placed in
    ''' front with no separator: codes A1 and B2 give "2A1|B2", and no rows give "0". conn is used
    ''' as it is, so the caller must have it open; only the reader is closed here.
    ''' </summary>
    Public Function checking_product(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim sqlCommand As MySqlCommand
        Dim query As String
        Dim myreader, myreader2 As MySqlDataReader
        Dim departement_code, departement_name As String
        Dim w As Integer
        checking_product = ""

        ' Both bounds pass through toSQLDate, so they compare as full date-times. An ending date
        ' with no time part becomes 00:00:00, which leaves out deliveries later that day.
        query = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"

        sqlCommand = New MySqlCommand(query, conn)
        myreader = sqlCommand.ExecuteReader
        w = 0
        ' w counts the codes as they are joined, and the first code goes in without a leading "|".
        While myreader.Read
            If checking_product = "" Then
                checking_product = myreader.GetString("product_code")
            Else
                checking_product = checking_product & "|" & myreader.GetString("product_code")
            End If
            w = w + 1
        End While

        myreader.Close()
        sqlCommand.Dispose()
        ' The count is added after the loop, so it sits directly against the first code.
        checking_product = CStr(w) & checking_product
    End Function

    ''' <summary>
    ''' Runs the same query as checking_product over the same inclusive date range and returns the
    ''' result in the same count-prefixed, |-joined form. conn must likewise already be open.
    ''' </summary>
    Public Function checking_product_compound(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim sqlCommand As MySqlCommand
        Dim query As String
        Dim myreader, myreader2 As MySqlDataReader
        Dim departement_code, departement_name As String
        Dim w As Integer
        checking_product_compound = ""

        ' As in checking_product, both bounds are full date-times built by toSQLDate.
        query = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"
        sqlCommand = New MySqlCommand(query, conn)
        myreader = sqlCommand.ExecuteReader
        w = 0
        While myreader.Read
            If checking_product_compound = "" Then
                checking_product_compound = myreader.GetString("product_code")
            Else
                checking_product_compound = checking_product_compound & "|" & myreader.GetString("product_code")
            End If
            w = w + 1
        End While

        myreader.Close()
        sqlCommand.Dispose()
        ' The count of codes is placed directly in front of the joined list: three codes give "3"
        ' followed by the first code.
        checking_product_compound = CStr(w) & checking_product_compound
    End Function

    ''' <summary>
    ''' A typed apostrophe is swallowed: the form beeps and the key is replaced with Chr(0), so
    ''' nothing is inserted. All other keys pass through unchanged.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If CStr(e.KeyChar) = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If

    End Sub
End Class
