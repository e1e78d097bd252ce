' Lists sales orders from the entry_sales_order table and prints them, filtered by year, by
' cut-off periods and by two free-text search fields. The form opens its database link through
' konek_database, loads the cut-off periods of the chosen year into ListView2, and builds a MySQL
' WHERE clause in Button1_Click, adding a matching report formula in Button2_Click. cek_combobox
' turns each search box into both condition forms, and toSQLDate turns period dates into query
' literals. execute_commandsql runs the query in pages of interval rows into ListView1. The four
' navigation buttons then reuse the stored query strings, with the page bounds held in shared
' fields.
Imports MySql.Data.MySqlClient
Public Class report_sales_closing
    ''' <summary>
    ''' commandsql_umum keeps the last built select without its LIMIT part, and commandsql_umumqount
    ''' keeps the matching count query. The navigation handlers reuse both, so a search button must
    ''' run before paging does anything useful.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    ''' <summary>
    ''' limit_awal is the zero-based offset of the shown page and limit_akhir the row number where
    ''' it ends. jumlah_record is the total from the last count or navigasi query, and next1_Click
    ''' and last1_Click use it as their upper bound.
    ''' </summary>
    Dim limit_awal As Integer = 0, limit_akhir As Integer = 1, jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size in rows for every paged select.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Branch code that order numbers must start with, followed by a hyphen; an empty value adds no
    ''' branch condition.
    ''' </summary>
    Dim kode_branc As String
    ''' <summary>
    ''' One shared ListViewItem, reused as the current row by both the ListView1 fill loop and the
    ''' ListView2 fill loop.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' Returns True only when the connection file exists, its content is not "rusak", and
    ''' connect_database1 accepts the four fields taken from it. Every other outcome returns False.
    ''' The file is read again for each field.
    ''' </summary>
    Public Function konek_database() As Boolean

        If cek_file_koneksi("vndlnx.dll") = True Then

            Dim password, port, username, server As String

            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                konek_database = False
            Else
                ' Fields 1-4 of the "|"-separated file hold host, user, password and port in
                ' that order; field 0 is not read here.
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
    ''' Rebuilds the 21 ListView1 columns. Their order must match the order in which
    ''' execute_commandsql adds subitems. The width percentages add up to 110, so the columns run
    ''' past the control width and Scrollable lets the user reach the last ones.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean

        Dim kolom_data As New ColumnHeader

        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True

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
    ''' Rebuilds the ListView2 period columns, with widths adding up to 100 percent. The check boxes
    ''' select which periods filter the search, and SubItems(1) and SubItems(2) are later read as
    ''' the start and end dates of each period.
    ''' </summary>
    Public Function DataGrid_datafield2() As Boolean

        ListView2.Columns.Clear()
        ListView2.View = View.Details
        ListView2.GridLines = True
        ListView2.Scrollable = True
        ListView2.FullRowSelect = True
        ListView2.CheckBoxes = True

        ListView2.Columns.Add("Month", pengaturan2(10), HorizontalAlignment.Left)
        ListView2.Columns.Add("Starting Date", pengaturan2(15), HorizontalAlignment.Left)
        ListView2.Columns.Add("Ending Date", pengaturan2(15), HorizontalAlignment.Left)
        ListView2.Columns.Add("End of Week-1", pengaturan2(12), HorizontalAlignment.Left)
        ListView2.Columns.Add("End of Week-2", pengaturan2(12), HorizontalAlignment.Left)
        ListView2.Columns.Add("End of Week-3", pengaturan2(12), HorizontalAlignment.Left)
        ListView2.Columns.Add("End of Week-4", pengaturan2(12), HorizontalAlignment.Left)
        ListView2.Columns.Add("End of Week-5", pengaturan2(12), HorizontalAlignment.Left)
        ListView2.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function
    ''' <summary>
    ''' Converts a percentage of ListView1's current width to pixels, truncated by Int; with a width
    ''' of 850, a value of 5 gives 42.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' Does the same as pengaturan but measures ListView2's width.
    ''' </summary>
    Public Function pengaturan2(ByVal persen As Integer) As Integer
        Return Int(ListView2.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Enables the print button Button2 unless the first "|" field of the menu item's Tag is "0".
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem84.Tag, "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If

    End Function
    ''' <summary>
    ''' Resets paging and sets the status filter to Process (Tag "0"). ComboBox1 and ComboBox2 each
    ''' need at least one item, because Items(0) is read. Setting TextBox3 to the current year fires
    ''' TextBox3_TextChanged, which loads that year's periods into ListView2.
    ''' </summary>
    Private Sub laporan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ToolStripComboBox1.Text = "Process"
        ToolStripComboBox1.Tag = "0"

        ComboBox1.Text = ComboBox1.Items(0).ToString
        ComboBox2.Text = ComboBox2.Items(0).ToString
        ' Only the "ADM" role gets the branch selector; every other role is fixed to the branch
        ' code stored in the status label Tag.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Label4.Visible = True
            ComboBox3.Visible = True
            cek_branc()
        Else
            Label4.Visible = False
            ComboBox3.Visible = False
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If
        DataGrid_datafield()

        TextBox3.Text = Year(Now)
        autorisasi_user()
        logging("Open form of report closing sales")
    End Sub

    ''' <summary>
    ''' Reconnects through konek_database and runs commandsql in one of four modes. "select" fills
    ''' ListView1. "count" returns Str of the total, which has a leading space for positive numbers.
    ''' "navigasi" stores the total and updates the page label and buttons. Any other mode runs the
    ''' command and discards the result. It returns "fail" without running anything when the
    ''' connection cannot be made.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim hasil_eksekusi As String = ""
        Dim nomor As Integer
        Dim customer_detail As String = ""
        Dim reader As MySqlDataReader
        Dim status As String = ""
        Dim tanggal_db As Date
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            Dim moncmd As New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ' Rows are cleared first, so the row index nomor below always matches the
                    ' index of the item just added.
                    ListView1.Items.Clear()
                    reader = moncmd.ExecuteReader
                    nomor = 0
                    Do While reader.Read
                        item = ListView1.Items.Add(reader.GetString("no_order"))
                        ' Dates arrive as strings and are parsed by CDate under the current
                        ' culture, then shown as day/month/year.
                        tanggal_db = CDate(reader.GetString("deli_date"))
                        item.SubItems.Add(Format(tanggal_db, "dd/MM/yyyy"))
                        tanggal_db = CDate(reader.GetString("order_date"))
                        item.SubItems.Add(Format(tanggal_db, "dd/MM/yyyy"))
                        item.SubItems.Add(reader.GetString("customer_code"))
                        ' customer_detail returns a "|"-separated record. Fields 1 and 2 are
                        ' joined for the Customer Name column and fields 3 and 4 for the Address
                        ' column.
                        customer_detail = global1.customer_detail(reader.GetString("customer_code"))
                        item.SubItems.Add(Split(customer_detail, "|")(1) & " / " & Split(customer_detail, "|")(2))
                        item.SubItems.Add(Split(customer_detail, "|")(3) & " / " & Split(customer_detail, "|")(4))
                        item.SubItems.Add(reader.GetString("asm_code"))
                        ' Each lookup helper returns a "|"-separated record, and field 1 is shown
                        ' as the name next to its code.
                        item.SubItems.Add(Split(asm_detail(reader.GetString("asm_code")), "|")(1))
                        item.SubItems.Add(reader.GetString("kode_provinsi"))
                        item.SubItems.Add(Split(province_detail1(reader.GetString("kode_provinsi")), "|")(1))
                        item.SubItems.Add(reader.GetString("kode_kabupaten"))
                        ' The regency lookup needs the province code as well as the regency code.
                        item.SubItems.Add(Split(kabupaten_detail1(reader.GetString("kode_provinsi"), reader.GetString("kode_kabupaten")), "|")(1))
                        item.SubItems.Add(reader.GetString("tm_code"))
                        item.SubItems.Add(Split(tm_detail2(reader.GetString("tm_code")), "|")(1))
                        item.SubItems.Add(reader.GetString("db_code"))
                        item.SubItems.Add(Split(db_detail2(reader.GetString("db_code")), "|")(1))
                        item.SubItems.Add(reader.GetString("pd_code"))
                        item.SubItems.Add(Split(pd_detail2(reader.GetString("pd_code")), "|")(1))
                        item.SubItems.Add(reader.GetString("twoinone_code"))
                        item.SubItems.Add(Split(twoinone_detail2(reader.GetString("twoinone_code")), "|")(1))
                        ' Maps status codes 0 to 4 to their labels. Any other value adds no
                        ' subitem, so that row ends one column short.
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
                        item.Tag = reader.GetString("nomor")
                        ListView1.Items(nomor).Tag = reader.GetString("nomor")
                        ' Alternates row colours: even rows get light blue and odd rows white.
                        If nomor Mod 2 = 0 Then
                            ListView1.Items(nomor).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(nomor).BackColor = Color.White
                        End If
                        nomor = nomor + 1
                    Loop
                    reader.Close()
                    moncmd.Dispose()
                    status = "done"
                Case "count"
                    ' The scalar count is converted to Integer when it is stored in jumlah_record.
                    jumlah_record = moncmd.ExecuteScalar
                    status = Str(jumlah_record)
                    moncmd.Dispose()
                ' With interval 100 and 250 rows, the label shows "1 - 100 dari 250" on the first
                ' page, "101 - 200 dari 250" on the second and "201 - 250 dari 250" on the last.
                ' Each branch below sets the four buttons to match.
                Case "navigasi"
                    jumlah_record = moncmd.ExecuteScalar
                    ' The total does not reach past the current offset, for example zero rows at
                    ' offset 0, so the label shows the total three times and all navigation is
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
                    moncmd.Dispose()
                    status = "done"
                Case Else
                    reader = moncmd.ExecuteReader
                    reader.Close()
                    moncmd.Dispose()
                    status = "done"

            End Select

            ' Both shared connections are closed, so the next call starts from a closed conn
            ' before konek_database runs.
            conn.Close()
            conn2.Close()
        Else
            status = "fail"
        End If
        Return status
    End Function

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Builds the grid query from the search boxes, checked periods, year, status and branch, then
    ''' shows the first page and the navigation state. With filter 1 "no_order like '%A%'" and two
    ''' checked periods, the WHERE clause becomes "no_order like '%A%' and ((start1..end1) or
    ''' (start2..end2))".
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim filter As String = ""
        Dim condition_q, gabung_kode As Boolean

        condition_q = False
        Dim nomor_condition_q As Integer = 0
        limit_awal = 0
        limit_akhir = interval

        conn.Close()
        limit_awal = 0
        ' A year is required even though it is only used when no period is checked.
        If Replace(TextBox3.Text, " ", "") = "" Then
            MsgBox("Please, Fill of Year", MsgBoxStyle.Information, "Information")
            Exit Sub
        End If

        ' Without cut-off periods for the year there is nothing to filter by, so the search stops.
        If ListView2.Items.Count = 0 Then
            Exit Sub
        End If

        ' cek_combobox returns "sql" & vbNullChar & "formula"; index 0 takes the SQL half.
        filter = filter & Split(cek_combobox("1"), vbNullChar)(0)


        If filter = "" Then
            ' When search box 1 is empty, box 2's condition stands alone. Otherwise it is added
            ' with " and ", but only if it is not empty.
            filter = filter & Split(cek_combobox("2"), vbNullChar)(0)
        ElseIf Split(cek_combobox("2"), vbNullChar)(0) <> "" Then
            filter = filter & " and " & Split(cek_combobox("2"), vbNullChar)(0)
        End If

        ' The first checked period opens a double parenthesis and later ones are added with " or
        ' ", so all periods form one OR group.
        For a As Integer = 0 To ListView2.Items.Count - 1
            If ListView2.Items(a).Checked = True Then
                If filter = "" Then
                    filter = filter & " (( order_date >= '" & toSQLDate(ListView2.Items(a).SubItems(1).Text) & "' and order_date <= '" & toSQLDate(ListView2.Items(a).SubItems(2).Text) & "')"
                Else
                    If nomor_condition_q = 0 Then
                        filter = filter & " and (( order_date >= '" & toSQLDate(ListView2.Items(a).SubItems(1).Text) & "' and order_date <= '" & toSQLDate(ListView2.Items(a).SubItems(2).Text) & "')"
                    Else
                        filter = filter & " or (order_date >= '" & toSQLDate(ListView2.Items(a).SubItems(1).Text) & "' and order_date <= '" & toSQLDate(ListView2.Items(a).SubItems(2).Text) & "')"
                    End If
                End If
                condition_q = True
                nomor_condition_q = nomor_condition_q + 1
            End If
            ' The outer parenthesis is closed once, on the last row, and only if some period was
            ' checked. This holds whichever row was checked last.
            If a = ListView2.Items.Count - 1 And condition_q = True Then
                filter = filter & ") "
            End If
        Next
        If condition_q = False Then
            If filter = "" Then
                ' When no period is checked, the year is matched as a substring of order_date, so
                ' "2024" matches any date text containing 2024.
                filter = filter & " order_date like '%" & MySqlHelper.EscapeString(TextBox3.Text) & "%'"
            Else
                filter = filter & " and order_date like '%" & MySqlHelper.EscapeString(TextBox3.Text) & "%'"
            End If
        End If
        ' Tag holds a string and is compared with the number 4 through VB conversion; "All" sets
        ' Tag "4" and skips the status condition.
        If ToolStripComboBox1.Tag <> 4 Then
            If filter = "" Then
                filter = filter & " status_sales_order = '" & ToolStripComboBox1.Tag & "'"
            Else
                filter = filter & " and status_sales_order = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If
        If kode_branc <> "" Then
            If filter = "" Then
                ' Restricts results to order numbers that begin with the branch code and a hyphen.
                filter = filter & " nomor like '" & kode_branc & "-%'"
            Else
                filter = filter & " and nomor like '" & kode_branc & "-%'"
            End If
        End If
        DataGrid_datafield()

        If filter <> "" Then
            filter = " where " & filter
        End If
        ' Stored without LIMIT so the navigation handlers can add their own offset; TextBox4 shows
        ' the built text.
        commandsql_umum = "select * from entry_sales_order " & filter & " order by no_order,order_date asc "
        TextBox4.Text = commandsql_umum

        If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") = "done" Then
        End If
        ' The count uses the same filter, and it runs after the select so that "navigasi" sees the
        ' limits just set for page one.
        commandsql_umumqount = "select count(*) from entry_sales_order " & filter & " order by no_order,order_date asc "
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick

        On Error Resume Next
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Builds the same SQL filter as Button1_Click and refreshes the grid. In parallel it builds
    ''' a_where, the same conditions in report formula syntax ({table.field}, CDate, val, year and *
    ''' wildcards), then asks which layout to print and hands everything to form_cetak.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim filter As String = ""
        Dim a_where As String = ""
        Dim condition_q, gabung_kode As Boolean
        Dim commandsql_ As String
        Dim rpt, rptTitle, rptID As String
        Dim halaman_cetak As pilihan_cetak
        Dim nomor_condition_q As Integer
        Dim jenis_print As String
        Dim kode_cabang As String

        jenis_print = "1"
        condition_q = False
        nomor_condition_q = 0
        conn.Close()
        limit_awal = 0
        limit_akhir = interval
        kode_cabang = ""
        
        ' The branch text in the print header comes from the selector for "ADM". For other roles
        ' it comes from the part after " : " in the status label text, which must therefore
        ' contain that separator.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            kode_cabang = ComboBox3.Text
        Else
            kode_cabang = Split(Menu_Utama.ToolStripStatusLabel5.Text, " : ")(1)
        End If
        
        If Replace(TextBox3.Text, " ", "") = "" Then
            MsgBox("Please, Fill of Year", MsgBoxStyle.Information, "Information")
            Exit Sub
        End If

        If ListView2.Items.Count = 0 Then
            Exit Sub
        End If

        filter = filter & Split(cek_combobox("1"), vbNullChar)(0)
        ' Index 1 is the formula half. For options that only fill the SQL half, such as the name
        ' searches, only the grid query carries that condition.
        a_where = a_where & Split(cek_combobox("1"), vbNullChar)(1)

        If filter = "" Then
            filter = filter & Split(cek_combobox("2"), vbNullChar)(0)
            a_where = a_where & Split(cek_combobox("2"), vbNullChar)(1)
        ElseIf Split(cek_combobox("2"), vbNullChar)(0) <> "" Then
            filter = filter & " and " & Split(cek_combobox("2"), vbNullChar)(0)
            ' " and " is added to the formula only when both the existing formula and box 2's
            ' formula half are non-empty.
            a_where = a_where & If(a_where = "" Or Split(cek_combobox("2"), vbNullChar)(1) = "", "", " and ") & Split(cek_combobox("2"), vbNullChar)(1)
        End If

        For a As Integer = 0 To ListView2.Items.Count - 1
            If ListView2.Items(a).Checked = True Then
                If filter = "" Then
                    filter = filter & " (( order_date >= '" & toSQLDate(ListView2.Items(a).SubItems(1).Text) & "' and order_date <= '" & toSQLDate(ListView2.Items(a).SubItems(2).Text) & "')"
                    ' Formula dates are passed through CDate on the same "yyyy-MM-dd HH:mm:ss"
                    ' text that the SQL side uses.
                    a_where = a_where & " (({entry_sales_order.order_date} >= CDate('" & toSQLDate(ListView2.Items(a).SubItems(1).Text) & "') and {entry_sales_order.order_date} <= CDate('" & toSQLDate(ListView2.Items(a).SubItems(2).Text) & "'))"
                Else
                    If nomor_condition_q = 0 Then
                        filter = filter & " and (( order_date >= '" & toSQLDate(ListView2.Items(a).SubItems(1).Text) & "' and order_date <= '" & toSQLDate(ListView2.Items(a).SubItems(2).Text) & "')"
                        a_where = a_where & If(a_where = "", " ", " and ") & "(({entry_sales_order.order_date} >= CDate('" & toSQLDate(ListView2.Items(a).SubItems(1).Text) & "') and {entry_sales_order.order_date} <= CDate('" & toSQLDate(ListView2.Items(a).SubItems(2).Text) & "'))"
                    Else
                        filter = filter & " or (order_date >= '" & toSQLDate(ListView2.Items(a).SubItems(1).Text) & "' and order_date <= '" & toSQLDate(ListView2.Items(a).SubItems(2).Text) & "')"
                        a_where = a_where & " or ({entry_sales_order.order_date} >= CDate('" & toSQLDate(ListView2.Items(a).SubItems(1).Text) & "') and {entry_sales_order.order_date} <= CDate('" & toSQLDate(ListView2.Items(a).SubItems(2).Text) & "'))"
                    End If
                End If
                condition_q = True
                nomor_condition_q = nomor_condition_q + 1
            End If
            If a = ListView2.Items.Count - 1 And condition_q = True Then
                filter = filter & ") "
                a_where = a_where & ") "
            End If
        Next
        If condition_q = False Then
            If filter = "" Then
                filter = filter & " order_date like '%" & MySqlHelper.EscapeString(TextBox3.Text) & "%'"
                ' The formula tests the year exactly with year() = val(), while the SQL side uses
                ' a substring match on order_date.
                a_where = a_where & " year({entry_sales_order.order_date}) = val('" & teks_formula(TextBox3.Text) & "')"
            Else
                filter = filter & " and order_date like '%" & MySqlHelper.EscapeString(TextBox3.Text) & "%'"
                a_where = a_where & If(a_where = "", " ", " and ") & "year({entry_sales_order.order_date}) = val('" & teks_formula(TextBox3.Text) & "')"
            End If
        End If
        If ToolStripComboBox1.Tag <> 4 Then
            If filter = "" Then
                filter = filter & " status_sales_order = '" & ToolStripComboBox1.Tag & "'"
                a_where = a_where & " {entry_sales_order.status_sales_order} = '" & ToolStripComboBox1.Tag & "'"
            Else
                filter = filter & " and status_sales_order = '" & ToolStripComboBox1.Tag & "'"
                a_where = a_where & " and {entry_sales_order.status_sales_order} = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If
        If kode_branc <> "" Then
            If filter = "" Then
                filter = filter & " nomor like '" & kode_branc & "-%'"
                ' The formula uses * as its wildcard where SQL uses %.
                a_where = a_where & " {entry_sales_order.nomor} like '" & kode_branc & "-*'"
            Else
                filter = filter & " and nomor like '" & kode_branc & "-%'"
                a_where = a_where & " and {entry_sales_order.nomor} like '" & kode_branc & "-*'"
            End If
        End If
        DataGrid_datafield()

        If filter <> "" Then
            filter = " where " & filter
        End If

        commandsql_umum = "select * from entry_sales_order " & filter & " order by no_order,order_date asc "

        If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") = "done" Then
        End If
        commandsql_umumqount = "select count(*) from entry_sales_order " & filter & " order by no_order,order_date asc "
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        commandsql_ = a_where
        ' jenis_print becomes "4" here, replacing the initial "1" before it is packed for
        ' printing.
        jenis_print = "4"


        ' The dialog's value is "1" for the summary layout and "2" for the detail layout; an empty
        ' value prints nothing.
        halaman_cetak = New pilihan_cetak
        halaman_cetak.RadioButton1.Text = "Not Show Detail"
        halaman_cetak.RadioButton2.Text = "Show Detail"
        halaman_cetak.ShowDialog()
        If halaman_cetak.value <> "" Then
            If halaman_cetak.value = "1" Then
                ' form_cetak.Tag carries five "|"-separated fields: title, report file path,
                ' formula, print type, and the header text with the branch.
                form_cetak.Tag = "Print Of Sales Closing" & "|" & App_Path() & "entry_sales_order_cetak_2.rpt" & "|" & commandsql_ & "|" & jenis_print & "|" & Menu_Utama.StatusStrip.Tag & " " & kode_cabang
            ElseIf halaman_cetak.value = "2" Then
                form_cetak.Tag = "Print Of Sales Closing" & "|" & App_Path() & "entry_sales_order_cetak_2_detail.rpt" & "|" & commandsql_ & "|" & jenis_print & "|" & Menu_Utama.StatusStrip.Tag & " " & kode_cabang
            End If

            form_cetak.ShowDialog()
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Moves back one page and clamps at offset 0, for example from offset 200 to offset 100 ending
    ''' at 200. It then reloads the rows and the navigation state.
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
    ''' Moves forward one page. With 250 rows and the page ending at 200, the end would pass 250, so
    ''' it becomes 250 and the offset becomes 200. The navigasi query then disables next and last.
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

    ''' <summary>
    ''' Returns to offset 0; the row count passed is limit_akhir, which equals interval here.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' The offset is count - 1 rounded down to a multiple of interval. With 250 rows and interval
    ''' 100 it is 200. The row count passed is jumlah_record (250), and MySQL returns only the 50
    ''' that remain.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        If jumlah_record - interval > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        ' Setting the end to the total makes navigasi see the last page and disable next and last.
        limit_akhir = jumlah_record
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Returns the sql condition and the formula condition, joined by vbNullChar. Both halves are
    ''' empty when the matching text box is blank or holds only spaces, or when the selected option
    ''' has no case.
    ''' </summary>
    Public Function cek_combobox(ByVal no_combo As String) As String
        Dim kondisi As String = ""
        Dim kondisi2 As String = ""
        Select Case no_combo
            Case "1"
                ' Text made only of spaces counts as empty, so no condition is built.
                If Len(Replace(TextBox1.Text, " ", "")) <> 0 Then
                    Select Case ComboBox1.Text
                        Case "Order No"
                            ' Code searches match anywhere in the field. SQL wraps the value in %
                            ' after MySqlHelper.EscapeString, and the formula wraps it in * after
                            ' teks_formula doubles its quotes.
                            kondisi = "no_order like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            kondisi2 = "{entry_sales_order.no_order} like '*" & teks_formula(TextBox1.Text) & "*'"
                        Case "ASM Code"
                            kondisi = "asm_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            kondisi2 = "{entry_sales_order.asm_code} like '*" & teks_formula(TextBox1.Text) & "*'"
                        Case "ASM Name"
                            ' Name searches match the code through a subquery on the master table
                            ' and leave the formula half empty.
                            kondisi = "asm_code = any (select asm_code from sales_asm where asm_name like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                        Case "Province Code"
                            kondisi = "kode_provinsi like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            kondisi2 = "{entry_sales_order.kode_provinsi} like '*" & teks_formula(TextBox1.Text) & "*'"
                        Case "Province Name"
                            kondisi = "kode_provinsi = any (select kode_provinsi from master_provinsi where nama_provinsi like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                        Case "Kabupaten Code"
                            kondisi = "kode_kabupaten like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            kondisi2 = "{entry_sales_order.kode_kabupaten} like '*" & teks_formula(TextBox1.Text) & "*'"
                        Case "Kabupaten Name"
                            kondisi = "kode_kabupaten = any (select kode_kabupaten from master_kabupaten where nama_kabupaten like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                        Case "TM Code"
                            kondisi = "tm_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            kondisi2 = "{entry_sales_order.tm_code} like '*" & teks_formula(TextBox1.Text) & "*'"
                        Case "TM Name"
                            kondisi = "tm_code = any (select kode_tm from sales_tm where nama_tm like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                        Case "DB Code"
                            kondisi = "db_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            kondisi2 = "{entry_sales_order.db_code} like '*" & teks_formula(TextBox1.Text) & "*'"
                        Case "DB Name"
                            kondisi = "db_code = any (select kode_db from sales_db where nama_db like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                        Case "TwoinOne Code"
                            kondisi = "twoinone_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            kondisi2 = "{entry_sales_order.twoinone_code} like '*" & teks_formula(TextBox1.Text) & "*'"
                        Case "TwoinOne Name"
                            kondisi = "twoinone_code = any (select kode_twoinone from sales_twoinone where nama_twoinone like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                        Case "PD Code"
                            kondisi = "pd_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%'"
                            kondisi2 = "{entry_sales_order.pd_code} like '*" & teks_formula(TextBox1.Text) & "*'"
                        Case "PD Name"
                            kondisi = "pd_code = any (select kode_pd from sales_pd where nama_pd like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%')"
                        ' Each status word containing the typed text, ignoring case, adds its
                        ' code. For example "ce" matches Process, Accept and Cancel, giving codes
                        ' 0, 1 and 3 joined with or.
                        Case "SP Status"
                            If LCase("Process").Contains(LCase(TextBox1.Text)) Then
                                kondisi = " status_sales_order = '0'"
                                kondisi2 = "{entry_sales_order.status_sales_order} = '0'"
                            End If
                            If LCase("Accept").Contains(LCase(TextBox1.Text)) Then
                                If kondisi = "" Then
                                    kondisi = "status_sales_order = '1'"
                                    kondisi2 = "{entry_sales_order.status_sales_order} = '1'"
                                Else
                                    kondisi = kondisi & " or status_sales_order = '1'"
                                    kondisi2 = kondisi2 & " or {entry_sales_order.status_sales_order} = '1'"
                                End If
                            End If
                            If LCase("Reject").Contains(LCase(TextBox1.Text)) Then
                                If kondisi = "" Then
                                    kondisi = "status_sales_order = '2'"
                                    kondisi2 = "{entry_sales_order.status_sales_order} = '2'"
                                Else
                                    kondisi = kondisi & " or status_sales_order = '2'"
                                    kondisi2 = kondisi2 & " or {entry_sales_order.status_sales_order} = '2'"
                                End If
                            End If
                            If LCase("Cancel").Contains(LCase(TextBox1.Text)) Then
                                If kondisi = "" Then
                                    kondisi = "status_sales_order = '3'"
                                    kondisi2 = "{entry_sales_order.status_sales_order} = '3'"
                                Else
                                    kondisi = kondisi & " or status_sales_order = '3'"
                                    kondisi2 = kondisi2 & " or {entry_sales_order.status_sales_order} = '3'"
                                End If
                            End If
                            If LCase("Posting").Contains(LCase(TextBox1.Text)) Then
                                If kondisi = "" Then
                                    kondisi = "status_sales_order = '4'"
                                    kondisi2 = "{entry_sales_order.status_sales_order} = '4'"
                                Else
                                    kondisi = kondisi & " or status_sales_order = '4'"
                                    kondisi2 = kondisi2 & " or {entry_sales_order.status_sales_order} = '4'"
                                End If
                            End If
                            ' The OR list is wrapped in parentheses so that it stays grouped when
                            ' other conditions are joined to it with " and ".
                            If kondisi <> "" Then
                                kondisi = "(" & kondisi & ")"
                                kondisi2 = "(" & kondisi2 & ")"
                            End If
                        Case "Customer Code"
                            ' The SQL side matches the whole code, so only wildcards the user
                            ' types take effect; the formula side wraps the value in *.
                            kondisi = "customer_code like '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"
                            kondisi2 = "{entry_sales_order.customer_code} like '*" & teks_formula(TextBox1.Text) & "*'"
                        ' Case labels are compared with the combo box text character for
                        ' character, so this label must match the item text exactly.
                        Case "Costomer Name"
                            kondisi = "customer_code = any (select customer_code from customer where customer_name_mr like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%' or customer_name_mrs like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%' )"
                        Case "Product Code"
                            ' Product searches select orders whose nomor appears in
                            ' entry_sales_item with a matching product.
                            kondisi = "nomor = any (select nomor from entry_sales_item where product_code like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%' )"
                        Case "Product Name"
                            kondisi = "nomor = any (select nomor from entry_sales_item where product_name like '%" & MySqlHelper.EscapeString(TextBox1.Text) & "%' )"
                    End Select
                End If
            ' Mirrors case "1" for TextBox2 and ComboBox2, with the same options and output.
            Case "2"
                If Len(Replace(TextBox2.Text, " ", "")) <> 0 Then
                    Select Case ComboBox2.Text
                        Case "Order No"
                            kondisi = "no_order like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            kondisi2 = "{entry_sales_order.no_order} like '*" & teks_formula(TextBox2.Text) & "*'"
                        Case "ASM Code"
                            kondisi = "asm_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            kondisi2 = "{entry_sales_order.asm_code} like '*" & teks_formula(TextBox2.Text) & "*'"
                        Case "ASM Name"
                            kondisi = "asm_code = any (select asm_code from sales_asm where asm_name like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                        Case "Province Code"
                            kondisi = "kode_provinsi like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            kondisi2 = "{entry_sales_order.kode_provinsi} like '*" & teks_formula(TextBox2.Text) & "*'"
                        Case "Province Name"
                            kondisi = "kode_provinsi = any (select kode_provinsi from master_provinsi where nama_provinsi like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                        Case "Kabupaten Code"
                            kondisi = "kode_kabupaten like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            kondisi2 = "{entry_sales_order.kode_kabupaten} like '*" & teks_formula(TextBox2.Text) & "*'"
                        Case "Kabupaten Name"
                            kondisi = "kode_kabupaten = any (select kode_kabupaten from master_kabupaten where nama_kabupaten like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                        Case "TM Code"
                            kondisi = "tm_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            kondisi2 = "{entry_sales_order.tm_code} like '*" & teks_formula(TextBox2.Text) & "*'"
                        Case "TM Name"
                            kondisi = "tm_code = any (select kode_tm from sales_tm where nama_tm like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                        Case "DB Code"
                            kondisi = "db_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            kondisi2 = "{entry_sales_order.db_code} like '*" & teks_formula(TextBox2.Text) & "*'"
                        Case "DB Name"
                            kondisi = "db_code = any (select kode_db from sales_db where nama_db like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                        Case "TwoinOne Code"
                            kondisi = "twoinone_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            kondisi2 = "{entry_sales_order.twoinone_code} like '*" & teks_formula(TextBox2.Text) & "*'"
                        Case "TwoinOne Name"
                            kondisi = "twoinone_code = any (select kode_twoinone from sales_twoinone where nama_twoinone like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                        Case "PD Code"
                            kondisi = "pd_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%'"
                            kondisi2 = "{entry_sales_order.pd_code} like '*" & teks_formula(TextBox2.Text) & "*'"
                        Case "PD Name"
                            kondisi = "pd_code = any (select kode_pd from sales_pd where nama_pd like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%')"
                        Case "SP Status"
                            If LCase("Process").Contains(LCase(TextBox2.Text)) Then
                                kondisi = " status_sales_order = '0'"
                                kondisi2 = "{entry_sales_order.status_sales_order} = '0'"
                            End If
                            If LCase("Accept").Contains(LCase(TextBox2.Text)) Then
                                If kondisi = "" Then
                                    kondisi = "status_sales_order = '1'"
                                    kondisi2 = "{entry_sales_order.status_sales_order} = '1'"
                                Else
                                    kondisi = kondisi & " or status_sales_order = '1'"
                                    kondisi2 = kondisi2 & " or {entry_sales_order.status_sales_order} = '1'"
                                End If
                            End If
                            If LCase("Reject").Contains(LCase(TextBox2.Text)) Then
                                If kondisi = "" Then
                                    kondisi = "status_sales_order = '2'"
                                    kondisi2 = "{entry_sales_order.status_sales_order} = '2'"
                                Else
                                    kondisi = kondisi & " or status_sales_order = '2'"
                                    kondisi2 = kondisi2 & " or {entry_sales_order.status_sales_order} = '2'"
                                End If
                            End If
                            If LCase("Cancel").Contains(LCase(TextBox2.Text)) Then
                                If kondisi = "" Then
                                    kondisi = "status_sales_order = '3'"
                                    kondisi2 = "{entry_sales_order.status_sales_order} = '3'"
                                Else
                                    kondisi = kondisi & " or status_sales_order = '3'"
                                    kondisi2 = kondisi2 & " or {entry_sales_order.status_sales_order} = '3'"
                                End If
                            End If
                            If LCase("Posting").Contains(LCase(TextBox2.Text)) Then
                                If kondisi = "" Then
                                    kondisi = "status_sales_order = '4'"
                                    kondisi2 = "{entry_sales_order.status_sales_order} = '4'"
                                Else
                                    kondisi = kondisi & " or status_sales_order = '4'"
                                    kondisi2 = kondisi2 & " or {entry_sales_order.status_sales_order} = '4'"
                                End If
                            End If
                            If kondisi <> "" Then
                                kondisi = "(" & kondisi & ")"
                                kondisi2 = "(" & kondisi2 & ")"
                            End If
                        Case "Customer Code"
                            kondisi = "customer_code like '" & MySqlHelper.EscapeString(TextBox2.Text) & "'"
                            kondisi2 = "{entry_sales_order.customer_code} like '*" & teks_formula(TextBox2.Text) & "*'"
                        Case "Costomer Name"
                            kondisi = "customer_code = any (select customer_code from customer where customer_name_mr like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%' or customer_name_mrs like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%' )"
                        Case "Product Code"
                            kondisi = "nomor = any (select nomor from entry_sales_item where product_code like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%' )"
                        Case "Product Name"
                            kondisi = "nomor = any (select nomor from entry_sales_item where product_name like '%" & MySqlHelper.EscapeString(TextBox2.Text) & "%' )"
                    End Select
                End If

        End Select
        Return kondisi & vbNullChar & kondisi2
    End Function
    ''' <summary>
    ''' Reads the date parts with the VB date functions and returns "yyyy-MM-dd HH:mm:ss" text with
    ''' zero-padded month, day and time. A "05/03/2024" cell read as 5 March gives "2024-03-05
    ''' 00:00:00". Period dates carry no time, so the end bound is midnight of the ending date. How
    ''' the cell text is parsed depends on the current culture.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput As Object)


        Dim objYear, objMonth, objDay, ValDate As String
        Dim objHour, objMinute, objSecond As String

        objYear = Year(dateInput)
        objMonth = Month(dateInput)
        objDay = Microsoft.VisualBasic.Day(dateInput)
        objHour = Hour(dateInput)
        objMinute = Minute(dateInput)
        objSecond = Second(dateInput)

        If Len(objHour) = 1 Then
            objHour = "0" & objHour
        ElseIf Len(objHour) = 0 Then
            objHour = "00"
        End If
        If Len(objMinute) = 1 Then
            objMinute = "0" & objMinute
        ElseIf Len(objMinute) = 0 Then
            objMinute = "00"
        End If
        If Len(objSecond) = 1 Then
            objSecond = "0" & objSecond
        ElseIf Len(objSecond) = 0 Then
            objSecond = "00"
        End If

        If Len(objDay) = 1 Then
            objDay = "0" & objDay
        ElseIf Len(objDay) = 0 Then
            objDay = "00"
        End If
        If Len(objMonth) = 1 Then
            objMonth = "0" & objMonth
        ElseIf Len(objMonth) = 0 Then
            objMonth = "00"
        End If
        ValDate = objYear & "-" & objMonth & "-" & objDay & " " & objHour & ":" & objMinute & ":" & objSecond
        toSQLDate = CType(ValDate, String)
        Return toSQLDate
    End Function
    
    ''' <summary>
    ''' Doubles single quotes for formula string literals, so O'Neil becomes O''Neil.
    ''' </summary>
    Private Function teks_formula(ByVal teks As String) As String
        Return Replace(teks, "'", "''")
    End Function

    ''' <summary>
    ''' Both column sets are rebuilt so their percentage widths follow the new form size.
    ''' </summary>
    Private Sub report_sales_order_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        DataGrid_datafield()
        DataGrid_datafield2()
    End Sub


    ''' <summary>
    ''' Maps the status label to the code stored in Tag and used by the search buttons; "All" maps
    ''' to "4", which means no status filter, and any other text maps to "0".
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
            Case "All"
                ToolStripComboBox1.Tag = "4"
            Case Else
                ToolStripComboBox1.Tag = "0"
        End Select
    End Sub

    ''' <summary>
    ''' Reloads the cut-off periods for the typed year with a parameterized query. It runs on every
    ''' change, so typing 2024 queries "2", "20", "202" and then "2024". It opens conn only if conn
    ''' is not already open, and closes it at the end.
    ''' </summary>
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        Dim commandsql As String
        Dim moncmd As MySqlCommand
        Dim reader As MySqlDataReader

        Dim tanggal_db As Date = CDate(Nothing)

        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If

        commandsql = "select *from cut_off_date_sales where year = @year"
        moncmd = New MySqlCommand(commandsql, conn)
        moncmd.Parameters.AddWithValue("@year", TextBox3.Text)
        reader = moncmd.ExecuteReader
        Dim nomor As Integer = 0
        ListView2.Items.Clear()
        DataGrid_datafield2()
        Do While reader.Read
            ' bulan converts the stored month value for display using the "angka" mode.
            item = ListView2.Items.Add(bulan(reader.GetString("month"), "angka"))
            tanggal_db = CDate(reader.GetString("starting_date"))
            item.SubItems.Add(Format(tanggal_db, "dd/MM/yyyy"))
            tanggal_db = CDate(reader.GetString("ending_date"))
            item.SubItems.Add(Format(tanggal_db, "dd/MM/yyyy"))
            tanggal_db = CDate(reader.GetString("end_of_week1"))
            ' A year of 9998 marks a week end that is not set, so it is shown as an empty cell.
            If tanggal_db.Year = 9998 Then
                item.SubItems.Add("")
            Else
                item.SubItems.Add(Format(tanggal_db, "dd/MM/yyyy"))
            End If
            tanggal_db = CDate(reader.GetString("end_of_week2"))
            If tanggal_db.Year = 9998 Then
                item.SubItems.Add("")
            Else
                item.SubItems.Add(Format(tanggal_db, "dd/MM/yyyy"))
            End If
            tanggal_db = CDate(reader.GetString("end_of_week3"))
            If tanggal_db.Year = 9998 Then
                item.SubItems.Add("")
            Else
                item.SubItems.Add(Format(tanggal_db, "dd/MM/yyyy"))
            End If
            tanggal_db = CDate(reader.GetString("end_of_week4"))
            If tanggal_db.Year = 9998 Then
                item.SubItems.Add("")
            Else
                item.SubItems.Add(Format(tanggal_db, "dd/MM/yyyy"))
            End If
            tanggal_db = CDate(reader.GetString("end_of_week5"))
            If tanggal_db.Year = 9998 Then
                item.SubItems.Add("")
            Else
                item.SubItems.Add(Format(tanggal_db, "dd/MM/yyyy"))
            End If

            ' Tag first takes column 0 and is then overwritten with the nomor column.
            item.Tag = reader.GetString(0)
            ListView2.Items(nomor).Tag = reader.GetString("nomor")
            If nomor Mod 2 = 0 Then
                ListView2.Items(nomor).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView2.Items(nomor).BackColor = Color.White
            End If
            nomor = nomor + 1
        Loop
        reader.Close()
        moncmd.Dispose()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Blocks the apostrophe in search box 1 by beeping and clearing the key.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If CType(e.KeyChar, String) = "'" Then
            Beep()
            e.KeyChar = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Fills the branch selector with a blank first entry and then every branch name. Choosing the
    ''' blank entry clears kode_branc in ComboBox3_SelectedIndexChanged. conn must be closed on
    ''' entry because it is opened here unconditionally.
    ''' </summary>
    Public Function cek_branc()
        Dim commandsql As String
        Dim moncmd As MySqlCommand
        Dim reader As MySqlDataReader
        Dim nomor As Integer = 0
        conn.Open()
        commandsql = "select *from master_cabang"
        moncmd = New MySqlCommand(commandsql, conn)

        ComboBox3.Items.Clear()
        reader = moncmd.ExecuteReader
        ComboBox3.Items.Add("")
        While reader.Read
            ComboBox3.Items.Add(reader.GetString("nama_cabang"))
        End While
        reader.Close()
        moncmd.Dispose()
        conn.Close()
        Return True
    End Function

    ''' <summary>
    ''' Resolves the chosen branch name to its code. A blank choice clears the code. If several rows
    ''' match, the last one wins; if none match, the previous code is kept.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim commandsql As String
        Dim moncmd As MySqlCommand
        Dim reader As MySqlDataReader
        If ComboBox3.Text = "" Then
            kode_branc = ""
            Exit Sub
        End If
        conn.Open()
        commandsql = "select *from master_cabang where nama_cabang = @nama_cabang"
        moncmd = New MySqlCommand(commandsql, conn)
        moncmd.Parameters.AddWithValue("@nama_cabang", ComboBox3.Text)

        reader = moncmd.ExecuteReader
        While reader.Read
            kode_branc = reader.GetString("kode_cabang")
        End While
        reader.Close()
        moncmd.Dispose()
        conn.Close()
    End Sub
End Class
