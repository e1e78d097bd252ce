' Builds a sales-analysis screen over MySQL. The user picks a grouping, an optional code, a month
' and year, a week and an order status, and the form lists the matching entry_sales_order rows in
' pages of interval rows. checking_date returns the month's cut-off dates as one pipe-delimited
' string, and both Button1_Click and Button2_Click read that string by field index. Button2_Click
' also empties and refills sales_analysis_product_interval and sales_analysis_product_month with
' aggregated totals, then opens a report. Every listing goes through execute_commandsql, first in
' select mode for one page and then in navigasi mode to count the rows and set the pager. The
' paging fields and the two stored queries are shared with the four navigation handlers, so a
' search has to run before those buttons have a query to page through.
Imports MySql.Data.MySqlClient
Imports DevComponents.DotNetBar


Public Class report_sales_analysis_backup

    'command sql yang di gunakan dalam pencarian data untuk navigasi
    Dim commandsql_umum As String
    ''' <summary>
    ''' Count query with the same where clause as commandsql_umum. It is rerun in navigasi mode
    ''' after every page change, which refreshes jumlah_record and the pager label and buttons.
    ''' </summary>
    Dim commandsql_umumqount As String

    'navigasi
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' Upper row number of the current page, normally limit_awal + interval. next1_Click and
    ''' last1_Click clamp it to jumlah_record, and the navigasi branch compares it with the total to
    ''' decide which pager buttons stay enabled.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total number of matching rows from the last count or navigasi run. next1_Click and
    ''' last1_Click read it to work out the next or final offset, so it is only meaningful after a
    ''' search.
    ''' </summary>
    Dim jumlah_record As Integer = 0

    'initial interval
    Dim interval As Integer = 100

    ''' <summary>
    ''' Row currently being filled by the select loop in execute_commandsql. It is kept at class
    ''' level and overwritten for every row read.
    ''' </summary>
    Dim item As ListViewItem

    ''' <summary>
    ''' Returns True only when the connection file exists, its contents are not the sentinel
    ''' "rusak", and connect_database1 accepts the values read from it. Every other path returns
    ''' False, and execute_commandsql reports that as "fail".
    ''' </summary>
    Public Function konek_database() As Boolean

        If connect.cek_file_koneksi("vndlnx.dll") = True Then

            Dim server As String
            Dim username As String
            Dim password As String
            Dim port As String


            If connect.baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' The file text is split on "|". Fields 1 to 4 become server, username, password
                ' and port, and field 0 is not used. The text is read again for each field, and it
                ' needs at least five fields or the index raises an exception.
                server = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(4)
                If connect.connect_database1(server, username, password, port) = True Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the 21 report columns. Their order has to match the order in which
    ''' execute_commandsql adds sub-items, because each sub-item lands in the column with the same
    ''' index. It is called on load, on every resize and before each listing.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        Dim columns As New ColumnHeader

        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ' Widths are percentages of the current ListView width, worked out by pengaturan. The 21
        ' percentages add up to 110, so the columns together are slightly wider than the control,
        ' and Scrollable lets the user scroll sideways.
        ListView1.Columns.Add("No Order", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Delivery Date", pengaturan(4), HorizontalAlignment.Left)
        ListView1.Columns.Add("Order Date", pengaturan(4), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Name", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Address", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("ASM Code", pengaturan(4), HorizontalAlignment.Left)
        ListView1.Columns.Add("ASM Name", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Province Code", pengaturan(4), HorizontalAlignment.Left)
        ListView1.Columns.Add("Province Name", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Kabupaten Code", pengaturan(4), HorizontalAlignment.Left)
        ListView1.Columns.Add("Kabupaten Name", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("TM Code", pengaturan(4), HorizontalAlignment.Left)
        ListView1.Columns.Add("TM Name", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("DB Code", pengaturan(4), HorizontalAlignment.Left)
        ListView1.Columns.Add("DB Name", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("PD Code", pengaturan(4), HorizontalAlignment.Left)
        ListView1.Columns.Add("PD Name", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Twoinone Code", pengaturan(4), HorizontalAlignment.Left)
        ListView1.Columns.Add("Twoinone Name", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Status Sales Order", pengaturan(4), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function

    ''' <summary>
    ''' Turns a percentage into a pixel width from the ListView's current width, dropping the
    ''' fraction with Int. At a width of 850, persen 5 gives 42.5, which becomes 42.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Dim panjang As Double
        panjang = ListView1.Width * persen / 100
        Return Int(panjang)
    End Function

    ''' <summary>
    ''' Reads the first pipe-separated field of the Tag on the main menu's ButtonItem84. "0"
    ''' disables Button2, which builds the analysis tables and prints; any other value enables it.
    ''' </summary>
    Public Function autorisasi_user() As Boolean

        If Split(Menu_Utama.ButtonItem84.Tag, "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True

        End If

    End Function

    ''' <summary>
    ''' Puts the form into a known empty state: offset 0, one page's upper bound, a "0 - 0 dari 0"
    ''' label, status Process with code "0", and each selector on its first item. It then builds the
    ''' columns, fills in the current year and applies the user's rights.
    ''' </summary>
    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ToolStripComboBox1.Text = "Process"
        ' The status code is kept in the Tag rather than read from the text. Both search buttons
        ' compare this Tag with 4, so it has to start with a valid code before the first search.
        ToolStripComboBox1.Tag = "0"


        ' Each of these combos needs at least one item, because Items(0) raises an exception on an
        ' empty list.
        ComboBox1.Text = ComboBox1.Items(0).ToString()
        ComboBox2.Text = ComboBox2.Items(0).ToString()
        ComboBox3.Text = ComboBox3.Items(0).ToString()

        DataGrid_datafield()

        ' The year box is filled with the current calendar year. checking_date passes it unchanged
        ' as the @year parameter.
        TextBox3.Text = Year(Now)

        autorisasi_user()
        logging("Open form of report closing sales")

    End Sub
    ''' <summary>
    ''' Runs one SQL string in one of four modes chosen by jenis_query. select fills the ListView,
    ''' count stores and returns the row count, navigasi counts and updates the pager, and any other
    ''' value just executes the statement. It returns "done", the count text or "fail", and leaves
    ''' the shared connections closed.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String

        Dim command As MySqlCommand
        Dim status As String = ""
        Dim record As Integer
        Dim tempdata_customer As String = ""

        Dim reader As MySqlDataReader
        Dim pesan As String = ""

        ' The shared conn is closed first and opened again only after konek_database reports
        ' success, so each call starts on a freshly opened connection whatever state the caller
        ' left it in.
        conn.Close()

        If konek_database() Then
            conn.Open()
            command = New MySqlCommand(commandsql, conn)

            'select 
            Select Case jenis_query

                ' Clears only the rows, not the columns, then adds one row per record, writing the
                ' values in the same order as the headers from DataGrid_datafield. record counts
                ' the rows added, starting at 0.
                Case "select"
                    ListView1.Items.Clear()
                    reader = command.ExecuteReader
                    record = 0

                    Dim d As Date
                    While reader.Read

                        item = ListView1.Items.Add(reader.GetString("no_order"))
                        ' The date column comes back as a string and is converted to Date
                        ' implicitly, then reformatted as dd/MM/yyyy. A value that cannot be
                        ' converted raises an exception and stops the loop.
                        d = reader.GetString("deli_date")
                        item.SubItems.Add(Format(d, "dd/MM/yyyy"))
                        d = reader.GetString("order_date")
                        item.SubItems.Add(Format(d, "dd/MM/yyyy"))
                        item.SubItems.Add(reader.GetString("customer_code"))


                        ' The customer lookup returns a pipe-delimited string. Fields 1 and 2 are
                        ' joined with " / " into the Customer Name column, and fields 3 and 4 into
                        ' the Address column, so the result needs at least five fields.
                        tempdata_customer = customer_detail(reader.GetString("customer_code"))
                        item.SubItems.Add(Split(tempdata_customer, "|")(1) & " / " & Split(tempdata_customer, "|")(2))
                        item.SubItems.Add(Split(tempdata_customer, "|")(3) & " / " & Split(tempdata_customer, "|")(4))

                        'ASM Code dan Name
                        item.SubItems.Add(reader.GetString("asm_code"))
                        ' Each name column takes field 1 of the matching lookup result, while the
                        ' code column beside it comes straight from the row. A lookup result with
                        ' fewer than two fields raises an index exception.
                        item.SubItems.Add(Split(asm_detail(reader.GetString("asm_code")), "|")(1))


                        'province_code dan province name
                        item.SubItems.Add(reader.GetString("province_code"))
                        item.SubItems.Add(Split(province_detail1(reader.GetString("province_code")), "|")(1))

                        'kabupaten_code dan kabupaten name
                        item.SubItems.Add(reader.GetString("kabupaten_code"))
                        ' The kabupaten lookup is given the province code as well as the kabupaten
                        ' code, so a kabupaten name is resolved within its province.
                        item.SubItems.Add(Split(kabupaten_detail1(reader.GetString("province_code"), reader.GetString("kabupaten_code")), "|")(1))


                        'tm_code dan tm name
                        item.SubItems.Add(reader.GetString("tm_code"))
                        item.SubItems.Add(Split(tm_detail2(reader.GetString("tm_code")), "|")(1))


                        'db_code dan db name
                        item.SubItems.Add(reader.GetString("db_code"))
                        item.SubItems.Add(Split(db_detail2(reader.GetString("db_code")), "|")(1))


                        'pd_code dan pd name
                        item.SubItems.Add(reader.GetString("pd_code"))
                        item.SubItems.Add(Split(pd_detail2(reader.GetString("pd_code")), "|")(1))


                        'twoinone_code dan twoinone name
                        item.SubItems.Add(reader.GetString("twoinone_code"))
                        item.SubItems.Add(Split(twoinone_detail2(reader.GetString("twoinone_code")), "|")(1))

                        ' Maps the stored status digit to a label: 0 Process, 1 Accept, 2 Reject,
                        ' 3 Cancel, 4 Posting. Any other value adds no sub-item, so that row's
                        ' status cell stays empty.
                        If reader.GetString("status_sales_order") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf reader.GetString("status_sales_order") = "1" Then
                            item.SubItems.Add("Accept")
                        ElseIf reader.GetString("status_sales_order") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf reader.GetString("status_sales_order") = "3" Then
                            item.SubItems.Add("Cancel")
                        ElseIf reader.GetString("status_sales_order") = "4" Then
                            item.SubItems.Add("Posting")
                        End If
                        'untuk tehader listview
                        item.Tag = reader.GetString("nomor")

                        'untuk baris pada listview
                        ListView1.Items(record).Tag = reader.GetString("nomor")

                        ' Bands the rows by their index on the page: even rows light blue, odd
                        ' rows white. record restarts at 0 for each page, so every page begins
                        ' with a blue row.
                        If record Mod 2 = 0 Then
                            'warna biru muda
                            ListView1.Items(record).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(record).BackColor = Color.White
                        End If


                        record = record + 1
                    End While
                    reader.Close()
                    command.Dispose()
                    status = "done"

                ' Returns the count through Str, which puts a leading space in front of a positive
                ' number. A count of 5 comes back as " 5", so callers comparing text have to allow
                ' for it.
                Case "count"
                    jumlah_record = command.ExecuteScalar
                    status = Str(jumlah_record)
                    command.Dispose()

                ' Recounts the rows, then chooses the label and which of the four pager buttons
                ' are enabled from jumlah_record, limit_awal, limit_akhir and interval. The
                ' branches are tested in order and the first one that matches wins.
                Case "navigasi"
                    'disini kita count recordnya
                    jumlah_record = command.ExecuteScalar

                    If jumlah_record <= limit_awal Then

                        ' Nothing to show at this offset, such as zero rows at offset 0. The label
                        ' shows the total three times (0 - 0 dari 0) and all four buttons are
                        ' disabled.
                        ToolStripLabel1.Text = CStr(jumlah_record) & " - " & CStr(jumlah_record) & " dari " & CStr(jumlah_record)
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False

                    ElseIf jumlah_record <= interval Then

                        ' Everything fits on one page. With 80 rows at offset 0 the label reads "1
                        ' - 80 dari 80" and all buttons are disabled.
                        ToolStripLabel1.Text = CStr(limit_awal + 1) & " - " & CStr(jumlah_record) & " dari " & CStr(jumlah_record)
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False

                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then

                        ' The current page reaches the end of the result. With 250 rows at offset
                        ' 200 and an upper bound of 300, the label reads "201 - 250 dari 250".
                        ' Away from offset 0, only first and previous stay enabled.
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

                        ' More rows follow this page. With 250 rows, offset 100 and an upper bound
                        ' of 200, the label reads "101 - 200 dari 250". At offset 0 first and
                        ' previous are disabled; elsewhere all four buttons are enabled.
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

                    command.Dispose()
                    status = "done"

                ' Any other mode runs the statement and throws away its result. The reader is
                ' opened only to execute the command and is closed at once.
                Case Else

                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()
                    status = "done"


            End Select

            ' Both shared connections are closed before returning, so callers find conn closed
            ' after every call that got this far.
            conn.Close()
            conn2.Close()

        Else

            ' The connection could not be set up, so no query runs and the ListView and pager keep
            ' their previous contents.
            status = "fail"
        End If

        Return status

    End Function
    ''' <summary>
    ''' Shapes the filter inputs to the chosen grouping and always clears the code box so an old
    ''' code is not carried over. ComboBox4 gets the levels that the search buttons test by their
    ''' exact text.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged


        TextBox1.Text = ""
        Select Case ComboBox1.Text

            ' Product grouping takes no code, so the sub-selector, the code box and its label are
            ' hidden, and the search buttons add no code filter.
            Case "Product"
                ComboBox4.Visible = False
                TextBox1.Visible = False
                Label4.Visible = False
            ' Salesperson levels, with ASM selected by default. The item texts have to match the
            ' Case labels in Button1_Click and Button2_Click, or no code filter is built.
            Case "Salesperson"

                ComboBox4.Visible = True
                ComboBox4.Items.Clear()
                ComboBox4.Items.Add("ASM")
                ComboBox4.Items.Add("TM")
                ComboBox4.Items.Add("DB")
                ComboBox4.Items.Add("TwoinOne")
                ComboBox4.Items.Add("PD")
                ComboBox4.Text = "ASM"
                TextBox1.Visible = True
                Label4.Visible = True
            Case "Area"
                ComboBox4.Visible = True
                ComboBox4.Items.Clear()
                ComboBox4.Items.Add("Provinsi")
                ComboBox4.Items.Add("Kabupaten")
                ComboBox4.Text = "Provinsi"
                TextBox1.Visible = True
                Label4.Visible = True
            Case "Customer"
                ComboBox4.Visible = True
                ComboBox4.Items.Clear()
                ComboBox4.Items.Add("Customer")
                ComboBox4.Text = "Customer"
                TextBox1.Visible = True
                Label4.Visible = True

        End Select


    End Sub

    ''' <summary>
    ''' Lists matching sales orders without touching the analysis tables. It checks the year, loads
    ''' the cut-off dates, builds string_kondisi from the code, the week range and the status, then
    ''' stores the listing and count queries and shows the first page.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim query As String ' untuk menampung query
        Dim perintah As MySqlCommand
        Dim record As Integer = 0
        Dim tempdata_cut_of_date As String
        Dim string_kondisi As String = ""

        Dim read As MySqlDataReader
        record = 0
        Dim pesan As String = ""
        Dim sql_group As String = ""
        limit_awal = 0
        limit_akhir = interval

        conn.Close()

        limit_awal = 0
        ' Spaces are removed before the test, so a year made only of spaces is rejected just like
        ' an empty box.
        If Replace(TextBox3.Text, " ", "") = "" Then
            MsgBox("Please, Fill of Year", MsgBoxStyle.Information, "Information")
            Exit Sub
        End If

        ' checking_date returns "0" in field 0 when no cut-off row exists for the year and month.
        ' The search stops here, before any filter is built or query run.
        tempdata_cut_of_date = checking_date()
        If Split(tempdata_cut_of_date, "|")(0) = "0" Then
            MsgBox("Please check record of cut of date, data not found", MsgBoxStyle.Information, "Information")
            Exit Sub
        End If


        ' Only a non-empty code adds a condition to string_kondisi. The column names are left
        ' unqualified because the listing query reads entry_sales_order alone.
        Select Case ComboBox1.Text
            Case "Product"

                sql_group = " group by b.product_code"


            Case "Salesperson"

                Select Case ComboBox4.Text

                    Case "ASM"
                        If TextBox1.Text = "" Then

                            sql_group = " group by a.asm_code,a.tm_code,a.db_code,a.twoinone_code,pd_code,b.product_code"


                        Else
                            ' The code goes through MySqlHelper.EscapeString before it is placed
                            ' inside quotes, and the KeyPress handler also blocks typing a single
                            ' quote into TextBox1.
                            string_kondisi = " asm_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"

                            sql_group = " and a.asm_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.asm_code,a.tm_code,a.db_code,a.twoinone_code,pd_code,b.product_code"

                        End If
                    Case "TM"

                        If TextBox1.Text = "" Then

                            sql_group = " group by a.tm_code,a.db_code,a.twoinone_code,pd_code,b.product_code"


                        Else
                            string_kondisi = " tm_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"

                            sql_group = " and a.tm_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.tm_code,a.db_code,a.twoinone_code,pd_code,b.product_code"

                        End If

                    Case "DB"

                        If TextBox1.Text = "" Then

                            sql_group = " group by a.db_code,pd_code,b.product_code"


                        Else
                            string_kondisi = " db_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"

                            sql_group = " and a.db_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.db_code,pd_code,b.product_code"

                        End If

                    Case "TwoinOne"

                        If TextBox1.Text = "" Then

                            sql_group = " group by a.twoinone_code,b.product_code"


                        Else
                            string_kondisi = " twoinone_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"

                            sql_group = " and a.twoinone_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.twoinone_code,b.product_code"

                        End If
                    Case "PD"

                        If TextBox1.Text = "" Then

                            sql_group = " group by a.pd_code,b.product_code"


                        Else
                            string_kondisi = " pd_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"

                            sql_group = " and a.pd_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.pd_code,b.product_code"

                        End If

                End Select
            Case "Area"
                Select Case ComboBox4.Text

                    Case "Provinsi"

                        If TextBox1.Text = "" Then

                            sql_group = " group by a.province_code,a.kabupaten_code,b.product_code"

                        Else
                            string_kondisi = " province_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"

                            sql_group = " and a.province_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.province_code,a.kabupaten_code,b.product_code"

                        End If
                    Case "Kabupaten"
                        If TextBox1.Text = "" Then

                            sql_group = " group by a.province_code,a.kabupaten_code,b.product_code"

                        Else
                            ' The Kabupaten filter compares kabupaten_code alone, so equal codes
                            ' in different provinces all match.
                            string_kondisi = " kabupaten_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"

                            sql_group = " and a.kabupaten_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.province_code,a.kabupaten_code,b.product_code"

                        End If


                End Select
            Case "Customer"

                If TextBox1.Text = "" Then

                    sql_group = " group by a.customer_code,b.product_code"


                Else
                    'cari di customer code
                    string_kondisi = " customer_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"

                    sql_group = " and a.customer_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.customer_code,b.product_code"

                End If

        End Select

        conn.Close()
        conn.Open()
        'menangani weeks
        Select Case ComboBox3.Text
            ' Field indexes follow checking_date's layout: 2 month start, 3 month end, 4 to 8 the
            ' ends of weeks 1 to 5. An empty week field means its end date is not configured, and
            ' the search stops with a message.
            Case "Week 1"

                If Split(tempdata_cut_of_date, "|")(4) = "" Then
                    MsgBox("end date of week 1 not configure yet", MsgBoxStyle.Information, "Information")
                    Exit Sub
                End If

                If string_kondisi = "" Then
                    ' Week 1 runs from the month start (field 2) inclusive to the end of week 1
                    ' (field 4) inclusive. The dates go through toSQLDate2 to become yyyy-MM-dd
                    ' literals.
                    string_kondisi = " (deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(4)) & "') "
                Else

                    ' When a code filter already exists, the date range is joined to it with
                    ' "and". Otherwise the range alone becomes the condition.
                    string_kondisi = string_kondisi & " and (deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(4)) & "') "
                End If

            ' Later weeks start just after the previous week's end. If week 1 ends on day 7 and
            ' week 2 on day 14, Week 2 covers days 8 to 14, so a boundary day falls in exactly one
            ' week.
            Case "Week 2"

                If Split(tempdata_cut_of_date, "|")(4) = "" Or Split(tempdata_cut_of_date, "|")(5) = "" Then
                    MsgBox("end of week 1 or end date of week 2 not configure yet", MsgBoxStyle.Information, "Information")
                    Exit Sub
                End If
                If string_kondisi = "" Then
                    string_kondisi = " (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(4)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(5)) & "') "
                Else
                    string_kondisi = string_kondisi & " and (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(4)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(5)) & "') "
                End If

            Case "Week 3"
                If Split(tempdata_cut_of_date, "|")(5) = "" Or Split(tempdata_cut_of_date, "|")(6) = "" Then
                    MsgBox("end date of week 2 or end date of week 3 not configure yet", MsgBoxStyle.Information, "Information")
                    Exit Sub
                End If
                If string_kondisi = "" Then
                    string_kondisi = " (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(5)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(6)) & "') "
                Else
                    string_kondisi = string_kondisi & " and (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(5)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(6)) & "') "
                End If

            Case "Week 4"
                If Split(tempdata_cut_of_date, "|")(6) = "" Or Split(tempdata_cut_of_date, "|")(7) = "" Then
                    MsgBox("end date of week 3 or end date of week 4 not configure yet", MsgBoxStyle.Information, "Information")
                    Exit Sub
                End If
                If string_kondisi = "" Then
                    string_kondisi = " (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(6)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(7)) & "') "

                Else
                    string_kondisi = string_kondisi & " and (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(6)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(7)) & "') "

                End If
            Case "Week 5"
                If Split(tempdata_cut_of_date, "|")(7) = "" Or Split(tempdata_cut_of_date, "|")(8) = "" Then
                    MsgBox("end date of week 4 or end date of week 5 not configure yet", MsgBoxStyle.Information, "Information")
                    Exit Sub
                End If
                If string_kondisi = "" Then

                    string_kondisi = " (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(7)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(8)) & "') "
                Else
                    string_kondisi = string_kondisi & " and (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(7)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(8)) & "') "
                End If
            ' All spans the month's starting and ending dates (fields 2 and 3). It has no
            ' configuration check because both fields are filled whenever a cut-off row was found.
            Case "All"
                If string_kondisi = "" Then
                    string_kondisi = " (deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(3)) & "') "
                Else
                    string_kondisi = string_kondisi & " and (deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(3)) & "') "
                End If
        End Select

        conn.Close()
        ' The Tag holds a string code, and comparing it with the number 4 is done numerically.
        ' Code "4" (All) adds no status condition, while Accept, for example, adds
        ' status_sales_order = '1'.
        If ToolStripComboBox1.Tag <> 4 Then
            If string_kondisi = "" Then
                string_kondisi = string_kondisi & " status_sales_order = '" & ToolStripComboBox1.Tag & "'"
            Else
                string_kondisi = string_kondisi & " and status_sales_order = '" & ToolStripComboBox1.Tag & "'"
            End If

        End If
        ' Columns are rebuilt before the listing so their widths follow the form's current size.
        DataGrid_datafield()
        If string_kondisi <> "" Then
            string_kondisi = " where " & string_kondisi
        End If

        ' The query is stored without LIMIT so the pager handlers can ask for any page later. Rows
        ' are ordered by order number and then delivery date, which keeps pages stable between
        ' calls.
        commandsql_umum = "select * from entry_sales_order " & string_kondisi & " order by no_order,deli_date asc "

        ' First page only: offset limit_awal (reset to 0 above) and interval rows, for example
        ' "limit 0,100".
        If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") = "done" Then

        End If

        commandsql_umumqount = "select count(*) from entry_sales_order " & string_kondisi & " order by no_order,deli_date asc "

        ' The count uses the same where clause, so jumlah_record and the pager describe exactly
        ' the rows being paged.
        execute_commandsql(commandsql_umumqount, "navigasi", "")


    End Sub
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        If ListView1.Items.Count = 0 Then Exit Sub

        If Not ListView1.SelectedItems.Count = 0 Then

        End If

    End Sub

    ''' <summary>
    ''' Does everything Button1_Click does, and for the chosen week first empties
    ''' sales_analysis_product_interval and sales_analysis_product_month, then refills them with
    ''' totals grouped per sql_group. Afterwards it lists the orders and asks whether the printed
    ''' report should show detail.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim query As String ' untuk menampung query
        Dim perintah As MySqlCommand
        Dim record As Integer = 0
        Dim tempdata_cut_of_date As String
        Dim string_kondisi As String = ""

        Dim read As MySqlDataReader
        record = 0
        Dim pesan As String = ""
        Dim sql_group As String = ""
        Dim jenis_cetak As String = "1"
        limit_awal = 0
        limit_akhir = interval

        conn.Close()

        limit_awal = 0
        If Replace(TextBox3.Text, " ", "") = "" Then
            MsgBox("Please, Fill of Year", MsgBoxStyle.Information, "Information")
            Exit Sub
        End If

        tempdata_cut_of_date = checking_date()
        If Split(tempdata_cut_of_date, "|")(0) = "0" Then
            MsgBox("Please check record of cut of date, data not found", MsgBoxStyle.Information, "Information")
            Exit Sub
        End If


        ' sql_group is appended right after the date and status conditions of each insert. It is
        ' either " group by ..." or " and a.<column> = '<code>' group by ...", so a code narrows
        ' the join before grouping. Each Salesperson level groups by that level's code and
        ' product.
        Select Case ComboBox1.Text
            Case "Product"

                sql_group = " group by b.product_code"


            Case "Salesperson"

                Select Case ComboBox4.Text

                    Case "ASM"
                        If TextBox1.Text = "" Then

                            sql_group = " group by a.asm_code,b.product_code"


                        Else
                            string_kondisi = " asm_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"

                            sql_group = " and a.asm_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.asm_code,b.product_code"

                        End If
                    Case "TM"

                        If TextBox1.Text = "" Then

                            sql_group = " group by a.tm_code,b.product_code"


                        Else
                            string_kondisi = " tm_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"

                            sql_group = " and a.tm_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.tm_code,b.product_code"

                        End If

                    Case "DB"

                        If TextBox1.Text = "" Then

                            sql_group = " group by a.db_code,b.product_code"


                        Else
                            string_kondisi = " db_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"

                            sql_group = " and a.db_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.db_code,b.product_code"

                        End If

                    Case "TwoinOne"

                        If TextBox1.Text = "" Then

                            sql_group = " group by a.twoinone_code,b.product_code"


                        Else
                            string_kondisi = " twoinone_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"

                            sql_group = " and a.twoinone_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.twoinone_code,b.product_code"

                        End If
                    Case "PD"

                        If TextBox1.Text = "" Then

                            sql_group = " group by a.pd_code,b.product_code"


                        Else
                            string_kondisi = " pd_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"

                            sql_group = " and a.pd_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.pd_code,b.product_code"

                        End If

                End Select
            Case "Area"
                Select Case ComboBox4.Text

                    Case "Provinsi"

                        If TextBox1.Text = "" Then

                            sql_group = " group by a.province_code,a.kabupaten_code,b.product_code"

                        Else
                            string_kondisi = " province_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"

                            sql_group = " and a.province_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.province_code,a.kabupaten_code,b.product_code"

                        End If
                    Case "Kabupaten"
                        If TextBox1.Text = "" Then

                            sql_group = " group by a.province_code,a.kabupaten_code,b.product_code"

                        Else
                            string_kondisi = " kabupaten_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"

                            sql_group = " and a.kabupaten_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.province_code,a.kabupaten_code,b.product_code"

                        End If


                End Select
            Case "Customer"

                If TextBox1.Text = "" Then

                    sql_group = " group by a.customer_code,b.product_code"


                Else
                    'cari di customer code
                    string_kondisi = " customer_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"

                    sql_group = " and a.customer_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.customer_code,b.product_code"

                End If

        End Select

        conn.Close()
        ' checking_date left conn closed, and the truncate and insert commands below run on conn
        ' directly, so it has to be open here. It is closed again once the week branch finishes.
        conn.Open()
        'menangani weeks
        Select Case ComboBox3.Text
            Case "Week 1"

                If Split(tempdata_cut_of_date, "|")(4) = "" Then
                    MsgBox("end date of week 1 not configure yet", MsgBoxStyle.Information, "Information")
                    Exit Sub
                End If

                ' Both tables are emptied at the start of each week branch, so they only ever hold
                ' the rows of the latest run. If ComboBox3 matches none of the cases, neither
                ' table is changed.
                query = "truncate sales_analysis_product_interval"
                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()

                query = "truncate sales_analysis_product_month"
                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()
                perintah.Dispose()


                If string_kondisi = "" Then
                    string_kondisi = " (deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(4)) & "') "
                Else

                    string_kondisi = string_kondisi & " and (deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(4)) & "') "
                End If

                ' Each inserted row holds the eight dimension codes from a, a "start - end" label
                ' from the cut-off fields, the period code '1', the month text, and the product
                ' with its totals. amount is sum(total) div sum(quantity), an integer division, so
                ' 1000 over 3 gives 333. ppn is taxable/100 times sum(total), so 10 and 1000 give
                ' 100.
                If ToolStripComboBox1.Tag <> 4 Then
                    'menghitung jumlah data pada sales order dengan kriteria status sales orderdan nomor sales_order is null
                    query = "insert into sales_analysis_product_interval select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(4) & "','1','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(4)) & "') and c.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group
                Else
                    'menghitung jumlah data pada sales order dengan kriteria nomor sales_order from actual = nomor sales_order
                    query = "insert into sales_analysis_product_interval select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(4) & "','1','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(4)) & "') " & sql_group
                End If


                'menghitung jumlah data pada sales order

                perintah = New MySqlCommand(query, conn)
                ' The insert is run through a reader that is closed at once. That frees conn for
                ' the next command, because a connection can only carry one open reader at a time.
                read = perintah.ExecuteReader
                read.Close()

                perintah.Dispose()

                'ditambahkan statement untuk variable interval month yang memiliki 2 field tambahan
                If ToolStripComboBox1.Tag <> 4 Then
                    'menghitung jumlah data pada sales order dengan kriteria status sales orderdan nomor sales_order is null
                    query = "insert into sales_analysis_product_month select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(4) & "','1','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(3)) & "') and c.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group

                Else
                    'menghitung jumlah data pada sales order dengan kriteria nomor sales_order from actual = nomor sales_order
                    query = "insert into sales_analysis_product_month select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(4) & "','1','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(3)) & "') " & sql_group
                End If


                'menghitung jumlah data pada sales order

                perintah = New MySqlCommand(query, conn)
                ' Month-table rows always cover the whole cut-off range, fields 2 to 3 inclusive,
                ' whichever week was picked. Only the second label (the week's range) and the
                ' period code change with the week, so these rows hold month-to-date totals tagged
                ' with the selected week.
                read = perintah.ExecuteReader
                read.Close()

                perintah.Dispose()
            ' Week 2 repeats the Week 1 steps with the range after field 4 up to field 5, the
            ' label "field4 - field5" and the period code '2'. Weeks 3 to 5 shift the same pattern
            ' one field along each time.
            Case "Week 2"

                If Split(tempdata_cut_of_date, "|")(4) = "" Or Split(tempdata_cut_of_date, "|")(5) = "" Then
                    MsgBox("end of week 1 or end date of week 2 not configure yet", MsgBoxStyle.Information, "Information")
                    Exit Sub
                End If

                query = "truncate sales_analysis_product_interval"
                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()

                query = "truncate sales_analysis_product_month"
                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()
                perintah.Dispose()

                If string_kondisi = "" Then
                    string_kondisi = " (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(4)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(5)) & "') "
                Else
                    string_kondisi = string_kondisi & " and (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(4)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(5)) & "') "
                End If


                ' The analysis inserts filter on c.status_actual_of_sales from
                ' entry_actual_of_sales, while the listing further down filters status_sales_order
                ' on entry_sales_order. Both take their value from the same status Tag.
                If ToolStripComboBox1.Tag <> 4 Then
                    'menghitung jumlah data pada sales order dengan kriteria status sales orderdan nomor sales_order is null
                    query = "insert into sales_analysis_product_interval select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(4) & " - " & Split(tempdata_cut_of_date, "|")(5) & "','2','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(4)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(5)) & "') and c.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group
                Else
                    'menghitung jumlah data pada sales order dengan kriteria nomor sales_order from actual = nomor sales_order
                    query = "insert into sales_analysis_product_interval select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(4) & " - " & Split(tempdata_cut_of_date, "|")(5) & "','2','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(4)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(5)) & "') " & sql_group
                End If


                'menghitung jumlah data pada sales order

                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()

                perintah.Dispose()

                'ditambahkan statement untuk variable interval month yang memiliki 2 field tambahan
                If ToolStripComboBox1.Tag <> 4 Then
                    'menghitung jumlah data pada sales order dengan kriteria status sales orderdan nomor sales_order is null
                    query = "insert into sales_analysis_product_month select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(4) & " - " & Split(tempdata_cut_of_date, "|")(5) & "','2','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(3)) & "') and c.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group
                Else
                    'menghitung jumlah data pada sales order dengan kriteria nomor sales_order from actual = nomor sales_order
                    query = "insert into sales_analysis_product_month select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(4) & " - " & Split(tempdata_cut_of_date, "|")(5) & "','2','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(3)) & "') " & sql_group
                End If


                'menghitung jumlah data pada sales order

                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()

                perintah.Dispose()
            Case "Week 3"
                If Split(tempdata_cut_of_date, "|")(5) = "" Or Split(tempdata_cut_of_date, "|")(6) = "" Then
                    MsgBox("end date of week 2 or end date of week 3 not configure yet", MsgBoxStyle.Information, "Information")
                    Exit Sub
                End If

                query = "truncate sales_analysis_product_interval"
                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()

                query = "truncate sales_analysis_product_month"
                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()
                perintah.Dispose()

                If string_kondisi = "" Then
                    string_kondisi = " (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(5)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(6)) & "') "
                Else
                    string_kondisi = string_kondisi & " and (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(5)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(6)) & "') "
                End If

                If ToolStripComboBox1.Tag <> 4 Then
                    'menghitung jumlah data pada sales order dengan kriteria status sales orderdan nomor sales_order is null
                    query = "insert into sales_analysis_product_interval select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(5) & " - " & Split(tempdata_cut_of_date, "|")(6) & "','3','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(5)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(6)) & "') and c.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group
                Else
                    'menghitung jumlah data pada sales order dengan kriteria nomor sales_order from actual = nomor sales_order
                    query = "insert into sales_analysis_product_interval select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(5) & " - " & Split(tempdata_cut_of_date, "|")(6) & "','3','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(5)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(6)) & "') " & sql_group
                End If


                'menghitung jumlah data pada sales order

                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()

                perintah.Dispose()

                'ditambahkan statement untuk variable interval month yang memiliki 2 field tambahan
                If ToolStripComboBox1.Tag <> 4 Then
                    'menghitung jumlah data pada sales order dengan kriteria status sales orderdan nomor sales_order is null
                    query = "insert into sales_analysis_product_month select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(5) & " - " & Split(tempdata_cut_of_date, "|")(6) & "','3','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(3)) & "') and c.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group
                Else
                    'menghitung jumlah data pada sales order dengan kriteria nomor sales_order from actual = nomor sales_order
                    query = "insert into sales_analysis_product_month select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(5) & " - " & Split(tempdata_cut_of_date, "|")(6) & "','3','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(3)) & "') " & sql_group
                End If


                'menghitung jumlah data pada sales order

                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()

                perintah.Dispose()
            Case "Week 4"
                If Split(tempdata_cut_of_date, "|")(6) = "" Or Split(tempdata_cut_of_date, "|")(7) = "" Then
                    MsgBox("end date of week 3 or end date of week 4 not configure yet", MsgBoxStyle.Information, "Information")
                    Exit Sub
                End If

                query = "truncate sales_analysis_product_interval"
                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()

                query = "truncate sales_analysis_product_month"
                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()
                perintah.Dispose()

                If string_kondisi = "" Then
                    string_kondisi = " (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(6)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(7)) & "') "

                Else
                    string_kondisi = string_kondisi & " and (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(6)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(7)) & "') "

                End If


                If ToolStripComboBox1.Tag <> 4 Then
                    'menghitung jumlah data pada sales order dengan kriteria status sales orderdan nomor sales_order is null
                    query = "insert into sales_analysis_product_interval select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(6) & " - " & Split(tempdata_cut_of_date, "|")(7) & "','4','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(6)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(7)) & "') and c.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group
                Else
                    'menghitung jumlah data pada sales order dengan kriteria nomor sales_order from actual = nomor sales_order
                    query = "insert into sales_analysis_product_interval select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(6) & " - " & Split(tempdata_cut_of_date, "|")(7) & "','4','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(6)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(7)) & "') " & sql_group
                End If


                'menghitung jumlah data pada sales order

                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()

                perintah.Dispose()

                'ditambahkan statement untuk variable interval month yang memiliki 2 field tambahan
                If ToolStripComboBox1.Tag <> 4 Then
                    'menghitung jumlah data pada sales order dengan kriteria status sales orderdan nomor sales_order is null
                    query = "insert into sales_analysis_product_month select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(6) & " - " & Split(tempdata_cut_of_date, "|")(7) & "','4','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(3)) & "') and c.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group
                Else
                    'menghitung jumlah data pada sales order dengan kriteria nomor sales_order from actual = nomor sales_order
                    query = "insert into sales_analysis_product_month select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(6) & " - " & Split(tempdata_cut_of_date, "|")(7) & "','4','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(3)) & "') " & sql_group
                End If


                'menghitung jumlah data pada sales order

                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()

                perintah.Dispose()
            Case "Week 5"
                If Split(tempdata_cut_of_date, "|")(7) = "" Or Split(tempdata_cut_of_date, "|")(8) = "" Then
                    MsgBox("end date of week 4 or end date of week 5 not configure yet", MsgBoxStyle.Information, "Information")
                    Exit Sub
                End If

                query = "truncate sales_analysis_product_interval"
                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()

                query = "truncate sales_analysis_product_month"
                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()
                perintah.Dispose()

                If string_kondisi = "" Then

                    string_kondisi = " (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(7)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(8)) & "') "
                Else
                    string_kondisi = string_kondisi & " and (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(7)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(8)) & "') "
                End If

                If ToolStripComboBox1.Tag <> 4 Then
                    'menghitung jumlah data pada sales order dengan kriteria status sales orderdan nomor sales_order is null
                    query = "insert into sales_analysis_product_interval select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(7) & " - " & Split(tempdata_cut_of_date, "|")(8) & "','5','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(7)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(8)) & "') and c.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group
                Else
                    'menghitung jumlah data pada sales order dengan kriteria nomor sales_order from actual = nomor sales_order
                    query = "insert into sales_analysis_product_interval select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(7) & " - " & Split(tempdata_cut_of_date, "|")(8) & "','5','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(7)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(8)) & "') " & sql_group
                End If


                'menghitung jumlah data pada sales order

                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()

                perintah.Dispose()

                'ditambahkan statement untuk variable interval month yang memiliki 2 field tambahan
                If ToolStripComboBox1.Tag <> 4 Then
                    'menghitung jumlah data pada sales order dengan kriteria status sales orderdan nomor sales_order is null
                    query = "insert into sales_analysis_product_month select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(7) & " - " & Split(tempdata_cut_of_date, "|")(8) & "','5','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(3)) & "') and c.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group
                Else
                    'menghitung jumlah data pada sales order dengan kriteria nomor sales_order from actual = nomor sales_order
                    query = "insert into sales_analysis_product_month select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(7) & " - " & Split(tempdata_cut_of_date, "|")(8) & "','5','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(3)) & "') " & sql_group
                End If


                'menghitung jumlah data pada sales order

                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()

                perintah.Dispose()
            ' All has no week check, since fields 2 and 3 always exist once a cut-off row is
            ' found. Its rows carry the period code 'All', and the month table's week label is
            ' written as an empty string.
            Case "All"


                query = "truncate sales_analysis_product_interval"
                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()

                query = "truncate sales_analysis_product_month"
                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()
                perintah.Dispose()

                If string_kondisi = "" Then

                    string_kondisi = " (deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(3)) & "') "

                Else
                    string_kondisi = string_kondisi & " and (deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(3)) & "') "
                End If

                If ToolStripComboBox1.Tag <> 4 Then
                    'menghitung jumlah data pada sales order dengan kriteria status sales orderdan nomor sales_order is null
                    query = "insert into sales_analysis_product_interval select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','All','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(3)) & "') and c.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group
                Else
                    'menghitung jumlah data pada sales order dengan kriteria nomor sales_order from actual = nomor sales_order
                    query = "insert into sales_analysis_product_interval select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','All','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(3)) & "') " & sql_group
                End If


                'menghitung jumlah data pada sales order

                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()

                perintah.Dispose()

                'ditambahkan statement untuk variable interval month yang memiliki 2 field tambahan
                If ToolStripComboBox1.Tag <> 4 Then
                    'menghitung jumlah data pada sales order dengan kriteria status sales orderdan nomor sales_order is null
                    query = "insert into sales_analysis_product_month select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','','All','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(3)) & "') and c.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group
                Else
                    'menghitung jumlah data pada sales order dengan kriteria nomor sales_order from actual = nomor sales_order
                    query = "insert into sales_analysis_product_month select a.asm_code,a.province_code,a.kabupaten_code,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,a.customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','','All','" & ComboBox2.Text & "',product_code,product_name,sum(b.quantity) as tot_qty,sum(b.total) as tot_all,(sum(b.total) div sum(b.quantity)) as amount,(b.taxable/100) * sum(b.total) as ppn from entry_sales_order a,entry_actual_of_sales_item b,entry_actual_of_sales c where a.nomor = c.nomor_sales_order and b.nomor = c.nomor_sales_order and (a.deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and a.deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(3)) & "') " & sql_group
                End If


                'menghitung jumlah data pada sales order

                perintah = New MySqlCommand(query, conn)
                read = perintah.ExecuteReader
                read.Close()

                perintah.Dispose()
        End Select

        ' conn is closed before the listing because execute_commandsql reconnects on its own
        ' through konek_database.
        conn.Close()

        ' Same status rule as the search button: code 4 adds nothing, and any other code filters
        ' status_sales_order.
        If ToolStripComboBox1.Tag <> 4 Then
            If string_kondisi = "" Then
                string_kondisi = string_kondisi & " status_sales_order = '" & ToolStripComboBox1.Tag & "'"
            Else
                string_kondisi = string_kondisi & " and status_sales_order = '" & ToolStripComboBox1.Tag & "'"
            End If

        End If

        DataGrid_datafield()
        If string_kondisi <> "" Then
            string_kondisi = " where " & string_kondisi
        End If

        commandsql_umum = "select * from entry_sales_order " & string_kondisi & " order by no_order,deli_date asc "

        ' The listing and pager are filled exactly as in Button1_Click, so the screen shows the
        ' orders behind the totals just written.
        If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") = "done" Then

        End If

        commandsql_umumqount = "select count(*) from entry_sales_order " & string_kondisi & " order by no_order,deli_date asc "

        execute_commandsql(commandsql_umumqount, "navigasi", "")

        Dim cetak As pilihan_cetak

        jenis_cetak = "1"

        ' pilihan_cetak offers two choices and sets value to "1" (Not Show Detail) or "2" (Show
        ' Detail). An empty value after the dialog closes means nothing is printed.
        cetak = New pilihan_cetak
        cetak.RadioButton1.Text = "Not Show Detail"
        cetak.RadioButton2.Text = "Show Detail"
        cetak.ShowDialog()

        If Not cetak.value = "" Then

            Select Case ComboBox1.Text
                Case "Product"
                    If cetak.value = "1" Then
                        ' form_cetak.Tag is "title|report path||jenis_cetak". The third field is left
                        ' empty and jenis_cetak is always "1" here. Value "1" (Not Show Detail) picks
                        ' a _set report and value "2" (Show Detail) picks an _item report, both
                        ' looked up under App_Path().
                        form_cetak.Tag = "Print Of Sales Analysis by Product" & "|" & App_Path() & "report_sales_analysis_product_set.rpt" & "||" & jenis_cetak
                    ElseIf cetak.value = "2" Then
                        form_cetak.Tag = "Print Of Sales Analysis by Product" & "|" & App_Path() & "report_sales_analysis_product_item.rpt" & "||" & jenis_cetak
                    End If
                    form_cetak.ShowDialog()

                ' Each salesperson level has its own pair of report files, picked by ComboBox4's
                ' text. Area uses a single pair for both Provinsi and Kabupaten.
                Case "Salesperson"
                    Select Case ComboBox4.Text
                        Case "ASM"
                            If cetak.value = "1" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_set_asm.rpt" & "||" & jenis_cetak
                            ElseIf cetak.value = "2" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_item_asm.rpt" & "||" & jenis_cetak
                            End If
                            form_cetak.ShowDialog()
                        Case "TM"
                            If cetak.value = "1" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_set_tm.rpt" & "||" & jenis_cetak
                            ElseIf cetak.value = "2" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_item_tm.rpt" & "||" & jenis_cetak
                            End If
                            form_cetak.ShowDialog()
                        Case "DB"
                            If cetak.value = "1" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_set_db.rpt" & "||" & jenis_cetak
                            ElseIf cetak.value = "2" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_item_db.rpt" & "||" & jenis_cetak
                            End If
                            form_cetak.ShowDialog()
                        Case "TwoinOne"
                            If cetak.value = "1" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_set_twoinone.rpt" & "||" & jenis_cetak
                            ElseIf cetak.value = "2" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_item_twoinone.rpt" & "||" & jenis_cetak

                            End If
                            form_cetak.ShowDialog()
                        Case "PD"
                            If cetak.value = "1" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_set_pd.rpt" & "||" & jenis_cetak
                            ElseIf cetak.value = "2" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_item_pd.rpt" & "||" & jenis_cetak

                            End If
                            form_cetak.ShowDialog()
                    End Select

                Case "Area"

                    If cetak.value = "1" Then
                        form_cetak.Tag = "Print Of Sales Analysis by Area" & "|" & App_Path() & "report_sales_analysis_area_set.rpt" & "||" & jenis_cetak
                    ElseIf cetak.value = "2" Then
                        form_cetak.Tag = "Print Of Sales Analysis by Area" & "|" & App_Path() & "report_sales_analysis_area_item.rpt" & "||" & jenis_cetak

                    End If
                    form_cetak.ShowDialog()
                Case "Customer"
                    If cetak.value = "1" Then
                        form_cetak.Tag = "Print Of Sales Analysis by Customer" & "|" & App_Path() & "report_sales_analysis_customer_set.rpt" & "||" & jenis_cetak
                    ElseIf cetak.value = "2" Then
                        form_cetak.Tag = "Print Of Sales Analysis by Customer" & "|" & App_Path() & "report_sales_analysis_customer_item.rpt" & "||" & jenis_cetak

                    End If
                    form_cetak.ShowDialog()
            End Select

        End If


    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Moves back one page. The offset drops by interval but never below 0, so from offset 200 it
    ''' goes to 100 with an upper bound of 200. The page is then reloaded and the pager recounted.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click

        Dim command As String
        ' If the step would go below zero, it restarts at the first page, offset 0 with an upper
        ' bound of interval.
        If (limit_awal - interval) >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval

        End If

        command = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(command, "select", "")

        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Moves forward one page, then reloads the rows and recounts. The LIMIT count stays at
    ''' interval, so a short last page simply returns fewer rows.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        Dim command As String
        ' A full next page fits within the total: with 250 rows, going from 0-100 gives 100-200.
        If (limit_akhir + interval) <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            ' The next page is the last, partial one: going from 100-200 with 250 rows sets the
            ' offset to 200 and the upper bound to 250, and the label reads "201 - 250 dari 250".
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If

        command = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(command, "select", "")

        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Returns to offset 0 and reloads the first page, then recounts so the pager disables first
    ''' and previous.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        Dim command As String
        limit_awal = 0
        limit_akhir = interval
        ' Here the LIMIT count is limit_akhir, which was just set to interval, so it asks for
        ' exactly one page, the same as "limit 0,100".
        command = commandsql_umum & " limit " & limit_awal & "," & limit_akhir

        execute_commandsql(command, "select", "")

        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Jumps to the last page. The offset is total - 1 rounded down to a multiple of interval: 250
    ''' gives 249 - 49 = 200. The LIMIT count is the full total, which is never fewer than the rows
    ''' left, so MySQL returns every row from the offset to the end (50 here).
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click

        Dim command As String
        ' Totals that fit on one page keep offset 0. With 200 rows the formula gives 199 - 99 =
        ' 100, and the label reads "101 - 200 dari 200".
        If (jumlah_record - interval) > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If

        limit_akhir = jumlah_record

        command = commandsql_umum & " limit " & limit_awal & "," & limit_akhir

        execute_commandsql(command, "select", "")

        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Builds a "yyyy-MM-dd HH:mm:ss" literal by zero-padding each part to two digits. A value of
    ''' the 7th of month 3 at 9:05:00 becomes "-03-07 09:05:00" after the year, which itself is not
    ''' padded. A string argument is converted to a date first, following the current culture.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput As Object)

        Dim thn As String = Year(dateInput)
        Dim bln As String = Month(dateInput)
        Dim tgl As String = Microsoft.VisualBasic.Day(dateInput)
        Dim sjm As String = Hour(dateInput) 'jam
        Dim smen As String = Minute(dateInput) 'menit
        Dim sdet As String = Second(dateInput) 'detik

        'Slip string hour, min dan sec jika hanya 1 digit-nya
        If Len(sjm) = 1 Then
            sjm = "0" & sjm
        ElseIf Len(sjm) = 0 Then
            sjm = "00"
        End If
        'min
        If Len(smen) = 1 Then
            smen = "0" & smen
        ElseIf Len(smen) = 0 Then
            smen = "00"
        End If
        'sec
        If Len(sdet) = 1 Then
            sdet = "0" & sdet
        ElseIf Len(sdet) = 0 Then
            sdet = "00"
        End If
        'Slip string date dan month jika hanya 1 digit-nya
        If Len(tgl) = 1 Then
            tgl = "0" & tgl
        ElseIf Len(tgl) = 0 Then
            tgl = "00"
        End If
        If Len(bln) = 1 Then
            bln = "0" & bln
        ElseIf Len(bln) = 0 Then
            bln = "00"
        End If

        ' The parts are joined in MySQL's datetime order, so the result can be compared directly
        ' with date columns inside quoted SQL literals.
        Dim outputString As Object = thn & "-" _
                & bln & "-" _
                & tgl & " " _
                & sjm & ":" _
                & smen & ":" _
                & sdet
        'Mengembalikan keluaran
        Return outputString
    End Function

    ''' <summary>
    ''' Same padding as toSQLDate but returns only "yyyy-MM-dd". The week filters pass it
    ''' checking_date's dd/MM/yyyy strings, which are converted back to dates by the same
    ''' culture-dependent conversion.
    ''' </summary>
    Public Function toSQLDate2(ByVal dateInput As Object)

        Dim thn As String = Year(dateInput)
        Dim bln As String = Month(dateInput)
        Dim tgl As String = Microsoft.VisualBasic.Day(dateInput)
        Dim sjm As String = Hour(dateInput) 'jam
        Dim smen As String = Minute(dateInput) 'menit
        Dim sdet As String = Second(dateInput) 'detik

        'Slip string hour, min dan sec jika hanya 1 digit-nya
        If Len(sjm) = 1 Then
            sjm = "0" & sjm
        ElseIf Len(sjm) = 0 Then
            sjm = "00"
        End If
        'min
        If Len(smen) = 1 Then
            smen = "0" & smen
        ElseIf Len(smen) = 0 Then
            smen = "00"
        End If
        'sec
        If Len(sdet) = 1 Then
            sdet = "0" & sdet
        ElseIf Len(sdet) = 0 Then
            sdet = "00"
        End If
        'Slip string date dan month jika hanya 1 digit-nya
        If Len(tgl) = 1 Then
            tgl = "0" & tgl
        ElseIf Len(tgl) = 0 Then
            tgl = "00"
        End If
        If Len(bln) = 1 Then
            bln = "0" & bln
        ElseIf Len(bln) = 0 Then
            bln = "00"
        End If

        Dim outputString As Object = thn & "-" _
                & bln & "-" _
                & tgl
        'Mengembalikan keluaran
        Return outputString
    End Function
    ''' <summary>
    ''' Rebuilding the columns on every resize keeps each width at its percentage of the new
    ''' ListView width.
    ''' </summary>
    Private Sub report_sales_order_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Turns the visible status into the code kept in the Tag, which both search buttons read.
    ''' Codes 0 to 3 match the stored status_sales_order values shown in the list.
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

            ' "4" is the code both search buttons treat as no status filter. A stored status of 4
            ' shows as Posting in the list, but choosing All never filters on it.
            Case "All"
                ToolStripComboBox1.Tag = "4"

            ' Any text not listed here, an empty one included, falls back to "0", the same as
            ' Process.
            Case Else
                ToolStripComboBox1.Tag = "0"


        End Select


    End Sub
    ''' <summary>
    ''' Looks up the cut-off record for the year box and the selected month and returns
    ''' "1|month|start|end|w1|w2|w3|w4|w5", with dates as dd/MM/yyyy. The callers read fields 2 to 8
    ''' by index and check field 0 for "0".
    ''' </summary>
    Public Function checking_date() As String
        Dim command As MySqlCommand
        Dim perintah As String
        Dim read As MySqlDataReader
        Dim d As Date = Nothing
        ' The default has nine fields, all empty except the leading "0", so callers can index up
        ' to field 8 safely even when no row is found.
        Dim hasil As String = "0||||||||"

        ' Opens conn only if it is not already open, and closes it again before returning, so
        ' callers have to reopen it for their own commands.
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        perintah = "select *from cut_off_date_sales" & " where " & _
                            "year = @year and month = @month"

        command = New MySqlCommand(perintah, conn)
        command.Parameters.AddWithValue("@year", TextBox3.Text)
        ' Both values go in as parameters. The month name is first changed by bulan with the
        ' "huruf" option into the form the month column uses.
        command.Parameters.AddWithValue("@month", bulan(ComboBox2.Text, "huruf"))
        read = command.ExecuteReader

        ' hasil is reset to "1" at the start of each row, so if several rows match, only the last
        ' one read is returned.
        While read.Read

            hasil = "1"
            hasil = hasil & "|" & bulan(read.GetString("month"), "angka")
            d = read.GetString("starting_date")
            hasil = hasil & "|" & Format(d, "dd/MM/yyyy")
            d = read.GetString("ending_date")
            hasil = hasil & "|" & Format(d, "dd/MM/yyyy")

            'jika 9998
            d = read.GetString("end_of_week1")
            ' A week end whose year is 9998 is written as an empty field. The search buttons read
            ' that as "week not configured yet" and stop with a message.
            If d.Year = 9998 Then
                hasil = hasil & "|"
            Else
                hasil = hasil & "|" & Format(d, "dd/MM/yyyy")
            End If

            d = read.GetString("end_of_week2")
            If d.Year = 9998 Then
                hasil = hasil & "|"
            Else
                hasil = hasil & "|" & Format(d, "dd/MM/yyyy")
            End If

            d = read.GetString("end_of_week3")
            If d.Year = 9998 Then
                hasil = hasil & "|"
            Else
                hasil = hasil & "|" & Format(d, "dd/MM/yyyy")
            End If

            d = read.GetString("end_of_week4")
            If d.Year = 9998 Then
                hasil = hasil & "|"
            Else
                hasil = hasil & "|" & Format(d, "dd/MM/yyyy")
            End If
            d = read.GetString("end_of_week5")
            If d.Year = 9998 Then
                hasil = hasil & "|"
            Else
                hasil = hasil & "|" & Format(d, "dd/MM/yyyy")
            End If

        End While

        read.Close()
        command.Dispose()
        ' conn is closed here, which is why both search buttons close and reopen it before running
        ' their own commands.
        conn.Close()

        Return hasil

    End Function
    ''' <summary>
    ''' Collects the distinct product codes of actual-sales items whose order's delivery date falls
    ''' between the two dates, both inclusive and formatted by toSQLDate. It runs on conn as the
    ''' caller left it, so conn has to be open already.
    ''' </summary>
    Public Function checking_product(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim command As MySqlCommand
        Dim perintah As String
        Dim read As MySqlDataReader
        Dim hasil As String = ""
        Dim i As Integer


        'ditampilkan terlebih dahulu distinct data berdasarkan interval dari nomor sales order berdasarkan entry sales order dan record aktual
        perintah = "select distinct b.product_code from entry_sales_order a,entry_actual_of_sales_item b where b.nomor = a.nomor" & _
                   " and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"


        command = New MySqlCommand(perintah, conn)
        read = command.ExecuteReader
        i = 0
        While read.Read
            If hasil = "" Then
                hasil = read.GetString("product_code")
            Else
                hasil = hasil & "|" & read.GetString("product_code")
            End If
            i = i + 1

        End While
        read.Close()
        command.Dispose()

        ' The count is put directly in front of the codes with no separator: three codes A, B and
        ' C give "3A|B|C", and no rows give "0".
        Return i & hasil


    End Function
    ''' <summary>
    ''' Runs the same distinct-product query and returns the same count-prefixed format as
    ''' checking_product.
    ''' </summary>
    Public Function checking_product_compound(ByVal starting_date As String, ByVal ending_date As String) As String
        Dim command As MySqlCommand
        Dim perintah As String
        Dim read As MySqlDataReader
        Dim hasil As String = ""
        Dim i As Integer

        'ditampilkan terlebih dahulu distinct data berdasarkan interval dari nomor sales order berdasarkan entry sales order dan record aktual
        perintah = "select distinct b.product_code from entry_sales_order a,entry_actual_of_sales_item b where b.nomor = a.nomor" & _
                   " and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"

        command = New MySqlCommand(perintah, conn)
        read = command.ExecuteReader
        i = 0
        While read.Read
            If hasil = "" Then
                hasil = read.GetString("product_code")
            Else
                hasil = hasil & "|" & read.GetString("product_code")
            End If
            i = i + 1

        End While
        read.Close()
        command.Dispose()

        Return i & hasil


    End Function


    ''' <summary>
    ''' Keeps the code box's label in step with the chosen level, for example "TM Code" or "Provinsi
    ''' Code".
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        Label4.Text = ComboBox4.Text & " Code"
    End Sub

    Private Sub ToolStripComboBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.Click

    End Sub

    ''' <summary>
    ''' A typed single quote is rejected with a beep and replaced by a null character, so it never
    ''' reaches the code filter text.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = vbNullChar
            Exit Sub
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = vbNullChar
            Exit Sub
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
End Class
