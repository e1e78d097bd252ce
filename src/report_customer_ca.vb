Imports MySql.Data.MySqlClient
Public Class report_customer_ca
    ''' <summary>
    ''' Holds the base report query without any LIMIT clause. Button2_Click sets it, and each paging
    ''' handler appends " limit offset,count" to it, so the paging buttons only work after a report
    ''' has been run once.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Holds the count query over the same work table. Every page change re-runs it in "navigasi"
    ''' mode, which refreshes jumlah_record, the range label and the four paging buttons.
    ''' </summary>
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' Zero-based offset of the first row on the current page. It is used directly as the LIMIT
    ''' offset and shown as limit_awal + 1 in the label. For example, offset 100 is shown as "101 -
    ''' ...".
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' End position of the current page, normally limit_awal + interval. next1 and last1 clamp it
    ''' to jumlah_record on the final page. The load handler overwrites the initial value of 1 with
    ''' interval.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total row count from the most recent "count" or "navigasi" call to execute_commandsql. next1
    ''' and last1 read it to clamp or compute the last page, so it must be refreshed after each
    ''' query change.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size, used both as the LIMIT row count and as the step for next/previous. With 100, a
    ''' total of 250 rows gives pages starting at offsets 0, 100 and 200.
    ''' </summary>
    Dim interval As Integer = 100

    ''' <summary>
    ''' Branch code that restricts the report. Non-ADM users get it from the status label tag at
    ''' load. ADM users get it from the ComboBox5 lookup, and an empty selection there resets it to
    ''' "". Button2_Click compares it with the cabang column when a branch is selected.
    ''' </summary>
    Dim kode_branc As String = ""
    ''' <summary>
    ''' Reads the connection file through cek_file_koneksi and baca_file_koneksi and connects with
    ''' connect_database1. It returns False when the file is missing, when the read result equals
    ''' "rusak", or when the connection attempt fails, and True only when connect_database1
    ''' succeeds.
    ''' </summary>
    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            Dim data_baca As String
            Dim server, username, password, port As String
            data_baca = baca_file_koneksi("vndlnx.dll")
            If data_baca <> "rusak" Then
                ' The file content is pipe-delimited. Fields 1 to 4 are server, username, password
                ' and port, and field 0 is not read. Content with fewer than five fields makes
                ' these Split indexes raise IndexOutOfRangeException. The file is re-read for each
                ' field.
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                If connect_database1(server, username, password, port) = True Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Shared scratch row reused by the grid loader and by every picker dialog builder. It only
    ''' ever refers to the most recently added ListViewItem.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' Rebuilds the eleven report columns of ListView1. Their order must match the order in which
    ''' execute_commandsql adds SubItems in its "select" case, so changing one means changing the
    ''' other. The width percentages add up to exactly 100 (5+5+5+10+10+5+15+20+5+5+15).
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        Dim cl_kanan1 As New ColumnHeader

        ' Clearing first makes the function repeatable. It runs at load, on every resize and
        ' before each report load, and without the clear each call would append another eleven
        ' columns.
        ListView1.Columns.Clear()
        ListView1.View = System.Windows.Forms.View.Details

        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("Month", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Year", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collection Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collection Name", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Due date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Invoice Number", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Code", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Name", pengaturan(20), HorizontalAlignment.Left)
        ListView1.Columns.Add("Address", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Category", pengaturan(5), HorizontalAlignment.Left)
        ' Right alignment suits the currency text produced by format_currency for the total.
        ListView1.Columns.Add("Total", pengaturan(15), HorizontalAlignment.Right)

        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Converts a percentage into a pixel width of ListView1, truncated by Int. For example, a
    ''' width of 755 with persen 15 gives 755*15/100 = 113.25, which becomes 113.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer

        ' Because the width is read at call time, resizing the form and calling DataGrid_datafield
        ' again rescales every column.
        Return (Int(ListView1.Width * persen / 100))

    End Function
    ''' <summary>
    ''' Gates the report button on the first pipe-delimited field of a Menu_Utama button tag. A
    ''' value of "0" disables Button2, and any other value enables it.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem195.Tag, "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True

        End If
    End Function

    ''' <summary>
    ''' Load order matters here. Paging is reset, the filter combos get defaults, branch handling is
    ''' chosen by role, the province list is filled, the grid columns are built, the year is
    ''' defaulted and authorization is applied before logging.
    ''' </summary>
    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        limit_awal = 0
        limit_akhir = interval
        ' The label format is "first - last dari total". The same pattern is produced later by the
        ' "navigasi" branch of execute_commandsql.
        ToolStripLabel1.Text = "0" & " - " & "0" & " dari " & "0"
        ' Items(0) requires each of ComboBox1 and ComboBox2 to have at least one design-time item.
        ' Otherwise load raises an out-of-range exception.
        ComboBox1.Text = ComboBox1.Items(0).ToString
        ComboBox2.Text = ComboBox2.Items(0).ToString
        ' A status tag of "ADM" shows the branch picker and fills it through cek_branc. Any other
        ' tag hides the picker and fixes kode_branc to that tag value.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then

            Label3.Visible = True
            ComboBox5.Visible = True
            cek_branc()
        Else

            Label3.Visible = False
            ComboBox5.Visible = False
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If

        ComboBox8.Items.Clear()
        Dim sql_jml, data_baca As String
        Dim commandbranch As MySqlCommand
        sql_jml = "select count(*) from master_provinsi"
        ' The count is checked first through execute_commandsql, which closes conn when it
        ' finishes. That is why conn is explicitly opened again before the reader is created.
        If Val(execute_commandsql(sql_jml, "count", "")) <> 0 Then

            conn.Open()
            data_baca = "select *from master_provinsi order by nama_provinsi asc"
            commandbranch = New MySqlCommand(data_baca, conn)
            Dim reader As MySqlDataReader
            reader = commandbranch.ExecuteReader
            ' The leading blank entry lets the user leave the province unselected. The LostFocus
            ' and KeyPress handlers treat empty text as "no province".
            ComboBox8.Items.Add("")
            Do While reader.Read
                ComboBox8.Items.Add(reader.GetString("nama_provinsi"))
            Loop
            reader.Close()
            commandbranch.Dispose()

            conn.Close()
        Else
            ComboBox8.Items.Clear()

        End If
        DataGrid_datafield()
        ' Defaults the year box to the current year. Button2_Click rejects the run if the box is
        ' blank or holds only spaces.
        TextBox3.Text = Year(Now())
        autorisasi_user()

        logging("Open form of report customer ca")
    End Sub
    ''' <summary>
    ''' Runs a SQL string in one of four modes chosen by jenis_query. "select" fills ListView1,
    ''' "count" returns the scalar as text, "navigasi" counts and updates the pager, and any other
    ''' value executes and discards the rows. It returns "fail" when konek_database fails, "done"
    ''' for select, navigasi and other modes, and the Str of the count for "count".
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim link As String
        Dim command1 As MySqlCommand
        Dim but(10) As Integer
        Dim cll, alamat As String
        Dim q As Integer
        Dim x As MySqlDataReader
        Dim cor() As String
        ' Closes conn before reconnecting, so that the Open below is not attempted on a connection
        ' a caller left open.
        conn.Close()
        execute_commandsql = ""

        If konek_database() = True Then
            conn.Open()
            command1 = New MySqlCommand(commandsql, conn)

            ' Callers rely on the return text. "fail" aborts Button2_Click, while Val or Int of
            ' the "count" result drives the combo reloads.
            Select Case jenis_query
                Case "select"

                    ' The result set must contain the columns bulan, tahun, code_collector,
                    ' nama_collector, duedatemin, invoice_number, customer_code,
                    ' identitas_customer, category and total. GetString by name raises an error if
                    ' any of them is missing.
                    ListView1.Items.Clear()
                    x = command1.ExecuteReader
                    q = 0
                    Do While x.Read

                        item = ListView1.Items.Add(x.GetString("bulan"))
                        item.SubItems.Add(x.GetString("tahun"))
                        item.SubItems.Add(x.GetString("code_collector"))
                        item.SubItems.Add(x.GetString("nama_collector"))

                        ' The due date arrives as a string and is converted to Date using the
                        ' current culture. It is then re-rendered in dd/MM/yyyy form regardless of
                        ' how the database returned it.
                        Dim tgl_transaksi As Date = x.GetString("duedatemin")
                        item.SubItems.Add(Format(tgl_transaksi, "dd/MM/yyyy"))
                        item.SubItems.Add(x.GetString("invoice_number"))
                        item.SubItems.Add(x.GetString("customer_code"))

                        ' identitas_customer is pipe-delimited with at least four fields. Fields 0
                        ' and 1 are joined with "/" into the Customer Name column, and fields 2
                        ' and 3 with " - " into the Address column. For example, "A|B|C|D" shows
                        ' "A/B" and "C - D". Fewer than four fields raises an exception.
                        Dim identitas_customer1 As String = x.GetString("identitas_customer")
                        item.SubItems.Add(Split(identitas_customer1, "|")(0) & "/" & Split(identitas_customer1, "|")(1))
                        item.SubItems.Add(Split(identitas_customer1, "|")(2) & " - " & Split(identitas_customer1, "|")(3))
                        item.SubItems.Add(x.GetString("category"))
                        item.SubItems.Add(format_currency(x.GetString("total")))

                        ' q starts at 0 and counts added rows, so Items(q) is the row just added.
                        ' Even rows get a light blue background and odd rows white, giving striped
                        ' rows on every page.
                        If q Mod 2 = 0 Then
                            ListView1.Items(q).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(q).BackColor = Color.White
                        End If

                        q = q + 1
                    Loop
                    x.Close()
                    command1.Dispose()
                    execute_commandsql = "done"
                Case "count"
                    ' ExecuteScalar returns an Object holding the count, which is converted
                    ' implicitly to Integer. Str prefixes a space for non-negative numbers, so 42
                    ' is returned as " 42". Callers pass it through Val or Int, which ignore the
                    ' space.
                    jumlah_record = command1.ExecuteScalar
                    execute_commandsql = Str(jumlah_record)
                    command1.Dispose()
                ' Counts the rows again, then uses limit_awal, limit_akhir and interval to set the
                ' range label and the four paging buttons. Example: with 250 rows at offset 0 and
                ' end 100, the label reads "1 - 100 dari 250" with next/last enabled. After last1
                ' the offset is 200 and the end 250, giving "201 - 250 dari 250" with
                ' first/previous enabled.
                Case "navigasi"

                    jumlah_record = command1.ExecuteScalar
                    ' Catches an offset at or past the total, which includes the empty result (0
                    ' rows at offset 0 shows "0 - 0 dari 0"). All navigation is disabled in this
                    ' case.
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
                            ' The total equals the clamped page end set by next1 or last1, so only
                            ' backward navigation stays enabled.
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

                    command1.Dispose()
                    execute_commandsql = "done"


                ' Used for statements that produce no rows worth reading. The reader is opened
                ' only so that the command executes, then closed right away.
                Case Else
                    x = command1.ExecuteReader
                    x.Close()
                    command1.Dispose()
                    execute_commandsql = "done"
            End Select
            ' Both connections are closed after each successful call. Any caller that reads with
            ' conn afterwards must open it again, as the lookup handlers do.
            conn.Close()
            conn2.Close()
        Else
            ' A failed connection leaves the grid, the label and jumlah_record untouched.
            execute_commandsql = "fail"
        End If
    End Function

    ''' <summary>
    ''' Sets how deep the area filter goes. Each level enables its own combo and picker button plus
    ''' every level above it, and disables the levels below. Provinsi is ComboBox8 with Button1,
    ''' Kabupaten adds ComboBox7 with Button3, Kecamatan adds ComboBox6 with Button4, and Desa adds
    ''' ComboBox4 with Button5.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Select Case ComboBox1.Text
            Case "Provinsi"
                ComboBox8.Enabled = True
                Button1.Enabled = True

                ComboBox7.Enabled = False
                Button3.Enabled = False

                ComboBox6.Enabled = False
                Button4.Enabled = False

                ComboBox4.Enabled = False
                Button5.Enabled = False
                ' The deeper combos are emptied as well as disabled, so Button2_Click sees their
                ' Text as empty for this level.
                ComboBox7.Text = ""
                ComboBox7.Items.Clear()
                ComboBox6.Text = ""
                ComboBox6.Items.Clear()
                ComboBox4.Text = ""
                ComboBox4.Items.Clear()

            Case "Kabupaten"
                ComboBox8.Enabled = True
                Button1.Enabled = True

                ComboBox7.Enabled = True
                Button3.Enabled = True

                ComboBox6.Enabled = False
                Button4.Enabled = False

                ComboBox4.Enabled = False
                Button5.Enabled = False
                ' At Kabupaten level, Kecamatan and Desa are reset. The province and kabupaten
                ' choices are kept.
                ComboBox6.Text = ""
                ComboBox6.Items.Clear()
                ComboBox4.Text = ""
                ComboBox4.Items.Clear()

            Case "Kecamatan"
                ComboBox8.Enabled = True
                Button1.Enabled = True

                ComboBox7.Enabled = True
                Button3.Enabled = True

                ComboBox6.Enabled = True
                Button4.Enabled = True

                ComboBox4.Enabled = False
                Button5.Enabled = False

                ' At Kecamatan level only Desa is reset.
                ComboBox4.Text = ""
                ComboBox4.Items.Clear()

            ' Desa enables all four levels and clears nothing, so any earlier selections remain.
            Case "Desa"
                ComboBox8.Enabled = True
                Button1.Enabled = True

                ComboBox7.Enabled = True
                Button3.Enabled = True

                ComboBox6.Enabled = True
                Button4.Enabled = True

                ComboBox4.Enabled = True
                Button5.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Returns early when the list is empty or has no selection. On Error Resume Next makes any
    ''' later failure in this handler continue silently.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        If ListView1.Items.Count = 0 Then Exit Sub
        If ListView1.SelectedItems.Count = 0 Then Exit Sub

    End Sub

    ''' <summary>
    ''' Runs the report. It validates the installment range and year, picks the branch, builds the
    ''' area prefix, and checks that locked targets exist for the month and year. It then empties
    ''' and refills the outstanding_collection work table, shows the first page, refreshes the pager
    ''' and opens the print form on that table.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim command1 As MySqlCommand
        Dim data_baca As String
        Dim baca As MySqlDataReader
        Dim datagrid_, query, query2, where1, where_cabang As String
        Dim awal1, akhir1 As Integer
        Dim order_by_query2, group_by_query2 As String
        Dim awalan As String = ""
        Dim a1 As Integer = 0
        Dim where_stok As String = ""
        Dim where_stok2 As String = ""
        Dim order_by_query As String = ""
        Dim group_by_query As String = ""

        Dim gr1 As String = ""
        Dim gr2 As String = ""
        Dim gr3 As String = ""
        Dim gr4 As String = ""

        Dim id_cp1 As String = "1"
        Dim gr_group_by1 As String = ""
        Dim groupby1 As String = ""
        Dim groupby_total As String = ""
        Dim where_product As String = ""
        Dim where_provinsi As String = ""

        ' Val returns 0 for empty or non-numeric text. That is what the zero checks below catch,
        ' since the key filters only let digits and backspace into TextBox2 and TextBox4.
        awal1 = Val(TextBox2.Text)
        akhir1 = Val(TextBox4.Text)

        datagrid_ = ""

        ' Paging restarts at the first page for every new run, so navigation from the previous
        ' report does not carry over.
        limit_awal = 0
        limit_akhir = interval

        connect.conn.Close()

        limit_awal = 0

        ' Both installment bounds must be non-zero. For example, entering 0 or leaving the box
        ' empty shows the message and stops before any database work.
        If TextBox2.Text = "" Or awal1 = 0 Then
            MsgBox("Please check installment", vbOKOnly + vbInformation, "Information")
            Exit Sub
        End If
        If TextBox4.Text = "" Or akhir1 = 0 Then
            MsgBox("Please check installment", vbOKOnly + vbInformation, "Information")
            Exit Sub
        End If

        ' ADM users take the branch name from ComboBox5. Others take the text after " : " in the
        ' status label, which raises an exception if that separator is missing. Below, only
        ' whether this value is empty matters. When it is not empty, the queries filter on cabang
        ' = kode_branc.
        Dim kode_cabang_select As String = ""
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            kode_cabang_select = ComboBox5.Text
        Else
            kode_cabang_select = Split(Menu_Utama.ToolStripStatusLabel5.Text, " : ")(1)
        End If

        If kode_branc <> "" Then
            where_stok = " and nomor_sales_order like '" & kode_branc & "-%'"
            where_stok2 = " and a.nomor_sales_order like '" & kode_branc & "-%'"
        End If

        ' The year must contain something other than spaces. It is later passed through
        ' MySqlHelper.EscapeString into the queries.
        If Replace(TextBox3.Text, " ", "") = "" Then
            MsgBox("Please, Fill of Year", vbInformation, "Information")

            Exit Sub
        End If

        ' This is the default grouping when no level matches. Each level branch below may replace
        ' it and where_product according to which combos have text.
        group_by_query2 = " group by a.customer_code"

        ' Branches on the chosen level. Within each level, nested checks on which combos have text
        ' decide the strings built. where_provinsi, the only one of these the inserts below use,
        ' is extended with the Tags of every combo at or above the level.
        Select Case ComboBox1.Text
            Case "Provinsi"
                If ComboBox8.Text = "" Then
                    group_by_query2 = " group by a.kode_provinsi"

                Else
                    where_product = " kode_provinsi = '" & ComboBox8.Tag & "'"
                    group_by_query2 = " and a.kode_provinsi = '" & ComboBox8.Tag & "' group by a.kode_provinsi, b.product_code"
                    ' For Provinsi the customer code prefix is the province Tag alone. For
                    ' example, Tag "12" makes the insert filter customer_code like '12%'.
                    where_provinsi = where_provinsi & ComboBox8.Tag
                End If

            Case "Kabupaten"
                If ComboBox8.Text = "" Then
                    If ComboBox7.Text = "" Then
                        group_by_query2 = " group by a.kode_provinsi,a.kode_kabupaten"
                    Else
                        group_by_query2 = " group by a.kode_provinsi,a.kode_kabupaten"
                        where_product = " kode_kabupaten = '" & ComboBox7.Tag & "'"
                    End If
                Else
                    If ComboBox7.Text = "" Then
                        where_product = " kode_provinsi = '" & ComboBox8.Tag & "'"
                        group_by_query2 = " and a.kode_provinsi = '" & ComboBox8.Tag & "' group by a.kode_provinsi,a.kode_kabupaten"
                    Else
                        group_by_query2 = "  and a.kode_provinsi = '" & ComboBox8.Tag & "'  and a.kode_kabupaten = '" & ComboBox7.Tag & "'  group by a.kode_provinsi,a.kode_kabupaten"
                        where_product = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "'"
                    End If
                End If
                ' The Tags are concatenated in hierarchy order. Province "12" and kabupaten "34"
                ' give the prefix "1234", matched as customer_code like '1234%'. A Tag of Nothing
                ' adds no characters, because & converts Nothing to an empty string.
                where_provinsi = where_provinsi & ComboBox8.Tag & ComboBox7.Tag
            Case "Kecamatan"
                If ComboBox8.Text = "" Then
                    If ComboBox7.Text = "" Then
                        If ComboBox6.Text = "" Then
                            group_by_query2 = " group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan"
                        Else
                            group_by_query2 = " and a.kode_kecamatan = '" & ComboBox6.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan"
                            where_product = " kode_kecamatan = '" & ComboBox6.Tag & "'"

                        End If
                    Else
                        If ComboBox6.Text = "" Then
                            group_by_query2 = " and a.kode_kabupaten = '" & ComboBox7.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan"
                            where_product = " kode_kabupaten = '" & ComboBox7.Tag & "'"
                        Else
                            group_by_query2 = " and a.kode_kabupaten = '" & ComboBox7.Tag & "' and a.kode_kecamatan = '" & ComboBox6.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan"
                            where_product = " kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "'"
                        End If
                    End If
                Else
                    If ComboBox7.Text = "" Then
                        If ComboBox6.Text = "" Then
                            where_product = " kode_provinsi = '" & ComboBox8.Tag & "'"
                            group_by_query2 = " and a.kode_provinsi = '" & ComboBox8.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan"
                        Else
                            group_by_query2 = " and a.kode_provinsi = '" & ComboBox8.Tag & "' and a.kode_kecamatan = '" & ComboBox6.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan"
                            where_product = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "'"
                        End If
                    Else
                        If ComboBox6.Text = "" Then
                            group_by_query2 = " and a.kode_provinsi = '" & ComboBox8.Tag & "' and a.kode_kabupaten = '" & ComboBox7.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan"
                            where_product = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "'"
                        Else
                            group_by_query2 = " and a.kode_provinsi = '" & ComboBox8.Tag & "' and a.kode_kabupaten = '" & ComboBox7.Tag & "' and a.kode_kecamatan = '" & ComboBox6.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan"
                            where_product = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "'"
                        End If
                    End If
                End If
                ' This level appends the kecamatan Tag after province and kabupaten. Whatever Tags
                ' the combos currently hold are concatenated, including any "0" placeholders set
                ' by the LostFocus handlers.
                where_provinsi = where_provinsi & ComboBox8.Tag & ComboBox7.Tag & ComboBox6.Tag

            Case "Desa"
                If ComboBox8.Text = "" Then
                    If ComboBox7.Text = "" Then
                        If ComboBox6.Text = "" Then
                            If ComboBox4.Text = "" Then
                                group_by_query2 = " group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa "
                            Else
                                group_by_query2 = " and a.kode_desa = '" & ComboBox4.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa "
                                where_product = " kode_desa = '" & ComboBox4.Tag & "'"
                            End If
                        Else
                            If ComboBox4.Text = "" Then
                                group_by_query2 = " and a.kode_kecamatan = '" & ComboBox6.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa"
                                where_product = " kode_kecamatan = '" & ComboBox6.Tag & "'"
                            Else
                                group_by_query2 = " and a.kode_kecamatan = '" & ComboBox6.Tag & "' and a.kode_desa = '" & ComboBox4.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa "
                                where_product = " kode_kecamatan = '" & ComboBox6.Tag & "' and kode_desa = '" & ComboBox4.Tag & "'"
                            End If
                        End If
                    Else
                        If ComboBox6.Text = "" Then
                            If ComboBox4.Text = "" Then
                                group_by_query2 = " and a.kode_kabupaten = '" & ComboBox7.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa"
                                where_product = " kode_kabupaten = '" & ComboBox7.Tag & "'"
                            Else
                                group_by_query2 = " and a.kode_kabupaten = '" & ComboBox7.Tag & "' and a.kode_desa = '" & ComboBox4.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa"
                                where_product = " kode_kabupaten = '" & ComboBox7.Tag & "' and kode_desa = '" & ComboBox4.Tag & "'"
                            End If
                        Else
                            If ComboBox4.Text = "" Then
                                group_by_query2 = " and a.kode_kabupaten = '" & ComboBox7.Tag & "' and a.kode_kecamatan = '" & ComboBox6.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa"
                                where_product = " kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "'"
                            Else
                                group_by_query2 = " and a.kode_kabupaten = '" & ComboBox7.Tag & "' and a.kode_kecamatan = '" & ComboBox6.Tag & "' and a.kode_desa = '" & ComboBox4.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa"
                                where_product = " kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "' and  kode_desa = '" & ComboBox4.Tag & "' "
                            End If
                        End If
                    End If
                Else
                    If ComboBox7.Text = "" Then
                        If ComboBox6.Text = "" Then
                            If ComboBox4.Text = "" Then
                                group_by_query2 = " and a.kode_provinsi = '" & ComboBox8.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa"
                            Else
                                group_by_query2 = " and a.kode_provinsi = '" & ComboBox8.Tag & "' and a.kode_desa = '" & ComboBox4.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa"
                                where_product = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_desa = '" & ComboBox4.Tag & "'"
                            End If
                        Else
                            If ComboBox4.Text = "" Then
                                group_by_query2 = " and a.kode_provinsi = '" & ComboBox8.Tag & "' and a.kode_kecamatan = '" & ComboBox6.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa"
                                where_product = " kode_provinsi = '" & ComboBox8.Tag & "' and  = '" & ComboBox6.Tag & "'"
                            Else
                                group_by_query2 = " and a.kode_provinsi = '" & ComboBox8.Tag & "' and a.kode_kecamatan = '" & ComboBox6.Tag & "' and a.kode_desa = '" & ComboBox4.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa"
                                where_product = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "' and kode_desa = '" & ComboBox4.Tag & "'"
                            End If
                        End If
                    Else
                        If ComboBox6.Text = "" Then
                            If ComboBox4.Text = "" Then
                                group_by_query2 = " and a.kode_provinsi = '" & ComboBox8.Tag & "' and a.kode_kabupaten = '" & ComboBox7.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa"
                                where_product = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "'"
                            Else
                                group_by_query2 = " and a.kode_provinsi = '" & ComboBox8.Tag & "' and a.kode_kabupaten = '" & ComboBox7.Tag & "' and a.kode_desa = '" & ComboBox4.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa"
                                where_product = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_desa = '" & ComboBox4.Tag & "'"
                            End If
                        Else
                            If ComboBox4.Text = "" Then
                                group_by_query2 = " and a.kode_provinsi = '" & ComboBox8.Tag & "' and a.kode_kabupaten = '" & ComboBox7.Tag & "' and a.kode_kecamatan = '" & ComboBox6.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa"
                                where_product = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "'"
                            Else
                                group_by_query2 = " and a.kode_provinsi = '" & ComboBox8.Tag & "' and a.kode_kabupaten = '" & ComboBox7.Tag & "' and a.kode_kecamatan = '" & ComboBox6.Tag & "' and a.kode_desa = '" & ComboBox4.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa"
                                where_product = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "' and  kode_desa = '" & ComboBox4.Tag & "' "
                            End If
                        End If
                    End If
                End If
                ' The Desa level uses all four Tags. ComboBox4_LostFocus sets its Tag to "" for an
                ' unknown name, which adds nothing to the prefix.
                where_provinsi = where_provinsi & ComboBox8.Tag & ComboBox7.Tag & ComboBox6.Tag & ComboBox4.Tag
        End Select

        ' The connection is reset and reopened before the column rebuild and the checks that
        ' follow.
        connect.conn.Close()


        connect.conn.Open()
        DataGrid_datafield()

        Dim sql_nama As String
        ' Counts locked target rows for the selected month (ComboBox2 text) and the escaped year.
        ' When a branch is selected, the count is restricted to cabang = kode_branc.
        If kode_cabang_select = "" Then
            sql_nama = "select count(*) from  outstanding_collection_lock where (month = '" & ComboBox2.Text & "' and  year = '" & MySqlHelper.EscapeString(TextBox3.Text) & "') "
        Else
            sql_nama = "select count(*) from  outstanding_collection_lock where (month = '" & ComboBox2.Text & "' and  year = '" & MySqlHelper.EscapeString(TextBox3.Text) & "') and cabang = '" & kode_branc & "'"
        End If

        ' The count runs twice. The first call only detects "fail" so the handler can stop without
        ' a message, and the second result is converted with Int to test for rows.
        If execute_commandsql(sql_nama, "count", "") = "fail" Then
            Exit Sub
        End If
        ' No locked rows for the month and year means the report cannot be built. Control goes to
        ' the message near the end of the handler, and the work table is left untouched.
        If Int(execute_commandsql(sql_nama, "count", "")) <> 0 Then

            ' execute_commandsql closed its connections, so connect.conn is reopened here if
            ' needed before the truncate and insert.
            If connect.conn.State <> ConnectionState.Open Then
                connect.conn.Open()
            End If

            ' Empties the work table before refilling it, so the grid and the printed report
            ' contain only this run's rows.
            query = "truncate outstanding_collection"
            command1 = New MySqlCommand(query, connect.conn)
            baca = command1.ExecuteReader
            baca.Close()


            ' There are four variants of the same insert: with or without the branch filter, and
            ' with or without the installment range. Each joins the lock table with its detail
            ' table on month, year, customer_code and cabang, and keeps category 'CA' rows whose
            ' customer_code starts with where_provinsi. The outer group by customer_code collapses
            ' the result to one row per customer.
            If kode_cabang_select = "" Then
                If awal1 = 0 Then
                    ' The insert names no target columns. The twelve selected columns therefore
                    ' have to line up with outstanding_collection's column order.
                    query = "insert into outstanding_collection( select *from (select a.bulan, a.bulan_angka, a.tahun, a.code_collector, a.nama_collector, a.duedatemin, a.duedatemax, a.invoice_number, " & _
                        " a.customer_code, a.identitas_customer, a.category, b.installment  " & _
                          " from outstanding_collection_lock a, outstanding_collection_detail_lock b where (a.month = b.month and a.year = b.year and a.customer_code =b.customer_code and a.cabang=b.cabang) and (a.month = '" & ComboBox2.Text & "' and  a.year = '" & MySqlHelper.EscapeString(TextBox3.Text) & "') and a.customer_code like '" & where_provinsi & "%' and a.category = 'CA'  " & _
                          " order by a.cabang asc) as temp1 group by customer_code)"
                Else
                    ' The installment range is inclusive at both ends. For example, 2 and 5 keep
                    ' detail rows whose installment is 2, 3, 4 or 5.
                    query = "insert into outstanding_collection( select *from (select a.bulan, a.bulan_angka, a.tahun, a.code_collector, a.nama_collector, a.duedatemin, a.duedatemax, a.invoice_number, " & _
                       " a.customer_code, a.identitas_customer, a.category, b.installment  " & _
                         " from outstanding_collection_lock a, outstanding_collection_detail_lock b where (a.month = b.month and a.year = b.year and a.customer_code =b.customer_code and a.cabang=b.cabang) and (a.month = '" & ComboBox2.Text & "' and  a.year = '" & MySqlHelper.EscapeString(TextBox3.Text) & "') and a.customer_code like '" & where_provinsi & "%' and a.category = 'CA' and (b.installment >= " & awal1 & " and b.installment <= " & akhir1 & ")" & _
                         " order by a.cabang asc) as temp1 group by customer_code)"
                End If
            Else
                ' The branch variants add a.cabang = kode_branc on top of the same month, year,
                ' prefix and category filters.
                If awal1 = 0 Then
                    query = "insert into outstanding_collection( select *from (select a.bulan, a.bulan_angka, a.tahun, a.code_collector, a.nama_collector, a.duedatemin, a.duedatemax, a.invoice_number, " & _
                        " a.customer_code, a.identitas_customer, a.category, b.installment  " & _
                          " from outstanding_collection_lock a, outstanding_collection_detail_lock b where (a.month = b.month and a.year = b.year and a.customer_code =b.customer_code and a.cabang=b.cabang) and (a.month = '" & ComboBox2.Text & "' and  a.year = '" & MySqlHelper.EscapeString(TextBox3.Text) & "') and a.customer_code like '" & where_provinsi & "%'  and a.cabang = '" & kode_branc & "' and a.category = 'CA'  " & _
                          " order by a.cabang asc) as temp1 group by customer_code)"
                Else
                    query = "insert into outstanding_collection( select *from (select a.bulan, a.bulan_angka, a.tahun, a.code_collector, a.nama_collector, a.duedatemin, a.duedatemax, a.invoice_number, " & _
                       " a.customer_code, a.identitas_customer, a.category, b.installment  " & _
                         " from outstanding_collection_lock a, outstanding_collection_detail_lock b where (a.month = b.month and a.year = b.year and a.customer_code =b.customer_code and a.cabang=b.cabang) and (a.month = '" & ComboBox2.Text & "' and  a.year = '" & MySqlHelper.EscapeString(TextBox3.Text) & "') and a.customer_code like '" & where_provinsi & "%'  and a.cabang = '" & kode_branc & "' and a.category = 'CA' and (b.installment >= " & awal1 & " and b.installment <= " & akhir1 & ")" & _
                         " order by a.cabang asc) as temp1 group by customer_code)"
                End If
            End If


            ' The insert runs through ExecuteReader, and the reader is closed straight away
            ' because the statement returns no rows.
            command1 = New MySqlCommand(query, connect.conn)
            baca = command1.ExecuteReader
            baca.Close()

            DataGrid_datafield()


            ' Saves the base query so the paging handlers can reuse it. The first page appends "
            ' limit 0,100", because limit_awal was reset to 0 and interval is 100.
            commandsql_umum = "select * from outstanding_collection order by code_collector asc "
            datagrid_ = commandsql_umum & " limit " & limit_awal & "," & interval & ""

            If execute_commandsql(datagrid_, "select", "") = "done" Then
            End If

            ' Stored so every page change can re-count the work table in "navigasi" mode. Counting
            ' after the select keeps jumlah_record current for next1 and last1.
            commandsql_umumqount = "select count(*) from outstanding_collection order by code_collector asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")

        Else
            MsgBox("Sorry Cannot be executed, Lock Collection Target first", vbOKOnly + vbInformation, "Information")
            Exit Sub
        End If
        query2 = ""

        ' The print filter matches every customer_code. Restriction by month, year, branch, area
        ' and installment already happened when the work table was filled.
        query2 = "{outstanding_collection.customer_code} like '*'"

        ' The print form reads its settings from a pipe-delimited Tag: title, report file path
        ' under App_Path, the selection formula and a final "1". It is shown modally, so the
        ' handler returns only after the print dialog closes.
        form_cetak.Tag = "Print Of Customer CA|" & App_Path() & "customer_ca_cetak.rpt|" & query2 & "|1"
        form_cetak.ShowDialog()

    End Sub

    ''' <summary>
    ''' Moves back one page, and stops at the first page rather than going negative. For example,
    ''' offset 200 becomes 100 with end 200, while offset 50 becomes 0 with end 100.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        Dim datagrid_ As String

        If (limit_awal - interval) >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If

        datagrid_ = commandsql_umum & " limit " & limit_awal & "," & interval & ""

        ' The rows are loaded first, then the count refreshes jumlah_record, the label and the
        ' button states for the new offset.
        execute_commandsql(datagrid_, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Moves forward one page. If a full next page fits within jumlah_record, both bounds advance
    ''' by interval. Otherwise the end is clamped to the total. With 250 rows, 0/100 goes to
    ''' 100/200, and from there, since 300 exceeds 250, to 200/250.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        Dim datagrid_ As String
        If (limit_akhir + interval) <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval

        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If

        ' The LIMIT row count is interval, so a short last page returns only the rows that remain.
        datagrid_ = commandsql_umum & " limit " & limit_awal & "," & interval & ""
        execute_commandsql(datagrid_, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Jumps to the first page. The row count comes from limit_akhir, which equals interval here,
    ''' giving " limit 0,100".
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        Dim datagrid_ As String
        limit_awal = 0
        limit_akhir = interval
        datagrid_ = commandsql_umum & " limit " & limit_awal & "," & limit_akhir & ""
        execute_commandsql(datagrid_, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Computes the start of the last page by rounding (total - 1) down to a multiple of interval.
    ''' With 250 rows: 249 - (249 Mod 100) = 249 - 49 = 200. With 300 rows: 299 - 99 = 200. When the
    ''' total does not exceed interval, the offset is 0.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        Dim datagrid_ As String

        If (jumlah_record - interval) > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        ' The row count here is jumlah_record, which is never less than the rows left after the
        ' offset. For example, " limit 200,250" on 250 rows returns the final 50.
        datagrid_ = commandsql_umum & " limit " & limit_awal & "," & limit_akhir & ""
        execute_commandsql(datagrid_, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Builds a "yyyy-mm-dd hh:mm:ss" text from any value CDate accepts. Hour uses the 0-23 range.
    ''' Non-date input makes CDate raise an exception.
    ''' </summary>
    Function toSQLDate(ByVal dateInput) As Object
        'Date in yyyy-mm-dd hh:mm:ss format
        Dim toSQLYear As String
        Dim toSQLMonth As String
        Dim toSQLDay As String
        Dim toSQLHour As String
        Dim toSQLMinute As String
        Dim toSQLSecond As String

        ' Each part comes from a fresh CDate of the input and is stored as unpadded text. For
        ' example, month 3 becomes "3" here and is padded to "03" below.
        toSQLYear = Year(CDate(dateInput))
        toSQLMonth = Month(CDate(dateInput))
        toSQLDay = Microsoft.VisualBasic.Day(CDate(dateInput))


        toSQLHour = Hour(CDate(dateInput))
        toSQLMinute = Minute(CDate(dateInput))
        toSQLSecond = Second(CDate(dateInput))

        'Add leading zeroes
        If Len(toSQLHour) = 1 Then
            toSQLHour = "0" + toSQLHour
        ElseIf Len(toSQLHour) = 0 Then
            toSQLHour = "00"
        End If
        If Len(toSQLMinute) = 1 Then
            toSQLMinute = "0" + toSQLMinute
        ElseIf Len(toSQLMinute) = 0 Then
            toSQLMinute = "00"
        End If
        If Len(toSQLSecond) = 1 Then
            toSQLSecond = "0" + toSQLSecond
        ElseIf Len(toSQLSecond) = 0 Then
            toSQLSecond = "00"
        End If
        'Add leading zeroes
        If Len(toSQLDay) = 1 Then
            toSQLDay = "0" + toSQLDay
        ElseIf Len(toSQLDay) = 0 Then
            toSQLDay = "00"
        End If
        If Len(toSQLMonth) = 1 Then
            toSQLMonth = "0" + toSQLMonth
        ElseIf Len(toSQLMonth) = 0 Then
            toSQLMonth = "00"
        End If

        ' Joins the padded parts with "-", " " and ":". Because month and day are zero-padded, the
        ' result sorts and compares correctly as text.
        toSQLDate = toSQLYear & "-" & toSQLMonth & "-" & toSQLDay & " " & toSQLHour & ":" & toSQLMinute & ":" & toSQLSecond
        Return toSQLDate
    End Function
    ''' <summary>
    ''' Same conversion as toSQLDate, but the result keeps only the date part as "yyyy-mm-dd". For
    ''' example, day 5 of month 3 gives "...-03-05".
    ''' </summary>
    Function toSQLDate2(ByVal dateInput) As Object
        'Date in yyyy-mm-dd format
        Dim toSQLYear As String
        Dim toSQLMonth As String
        Dim toSQLDay As String
        Dim toSQLHour As String
        Dim toSQLMinute As String
        Dim toSQLSecond As String

        toSQLYear = Year(CDate(dateInput))
        toSQLMonth = Month(CDate(dateInput))
        toSQLDay = Microsoft.VisualBasic.Day(CDate(dateInput))


        toSQLHour = Hour(CDate(dateInput))
        toSQLMinute = Minute(CDate(dateInput))
        toSQLSecond = Second(CDate(dateInput))

        'Add leading zeroes
        If Len(toSQLHour) = 1 Then
            toSQLHour = "0" + toSQLHour
        ElseIf Len(toSQLHour) = 0 Then
            toSQLHour = "00"
        End If
        If Len(toSQLMinute) = 1 Then
            toSQLMinute = "0" + toSQLMinute
        ElseIf Len(toSQLMinute) = 0 Then
            toSQLMinute = "00"
        End If
        If Len(toSQLSecond) = 1 Then
            toSQLSecond = "0" + toSQLSecond
        ElseIf Len(toSQLSecond) = 0 Then
            toSQLSecond = "00"
        End If
        'Add leading zeroes
        If Len(toSQLDay) = 1 Then
            toSQLDay = "0" + toSQLDay
        ElseIf Len(toSQLDay) = 0 Then
            toSQLDay = "00"
        End If
        If Len(toSQLMonth) = 1 Then
            toSQLMonth = "0" + toSQLMonth
        ElseIf Len(toSQLMonth) = 0 Then
            toSQLMonth = "00"
        End If

        ' Only the padded year, month and day are joined into the result.
        toSQLDate2 = toSQLYear & "-" & toSQLMonth & "-" & toSQLDay
        Return toSQLDate2
    End Function

    ''' <summary>
    ''' Rebuilds the columns whenever the form is resized, so their widths stay proportional to the
    ''' new ListView1 width through pengaturan.
    ''' </summary>
    Private Sub report_actual_of_sales_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Lets only the digits 0 to 9 and backspace (Chr(8)) into the year box. Any other key beeps
    ''' and is replaced with Chr(0), which cancels the keystroke.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Applies the same digit-and-backspace filter to the lower installment bound. Val therefore
    ''' sees only typed digits, and an empty box gives 0.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Fills the branch picker with a blank entry followed by every nama_cabang in master_cabang.
    ''' Choosing the blank entry clears kode_branc in ComboBox5_SelectedIndexChanged. It opens conn
    ''' itself, so it expects conn to be closed when called.
    ''' </summary>
    Function cek_branc()
        Dim command1 As MySqlCommand
        Dim data_baca As String
        Dim reader As MySqlDataReader
        Dim nomor As Integer = 0
        conn.Open()
        data_baca = "select *from master_cabang"
        command1 = New MySqlCommand(data_baca, conn)
        ComboBox5.Items.Clear()

        reader = command1.ExecuteReader
        ComboBox5.Items.Add("")
        Do While reader.Read
            ComboBox5.Items.Add(reader.GetString("nama_cabang"))
        Loop
        reader.Close()
        command1.Dispose()
        conn.Close()
        Return True
    End Function

    ''' <summary>
    ''' When the branch box loses focus with text, this re-resolves the current province name in
    ''' ComboBox8. It then reloads the kabupaten list and resets kecamatan and desa. An unknown or
    ''' empty province name clears all four area combos and sets their Tags to "0".
    ''' </summary>
    Private Sub ComboBox5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.LostFocus
        Dim data_baca As String
        Dim command1 As MySqlCommand
        Dim reader As MySqlDataReader
        Dim sql_jml As String

        If ComboBox5.Text = "" Then
            Exit Sub
        End If
        sql_jml = "select count(*) from master_provinsi where nama_provinsi = '" & MySqlHelper.EscapeString(ComboBox8.Text) & "'"
        If Val(execute_commandsql(sql_jml, "count", "")) <> 0 Then
            conn.Open()
            data_baca = "select *from master_provinsi where nama_provinsi = '" & MySqlHelper.EscapeString(ComboBox8.Text) & "' limit 1"
            command1 = New MySqlCommand(data_baca, conn)
            reader = command1.ExecuteReader
            ' The Tag is preset to "0" so that it has a defined value even if the reader returns
            ' no row.
            ComboBox8.Tag = "0"
            Do While reader.Read
                ComboBox8.Tag = reader.GetString("kode_provinsi")
            Loop
            reader.Close()
            command1.Dispose()
            conn.Close()


            ComboBox7.Items.Clear()
            ComboBox7.Text = ""
            ' The kabupaten list is reloaded only when the province code has matching rows.
            ' Otherwise ComboBox7 stays empty.
            sql_jml = "select count(*) from master_kabupaten where kode_provinsi = '" & ComboBox8.Tag & "'"

            If Val(execute_commandsql(sql_jml, "count", "")) <> 0 Then
                conn.Open()
                data_baca = "select *from master_kabupaten where kode_provinsi = '" & ComboBox8.Tag & "' order by nama_kabupaten asc"
                command1 = New MySqlCommand(data_baca, conn)
                ComboBox7.Items.Clear()
                reader = command1.ExecuteReader
                Do While reader.Read
                    ComboBox7.Items.Add(reader.GetString("nama_kabupaten"))
                Loop
                reader.Close()
                command1.Dispose()
                conn.Close()
            End If
            ComboBox6.Items.Clear()
            ComboBox6.Text = ""
            ComboBox6.Tag = "0"
            ComboBox4.Items.Clear()
            ComboBox4.Text = ""
            ComboBox4.Tag = "0"
        Else
            ComboBox8.Text = ""
            ComboBox8.Tag = "0"

            ComboBox7.Items.Clear()
            ComboBox7.Text = ""
            ComboBox7.Tag = "0"

            ComboBox6.Items.Clear()
            ComboBox6.Text = ""
            ComboBox6.Tag = "0"

            ComboBox4.Items.Clear()
            ComboBox4.Text = ""
            ComboBox4.Tag = "0"
        End If
    End Sub

    ''' <summary>
    ''' Maps the chosen branch name to its kode_cabang. A blank selection clears kode_branc. If no
    ''' row matches the name, kode_branc keeps its previous value, because the loop assigns only
    ''' when a row is read.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        Dim data_baca As String
        Dim command1 As MySqlCommand
        Dim reader As MySqlDataReader

        If ComboBox5.Text = "" Then
            kode_branc = ""
            Exit Sub
        End If

        conn.Open()
        data_baca = "select *from master_cabang where nama_cabang = '" & MySqlHelper.EscapeString(ComboBox5.Text) & "'"
        command1 = New MySqlCommand(data_baca, conn)

        reader = command1.ExecuteReader
        Do While reader.Read
            kode_branc = reader.GetString("kode_cabang")
        Loop
        reader.Close()
        command1.Dispose()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Typing "?" opens the province picker and swallows the character. Enter moves focus to the
    ''' kabupaten combo, whose LostFocus chain then resolves the codes.
    ''' </summary>
    Private Sub ComboBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox8.KeyPress
        If e.KeyChar = "?"c Then

            Button1_Click(Nothing, Nothing)
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then


            ComboBox7.Focus()
        Else
        End If
    End Sub
    ''' <summary>
    ''' Resolves the typed or selected province name to kode_provinsi in ComboBox8.Tag, reloads the
    ''' kabupaten list for that code and resets kecamatan and desa. A name not found in
    ''' master_provinsi clears all four area combos, so the later prefix cannot use a stale code.
    ''' </summary>
    Private Sub ComboBox8_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.LostFocus
        Dim data_baca As String
        Dim command1 As MySqlCommand
        Dim reader As MySqlDataReader
        Dim sql_jml As String

        If ComboBox8.Text = "" Then
            Exit Sub
        End If
        sql_jml = "select count(*) from master_provinsi where nama_provinsi = '" & MySqlHelper.EscapeString(ComboBox8.Text) & "'"
        ' The count runs through execute_commandsql, which leaves conn closed. conn is therefore
        ' opened explicitly before each reader in this handler.
        If Val(execute_commandsql(sql_jml, "count", "")) <> 0 Then
            conn.Open()
            data_baca = "select *from master_provinsi where nama_provinsi = '" & MySqlHelper.EscapeString(ComboBox8.Text) & "' limit 1"
            command1 = New MySqlCommand(data_baca, conn)
            reader = command1.ExecuteReader
            ComboBox8.Tag = "0"
            Do While reader.Read
                ComboBox8.Tag = reader.GetString("kode_provinsi")
            Loop
            reader.Close()
            command1.Dispose()
            conn.Close()


            ComboBox7.Items.Clear()
            ComboBox7.Text = ""
            ComboBox7.Tag = "0"
            sql_jml = "select count(*) from master_kabupaten where kode_provinsi = '" & ComboBox8.Tag & "'"

            If Val(execute_commandsql(sql_jml, "count", "")) <> 0 Then
                conn.Open()
                data_baca = "select *from master_kabupaten where kode_provinsi = '" & ComboBox8.Tag & "' order by nama_kabupaten asc"
                command1 = New MySqlCommand(data_baca, conn)
                ComboBox7.Items.Clear()
                reader = command1.ExecuteReader
                Do While reader.Read
                    ComboBox7.Items.Add(reader.GetString("nama_kabupaten"))
                Loop
                reader.Close()
                command1.Dispose()
                conn.Close()
            End If
            ComboBox6.Items.Clear()
            ComboBox6.Text = ""
            ComboBox6.Tag = "0"
            ComboBox4.Items.Clear()
            ComboBox4.Text = ""
            ComboBox4.Tag = "0"
        Else
            ComboBox8.Text = ""
            ComboBox8.Tag = "0"

            ComboBox7.Items.Clear()
            ComboBox7.Text = ""
            ComboBox7.Tag = "0"

            ComboBox6.Items.Clear()
            ComboBox6.Text = ""
            ComboBox6.Tag = "0"

            ComboBox4.Items.Clear()
            ComboBox4.Text = ""
            ComboBox4.Tag = "0"
        End If
    End Sub


    ''' <summary>
    ''' First delegates to ComboBox8_LostFocus to set the province Tag. It then reloads the
    ''' kabupaten, kecamatan and desa lists in order, using whatever Tags ComboBox7 and ComboBox6
    ''' hold at each step.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        Dim data_baca As String
        Dim command1 As MySqlCommand
        Dim reader As MySqlDataReader
        Dim sql_jml As String

        ComboBox8_LostFocus(Nothing, Nothing)

        ComboBox7.Text = ""
        ComboBox7.Items.Clear()
        sql_jml = "select count(*) from master_kabupaten where kode_provinsi = '" & ComboBox8.Tag & "'"

        If Val(execute_commandsql(sql_jml, "count", "")) <> 0 Then
            conn.Open()
            data_baca = "select *from master_kabupaten where kode_provinsi = '" & ComboBox8.Tag & "' order by nama_kabupaten asc"
            command1 = New MySqlCommand(data_baca, conn)
            reader = command1.ExecuteReader
            Do While reader.Read
                ComboBox7.Items.Add(reader.GetString("nama_kabupaten"))
            Loop
            ' The kabupaten Tag is set to "0" only when kabupaten rows exist. The kecamatan query
            ' below then filters on that value.
            ComboBox7.Tag = "0"

            reader.Close()
            command1.Dispose()
            conn.Close()
        End If
        ComboBox6.Items.Clear()
        ComboBox6.Text = ""
        ' The kecamatan list depends on both upper Tags, and the desa list below on all three.
        ' Each list is cleared before its count check, so an empty result leaves the list empty.
        sql_jml = "select count(*) from master_kecamatan where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "'"

        If Val(execute_commandsql(sql_jml, "count", "")) <> 0 Then
            conn.Open()
            data_baca = "select *from master_kecamatan where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' order by nama_kecamatan asc"
            command1 = New MySqlCommand(data_baca, conn)
            reader = command1.ExecuteReader
            Do While reader.Read
                ComboBox6.Items.Add(reader.GetString("nama_kecamatan"))
            Loop
            reader.Close()
            command1.Dispose()
            conn.Close()
        End If
        ComboBox4.Items.Clear()
        ComboBox4.Text = ""
        sql_jml = "select count(*) from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "'"

        If Val(execute_commandsql(sql_jml, "count", "")) <> 0 Then
            conn.Open()
            data_baca = "select *from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "' order by nama_desa asc"
            command1 = New MySqlCommand(data_baca, conn)
            reader = command1.ExecuteReader
            Do While reader.Read
                ComboBox4.Items.Add(reader.GetString("nama_desa"))
            Loop
            reader.Close()
            command1.Dispose()
            conn.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same percentage-to-pixels rule as pengaturan, but based on ListView1 of the default
    ''' list_data instance. The picker columns are therefore sized from that control's width rather
    ''' than from this form's grid.
    ''' </summary>
    Function pengaturan1(ByVal persen As Integer) As Integer

        Return (Int(list_data.ListView1.Width * persen / 100))

    End Function
    ''' <summary>
    ''' Builds a modal province picker in a new list_data form with code and name columns, and
    ''' striped rows like the report grid. If the dialog returns a non-empty value, the name and
    ''' code are copied into ComboBox8.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        connect.conn.Close()
        Dim data_baca As String
        Dim command1 As MySqlCommand
        Dim reader As MySqlDataReader
        Dim nomor As Integer = 0

        Dim form As New list_data

        form.Text = "Master Province"
        form.Label155.Text = "List Of Data"

        form.ListView1.Columns.Clear()
        form.ListView1.View = System.Windows.Forms.View.Details


        form.ListView1.GridLines = True
        form.ListView1.Scrollable = True
        form.ListView1.FullRowSelect = True
        form.ListView1.Columns.Add("Province Code", pengaturan1(25), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Province Name", pengaturan1(75), HorizontalAlignment.Left)

        form.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

        form.ListView1.Items.Clear()
        ' The Tag repeats the column percentages as pipe-delimited text, in the same order as the
        ' columns above.
        form.ListView1.Tag = "25|75"
        connect.conn.Open()
        data_baca = "select *from master_provinsi "
        command1 = New MySqlCommand(data_baca, connect.conn)
        reader = command1.ExecuteReader
        nomor = 0

        Do While reader.Read
            item = form.ListView1.Items.Add(reader.GetString("kode_provinsi"))

            item.SubItems.Add(reader.GetString("nama_provinsi"))
            ' Items(nomor) is the item just added, so the next line overwrites this Tag. The row
            ' ends up tagged with the nomor column.
            item.Tag = reader.GetString(0)
            form.ListView1.Items(nomor).Tag = reader.GetString("nomor")
            If nomor Mod 2 = 0 Then
                form.ListView1.Items(nomor).BackColor = Color.FromArgb(223, 237, 254)
            Else
                form.ListView1.Items(nomor).BackColor = Color.White
            End If

            nomor = nomor + 1

        Loop

        reader.Close()
        command1.Dispose()
        connect.conn.Close()


        ' Pre-selects the first row so the dialog opens with a selection whenever any data exists.
        If form.ListView1.Items.Count <> 0 Then
            form.ListView1.Items(0).Selected = True
        End If

        form.ShowDialog()
        ' form.value is read as pipe-delimited text in which field 0 goes to the Tag (code) and
        ' field 1 to the Text (name). These positions match the Province Code and Province Name
        ' columns.
        If form.value <> "" Then
            ComboBox8.Text = Split(form.value, "|")(1)
            ComboBox8.Tag = Split(form.value, "|")(0)

        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' "?" opens the kabupaten picker and swallows the character, and Enter moves focus on to the
    ''' kecamatan combo.
    ''' </summary>
    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        If e.KeyChar = "?"c Then

            Button3_Click(Nothing, Nothing)
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then


            ComboBox6.Focus()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Resolves the kabupaten name within the current province Tag into ComboBox7.Tag, then reloads
    ''' kecamatan and resets desa. An unknown name clears kabupaten, kecamatan and desa and sets
    ''' their Tags to "0".
    ''' </summary>
    Private Sub ComboBox7_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.LostFocus
        Dim sql_jml As String
        Dim data_baca As String
        Dim command1 As MySqlCommand
        Dim reader As MySqlDataReader

        If ComboBox7.Text = "" Then
            Exit Sub
        End If
        ' The name is escaped, while the province code is taken from ComboBox8.Tag as it stands.
        ' This lookup therefore depends on the province having been resolved first.
        sql_jml = "select count(*) from master_kabupaten where nama_kabupaten = '" & MySqlHelper.EscapeString(ComboBox7.Text) & "' and kode_provinsi = '" & ComboBox8.Tag & "'"
        If Val(execute_commandsql(sql_jml, "count", "")) <> 0 Then
            conn.Open()
            data_baca = "select *from master_kabupaten where nama_kabupaten = '" & MySqlHelper.EscapeString(ComboBox7.Text) & "' and kode_provinsi = '" & ComboBox8.Tag & "' limit 1"
            command1 = New MySqlCommand(data_baca, conn)
            reader = command1.ExecuteReader
            Do While reader.Read
                ComboBox7.Tag = reader.GetString("kode_kabupaten")
            Loop
            reader.Close()
            command1.Dispose()
            conn.Close()

            ComboBox6.Items.Clear()
            ComboBox6.Text = ""
            ComboBox6.Tag = "0"
            sql_jml = "select count(*) from master_kecamatan where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "'"

            If Val(execute_commandsql(sql_jml, "count", "")) <> 0 Then
                conn.Open()
                data_baca = "select *from master_kecamatan where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' order by nama_kecamatan asc"
                command1 = New MySqlCommand(data_baca, conn)
                reader = command1.ExecuteReader
                Do While reader.Read
                    ComboBox6.Items.Add(reader.GetString("nama_kecamatan"))
                Loop
                reader.Close()
                command1.Dispose()
                conn.Close()
            End If
            ComboBox4.Items.Clear()
            ComboBox4.Text = ""
            ComboBox4.Tag = "0"

        Else
            ComboBox7.Text = ""
            ComboBox7.Tag = "0"

            ComboBox6.Items.Clear()
            ComboBox6.Text = ""
            ComboBox6.Tag = "0"

            ComboBox4.Items.Clear()
            ComboBox4.Text = ""
            ComboBox4.Tag = "0"
        End If
    End Sub

    ''' <summary>
    ''' Calls ComboBox7_LostFocus to set the kabupaten Tag, then reloads kecamatan. It loads desa
    ''' for the kecamatan Tag, which has just been reset to "0".
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        Dim sql_jml As String
        Dim data_baca As String
        Dim command1 As MySqlCommand
        Dim reader As MySqlDataReader

        ComboBox7_LostFocus(Nothing, Nothing)

        ComboBox6.Items.Clear()
        ComboBox6.Text = ""
        ComboBox6.Tag = "0"
        sql_jml = "select count(*) from master_kecamatan where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "'"

        If Val(execute_commandsql(sql_jml, "count", "")) <> 0 Then
            conn.Open()
            data_baca = "select *from master_kecamatan where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' order by nama_kecamatan asc"
            command1 = New MySqlCommand(data_baca, conn)
            reader = command1.ExecuteReader
            Do While reader.Read
                ComboBox6.Items.Add(reader.GetString("nama_kecamatan"))
            Loop
            reader.Close()
            command1.Dispose()
            conn.Close()
        End If
        ComboBox4.Items.Clear()
        ComboBox4.Text = ""
        sql_jml = "select count(*) from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "'"

        If Val(execute_commandsql(sql_jml, "count", "")) <> 0 Then
            conn.Open()
            data_baca = "select *from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "' order by nama_desa asc"
            command1 = New MySqlCommand(data_baca, conn)
            reader = command1.ExecuteReader
            Do While reader.Read
                ComboBox4.Items.Add(reader.GetString("nama_desa"))
            Loop
            reader.Close()
            command1.Dispose()
            conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds a modal kabupaten picker limited to the current province Tag, with province and
    ''' kabupaten code and name columns. Province names come from field 1 of the pipe-delimited text
    ''' returned by province_detail1.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        connect.conn.Close()
        Dim data_baca As String
        Dim command1 As MySqlCommand
        Dim reader As MySqlDataReader
        Dim nomor As Integer = 0

        Dim form As New list_data


        form.Text = "Master Kabupaten"
        form.Label155.Text = "List Of Data"

        form.ListView1.Columns.Clear()
        form.ListView1.View = System.Windows.Forms.View.Details


        form.ListView1.GridLines = True
        form.ListView1.Scrollable = True
        form.ListView1.FullRowSelect = True
        form.ListView1.Columns.Add("Province Code", pengaturan1(15), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Province Name", pengaturan1(35), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Kabupaten Code", pengaturan1(15), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Kabupaten Name", pengaturan1(35), HorizontalAlignment.Left)

        form.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

        form.ListView1.Items.Clear()
        form.ListView1.Tag = "15|35|15|35"
        connect.conn.Open()
        data_baca = "select *from master_kabupaten where kode_provinsi = '" & ComboBox8.Tag & "'"
        command1 = New MySqlCommand(data_baca, connect.conn)
        reader = command1.ExecuteReader
        nomor = 0

        Do While reader.Read
            item = form.ListView1.Items.Add(reader.GetString("kode_provinsi"))

            ' A province_detail1 result with fewer than two pipe-delimited fields makes index 1
            ' raise IndexOutOfRangeException.
            item.SubItems.Add(Split(province_detail1(reader.GetString("kode_provinsi")), "|")(1))
            item.SubItems.Add(reader.GetString("kode_kabupaten"))
            item.SubItems.Add(reader.GetString("nama_kabupaten"))


            item.Tag = reader.GetString("nomor")
            form.ListView1.Items(nomor).Tag = reader.GetString("nomor")
            If nomor Mod 2 = 0 Then
                form.ListView1.Items(nomor).BackColor = Color.FromArgb(223, 237, 254)
            Else
                form.ListView1.Items(nomor).BackColor = Color.White
            End If

            nomor = nomor + 1

        Loop

        reader.Close()
        command1.Dispose()
        connect.conn.Close()


        If form.ListView1.Items.Count <> 0 Then
            form.ListView1.Items(0).Selected = True
        End If

        form.ShowDialog()
        If form.value <> "" Then
            ' Kabupaten Name is column 3 and Kabupaten Code is column 2, so fields 3 and 2 of
            ' form.value fill ComboBox7's Text and Tag.
            ComboBox7.Text = Split(form.value, "|")(3)
            ComboBox7.Tag = Split(form.value, "|")(2)

        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' "?" opens the kecamatan picker and swallows the character, and Enter moves focus on to the
    ''' desa combo.
    ''' </summary>
    Private Sub ComboBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox6.KeyPress
        If e.KeyChar = "?"c Then

            Button4_Click(Nothing, Nothing)
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then


            ComboBox4.Focus()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Resolves the kecamatan name within the current province and kabupaten Tags, then reloads the
    ''' desa list. An unknown name clears only the kecamatan combo and sets its Tag to "0". Desa
    ''' entries are left as they were.
    ''' </summary>
    Private Sub ComboBox6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox6.LostFocus
        Dim sql_jml As String
        Dim data_baca As String
        Dim command1 As MySqlCommand
        Dim reader As MySqlDataReader

        If ComboBox6.Text = "" Then
            Exit Sub
        End If
        sql_jml = "select count(*) from master_kecamatan where kode_kabupaten = '" & ComboBox7.Tag & "' and kode_provinsi = '" & ComboBox8.Tag & "' and nama_kecamatan = '" & MySqlHelper.EscapeString(ComboBox6.Text) & "'"
        If Val(execute_commandsql(sql_jml, "count", "")) <> 0 Then
            conn.Open()
            data_baca = "select *from master_kecamatan where kode_kabupaten = '" & ComboBox7.Tag & "' and kode_provinsi = '" & ComboBox8.Tag & "' and nama_kecamatan = '" & MySqlHelper.EscapeString(ComboBox6.Text) & "' limit 1"
            command1 = New MySqlCommand(data_baca, conn)
            reader = command1.ExecuteReader
            Do While reader.Read
                ComboBox6.Tag = reader.GetString("kode_kecamatan")
            Loop
            reader.Close()
            command1.Dispose()
            conn.Close()

            ComboBox4.Items.Clear()
            ComboBox4.Text = ""

            sql_jml = "select count(*) from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "'"

            If Val(execute_commandsql(sql_jml, "count", "")) <> 0 Then
                conn.Open()
                data_baca = "select *from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan= '" & ComboBox6.Tag & "' order by nama_desa asc"
                command1 = New MySqlCommand(data_baca, conn)
                reader = command1.ExecuteReader
                Do While reader.Read
                    ComboBox4.Items.Add(reader.GetString("nama_desa"))
                Loop
                reader.Close()
                command1.Dispose()
                conn.Close()
            End If
        Else
            ComboBox6.Text = ""
            ComboBox6.Tag = "0"
        End If
    End Sub

    ''' <summary>
    ''' Calls ComboBox6_LostFocus to set the kecamatan Tag, then reloads the desa list for the three
    ''' current Tags.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        Dim sql_jml As String
        Dim data_baca As String
        Dim command1 As MySqlCommand
        Dim reader As MySqlDataReader

        ComboBox6_LostFocus(Nothing, Nothing)

        ComboBox4.Items.Clear()
        ComboBox4.Text = ""
        sql_jml = "select count(*) from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "'"

        If Val(execute_commandsql(sql_jml, "count", "")) <> 0 Then
            conn.Open()
            data_baca = "select *from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "' order by nama_desa asc"
            command1 = New MySqlCommand(data_baca, conn)
            reader = command1.ExecuteReader
            Do While reader.Read
                ComboBox4.Items.Add(reader.GetString("nama_desa"))
            Loop
            reader.Close()
            command1.Dispose()
            conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds a modal kecamatan picker limited to the current province and kabupaten Tags. Province
    ''' and kabupaten names are taken from field 1 of the province_detail1 and kabupaten_detail1
    ''' results.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        connect.conn.Close()
        Dim data_baca As String
        Dim command1 As MySqlCommand
        Dim reader As MySqlDataReader
        Dim nomor As Integer = 0

        Dim form As New list_data
        form.Text = "Master Kecamatan"
        form.Label155.Text = "List Of Data"

        form.ListView1.Columns.Clear()
        form.ListView1.View = System.Windows.Forms.View.Details

        form.ListView1.GridLines = True
        form.ListView1.Scrollable = True
        form.ListView1.FullRowSelect = True
        form.ListView1.Columns.Add("Province Code", pengaturan1(15), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Province Name", pengaturan1(20), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Kabupaten Code", pengaturan1(15), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Kabupaten Name", pengaturan1(20), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Kecamatan Code", pengaturan1(15), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Kecamatan Name", pengaturan1(15), HorizontalAlignment.Left)

        form.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

        form.ListView1.Items.Clear()
        form.ListView1.Tag = "15|20|15|20|15|20"
        connect.conn.Open()
        data_baca = "select *from master_kecamatan where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "'"
        command1 = New MySqlCommand(data_baca, connect.conn)
        reader = command1.ExecuteReader
        nomor = 0

        Do While reader.Read
            item = form.ListView1.Items.Add(reader.GetString("kode_provinsi"))

            item.SubItems.Add(Split(province_detail1(reader.GetString("kode_provinsi")), "|")(1))
            item.SubItems.Add(reader.GetString("kode_kabupaten"))
            item.SubItems.Add(Split(kabupaten_detail1(reader.GetString("kode_provinsi"), reader.GetString("kode_kabupaten")), "|")(1))
            item.SubItems.Add(reader.GetString("kode_kecamatan"))
            item.SubItems.Add(reader.GetString("nama_kecamatan"))
            form.ListView1.Items(nomor).Tag = reader.GetString("nomor")
            If nomor Mod 2 = 0 Then
                form.ListView1.Items(nomor).BackColor = Color.FromArgb(223, 237, 254)
            Else
                form.ListView1.Items(nomor).BackColor = Color.White
            End If

            nomor = nomor + 1

        Loop

        reader.Close()
        command1.Dispose()
        connect.conn.Close()


        If form.ListView1.Items.Count <> 0 Then
            form.ListView1.Items(0).Selected = True
        End If

        form.ShowDialog()
        If form.value <> "" Then
            ' Kecamatan Name and Code sit in columns 5 and 4, so fields 5 and 4 of form.value are
            ' used.
            ComboBox6.Text = Split(form.value, "|")(5)
            ComboBox6.Tag = Split(form.value, "|")(4)

        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' "?" opens the desa picker and swallows the character. Enter moves focus to the year box, the
    ''' next field before running the report.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        If e.KeyChar = "?"c Then

            Button5_Click(Nothing, Nothing)
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then


            TextBox3.Focus()
        Else

        End If
    End Sub

    ''' <summary>
    ''' Resolves the desa name within the three upper Tags into ComboBox4.Tag. An unknown name
    ''' clears the text and sets the Tag to "". That adds nothing to Button2_Click's customer code
    ''' prefix, unlike the "0" that the other levels use.
    ''' </summary>
    Private Sub ComboBox4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.LostFocus
        Dim sql_jml As String
        Dim data_baca As String
        Dim command1 As MySqlCommand
        Dim reader As MySqlDataReader

        If ComboBox4.Text = "" Then
            Exit Sub
        End If
        sql_jml = "select count(*) from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "' and nama_desa = '" & MySqlHelper.EscapeString(ComboBox4.Text) & "'"
        If Val(execute_commandsql(sql_jml, "count", "")) <> 0 Then
            conn.Open()
            data_baca = "select *from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "' and nama_desa = '" & MySqlHelper.EscapeString(ComboBox4.Text) & "'" & _
                        " limit 1"
            command1 = New MySqlCommand(data_baca, conn)
            reader = command1.ExecuteReader
            Do While reader.Read
                ComboBox4.Tag = reader.GetString("kode_desa")
            Loop
            reader.Close()
            command1.Dispose()
            conn.Close()
        Else
            ComboBox4.Text = ""
            ComboBox4.Tag = ""
        End If
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Builds a modal desa picker limited to the current province, kabupaten and kecamatan Tags.
    ''' Each upper-level name is looked up per row through its detail function and taken from field
    ''' 1 of the result.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        connect.conn.Close()
        Dim data_baca As String
        Dim command1 As MySqlCommand
        Dim reader As MySqlDataReader
        Dim nomor As Integer = 0

        Dim form As New list_data
        form.Text = "Master Desa"
        form.Label155.Text = "List Of Data"

        form.ListView1.Columns.Clear()
        form.ListView1.View = System.Windows.Forms.View.Details

        form.ListView1.GridLines = True
        form.ListView1.Scrollable = True
        form.ListView1.FullRowSelect = True
        form.ListView1.Columns.Add("Province Code", pengaturan1(10), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Province Name", pengaturan1(15), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Kabupaten Code", pengaturan1(10), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Kabupaten Name", pengaturan1(15), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Kecamatan Code", pengaturan1(10), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Kecamatan Name", pengaturan1(15), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Desa Code", pengaturan1(10), HorizontalAlignment.Left)
        form.ListView1.Columns.Add("Desa Name", pengaturan1(15), HorizontalAlignment.Left)

        form.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

        form.ListView1.Items.Clear()
        form.ListView1.Tag = "10|15|10|15|10|15|10|15"
        connect.conn.Open()
        data_baca = "select *from master_desa where kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "'"
        command1 = New MySqlCommand(data_baca, connect.conn)
        reader = command1.ExecuteReader
        nomor = 0

        Do While reader.Read
            item = form.ListView1.Items.Add(reader.GetString("kode_provinsi"))

            item.SubItems.Add(Split(province_detail1(reader.GetString("kode_provinsi")), "|")(1))
            item.SubItems.Add(reader.GetString("kode_kabupaten"))
            item.SubItems.Add(Split(kabupaten_detail1(reader.GetString("kode_provinsi"), reader.GetString("kode_kabupaten")), "|")(1))
            item.SubItems.Add(reader.GetString("kode_kecamatan"))
            ' Each row triggers three detail lookups, one per upper level, so building the picker
            ' costs several queries per desa row.
            item.SubItems.Add(Split(kecamatan_detail1(reader.GetString("kode_provinsi"), reader.GetString("kode_kabupaten"), reader.GetString("kode_kecamatan")), "|")(1))
            item.SubItems.Add(reader.GetString("kode_desa"))
            item.SubItems.Add(reader.GetString("nama_desa"))

            form.ListView1.Items(nomor).Tag = reader.GetString("nomor")
            If nomor Mod 2 = 0 Then
                form.ListView1.Items(nomor).BackColor = Color.FromArgb(223, 237, 254)
            Else
                form.ListView1.Items(nomor).BackColor = Color.White
            End If

            nomor = nomor + 1

        Loop

        reader.Close()
        command1.Dispose()
        connect.conn.Close()


        If form.ListView1.Items.Count <> 0 Then
            form.ListView1.Items(0).Selected = True
        End If

        form.ShowDialog()
        If form.value <> "" Then
            ' Desa Name and Code sit in columns 7 and 6, so fields 7 and 6 of form.value fill
            ' ComboBox4's Text and Tag.
            ComboBox4.Text = Split(form.value, "|")(7)
            ComboBox4.Tag = Split(form.value, "|")(6)

        End If
        Exit Sub
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' Applies the same digit-and-backspace filter to the upper installment bound. Button2_Click's
    ''' Val then reads only digits, and an empty box is rejected as 0.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        Else
        End If
    End Sub
End Class
