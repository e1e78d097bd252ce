' Shows, pages and prints a per-product summary of posted actual-of-sales quantities over a
' delivery date range, optionally limited to one branch. Button1_Click and Button2_Click build the
' same WHERE clause, then store the grouped select in commandsql_umum and its distinct-product
' count in commandsql_umumqount. Both run through execute_commandsql, which fills ListView1 for
' "select" and sets the range label and paging buttons for "navigasi". The paging buttons reuse
' those two stored queries and only move limit_awal and limit_akhir, so a search has to run before
' paging. The branch filter comes from kode_branc, which is fixed at load for non-admin users and
' set from ComboBox3 when the status tag is "ADM".
Imports MySql.Data.MySqlClient

Public Class report_inventory_transaction_2
    ''' <summary>
    ''' Set by each search: the grouped product select without its LIMIT, and the matching count
    ''' query. The paging buttons add a LIMIT to the first and rerun the second.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    ''' <summary>
    ''' Row offset of the current page, used as the first LIMIT argument.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' End of the current page range shown in the label; load and each search set it to interval.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total number of grouped products from the last count or navigasi query; next1 and last1 page
    ''' against it.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size: 100 rows per LIMIT.
    ''' </summary>
    Dim interval As Integer = 100
    Dim item As ListViewItem

    ''' <summary>
    ''' Branch code matched as the sales order number prefix; an empty value means all branches.
    ''' </summary>
    Dim kode_branc As String
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Function konek_database() As Boolean
        Dim server, username, password, port As String


        ' The connection file is a "|"-separated record. Fields 1 to 4 are server, user name,
        ' password and port; field 0 is not used here. A missing file, a "rusak" result or a failed
        ' connect all return False.
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                If connect_database1(server, username, password, port) = True Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            Return False
        End If
    End Function

    Public Function DataGrid_datafield() As Boolean
        ' Rebuilds all eleven columns each time it runs, with widths taken from the current
        ' ListView1 width; the percentages sum to 98, so together the columns take 98 percent of
        ' it.
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("Warehouse Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Warehouse Name", pengaturan(14), HorizontalAlignment.Left)
        ListView1.Columns.Add("Product Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Product Name", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Pembelian Qty", pengaturan(7), HorizontalAlignment.Left)
        ListView1.Columns.Add("Retur-Beli Qty", pengaturan(7), HorizontalAlignment.Left)
        ListView1.Columns.Add("In Lain2 Qty", pengaturan(7), HorizontalAlignment.Left)
        ListView1.Columns.Add("Out Lain2 Qty", pengaturan(7), HorizontalAlignment.Left)
        ListView1.Columns.Add("Sold Out Qty", pengaturan(7), HorizontalAlignment.Left)
        ListView1.Columns.Add("CN Qty", pengaturan(7), HorizontalAlignment.Left)
        ListView1.Columns.Add("Total Qty", pengaturan(7), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function
    ''' <summary>
    ''' Converts a percentage into pixels of ListView1's width, truncated by Int: a width of 750 and
    ''' persen 7 give Int(52.5) = 52.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int((ListView1.Width * persen) / 100)
    End Function

    Public Function autorisasi_user() As Boolean
        ' Only the first "|"-separated field of the menu item's Tag is read; "0" disables the
        ' print button and any other value enables it.
        If Split(CType(Menu_Utama.ButtonItem73.Tag, String), "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If
    End Function

    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Paging starts at the first page, and the label shows an empty range until a search runs.
        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0 - 0 dari 0"

        ' Both pickers start at the current moment; the custom format shows only the day part.
        DateTimePicker1.Value = Now
        DateTimePicker1.Visible = True
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd/MM/yyyy"

        DateTimePicker2.Value = Now
        DateTimePicker2.Visible = True
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = "dd/MM/yyyy"

        ' Admins see the branch picker and may choose any branch. Other users get their branch
        ' code straight from the status label's Tag and have no picker.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Label4.Visible = True
            ComboBox3.Visible = True
            cek_branc()
        Else
            Label4.Visible = False
            ComboBox3.Visible = False
            kode_branc = CType(Menu_Utama.ToolStripStatusLabel5.Tag, String)
        End If
        ''tampilan listview
        DataGrid_datafield()

        ''set kategori sesuai dengan hak userrr
        autorisasi_user()

        logging("Open form of inventory transaction product by date")
    End Sub
    ''' <summary>
    ''' Reconnects on every call, then acts by jenis_query: "select" replaces ListView1's rows,
    ''' "count" returns the total as text, "navigasi" updates the paging label and buttons, and any
    ''' other value just executes the command. Returns "done", the count text, or "fail" when
    ''' konek_database fails.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim query As MySqlCommand
        Dim nomor As Integer
        Dim ouput_string As String = ""
        Dim reader As MySqlDataReader
        Dim hasil As String = ""
        ' conn is closed first so that the Open below never meets an already open connection.
        conn.Close()
        If konek_database() Then
            conn.Open()
            query = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ' Old rows are removed first, so nomor always equals the index of the row just
                    ' added.
                    ListView1.Items.Clear()
                    reader = query.ExecuteReader
                    nomor = 0
                    While reader.Read
                        ' Each product's cells go under their headers: no warehouse, and the summed quantity
                        ' of the posted actual of sales under Sold Out Qty.
                        item = ListView1.Items.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add(reader.GetString("product_code"))
                        item.SubItems.Add(reader.GetString("product_name"))
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add(reader.GetString("count_product"))
                        ' The Tag holds the first selected column, which is product_code in the
                        ' grouped query.
                        item.Tag = reader.GetString(0)
                        ListView1.Items.Item(nomor).Tag = reader.GetString(0)

                        ' Rows at even positions are Lavender and odd ones White, counting from 0
                        ' within the page.
                        If nomor Mod 2 = 0 Then
                            ListView1.Items.Item(nomor).BackColor = Color.Lavender
                        Else
                            ListView1.Items.Item(nomor).BackColor = Color.White
                        End If
                        nomor = nomor + 1
                    End While
                    reader.Close()
                    query.Dispose()
                    hasil = "done"

                Case "count"
                    ' The scalar result is converted to Integer. Str puts a leading space before a
                    ' non-negative number, so 42 comes back as " 42".
                    jumlah_record = CType(query.ExecuteScalar(), Integer)
                    hasil = Str(jumlah_record)
                    query.Dispose()

                Case "navigasi"
                    ' This also refreshes jumlah_record for next1 and last1. The nested cases
                    ' below choose the label "first - last dari total" and the enabled buttons
                    ' from the total and the current page range.
                    jumlah_record = CType(query.ExecuteScalar(), Integer)
                    ' An empty result at offset 0 lands here: the label reads "0 - 0 dari 0" and
                    ' all paging is off.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel1.Text = CType(jumlah_record, String) & " - " & CType(jumlah_record, String) & " dari " & CType(jumlah_record, String)
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    Else
                        ' Everything fits on one page: with 80 products the label reads "1 - 80
                        ' dari 80" and all four buttons are off.
                        If jumlah_record <= interval Then
                            ToolStripLabel1.Text = CType(limit_awal + 1, String) & " - " & CType(jumlah_record, String) & " dari " & CType(jumlah_record, String)
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = False
                            last1.Enabled = False
                        Else
                            ' The current page is the last one: with 250 products at offset 200
                            ' and limit_akhir 250, the label reads "201 - 250 dari 250" and only
                            ' first and previous stay on.
                            If jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
                                ToolStripLabel1.Text = CType(limit_awal + 1, String) & " - " & CType(jumlah_record, String) & " dari " & CType(jumlah_record, String)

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

                            Else
                                ' More products follow this page: with 250 products at offset 100
                                ' and limit_akhir 200, the label reads "101 - 200 dari 250" and
                                ' all four buttons are on.
                                If jumlah_record > limit_akhir Then
                                    ToolStripLabel1.Text = CType(limit_awal + 1, String) & " - " & CType(limit_akhir, String) & " dari " & CType(jumlah_record, String)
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
                            End If
                        End If
                    End If
                    query.Dispose()
                    hasil = "done"

                Case Else
                    ' Other commands run through a reader that is closed at once, with no rows
                    ' read.
                    reader = query.ExecuteReader
                    reader.Close()
                    query.Dispose()
                    hasil = "done"
            End Select
            ' Both shared connections are closed before returning, so the next call starts from a
            ' closed connection.
            conn.Close()
            conn2.Close()
        Else
            hasil = "fail"
        End If
        Return hasil
    End Function

    ''' <summary>
    ''' Runs the on-screen search: rebuilds the WHERE clause from the form, shows the first page,
    ''' then sets the paging state from the count.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim commandsql As String
        Dim query As String = ""

        limit_awal = 0
        limit_akhir = interval

        conn.Close()
        limit_awal = 0

        ''condition
        If DateTimePicker1.Checked And DateTimePicker2.Checked Then
            ' Only a first date on a later day is rejected. When the two values differ only in
            ' time of day, the short date strings match and the search goes on.
            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                    Else
                        MsgBox("Please Check Deli Date Period (The first date is greater than the second date)", MsgBoxStyle.Information, "Information")
                        Exit Sub
                    End If
                End If
            End If

            If query = "" Then
                ' Both bounds are the chosen days at 00:00:00, because toSQLDate receives .Date.
                query = query & " deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            Else
                query = query & " and deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
            End If
        End If

        If kode_branc <> "" Then
            If query = "" Then
                ' Keeps sales orders whose number starts with the branch code and a hyphen; the
                ' code is escaped before it goes into the string.
                query = query & " nomor_sales_order like '" + MySqlHelper.EscapeString(kode_branc) + "-%'"
            Else
                query = query & " and nomor_sales_order like '" + MySqlHelper.EscapeString(kode_branc) + "-%'"
            End If
        End If

        If query = "" Then
            ' Only actuals with status '1' are counted, whatever other filters apply.
            query = query & " status_actual_of_sales = '1'"
        Else
            query = query & " and status_actual_of_sales = '1'"
        End If

        DataGrid_datafield()

        If query <> "" Then
            ' Joins each header in a to its item rows in b by sales order number.
            query = " where a.nomor_sales_order = b.nomor and " + query
        Else
            query = " where a.nomor_sales_order = b.nomor " + query
        End If

        ' Gives one row per product code with its summed quantity. It is kept in commandsql_umum
        ' so the paging buttons can reuse it.
        commandsql_umum = "select product_code, product_name, sum(quantity) as count_product from entry_actual_of_sales a, entry_actual_of_sales_item b " & query & " group by b.product_code "

        ' MySQL LIMIT offset,count: a fresh search asks for 100 rows starting at row 0.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then
        End If

        ' Counts distinct product codes under the same WHERE, which equals the number of grouped
        ' rows, so the paging logic knows where the last page ends.
        commandsql_umumqount = "select count(distinct b.product_code) from entry_actual_of_sales a, entry_actual_of_sales_item b " & query
        execute_commandsql(commandsql_umumqount, "navigasi", "")


    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        Dim item_list As ListViewItem
        Dim ListView As ListView
        If ListView1.Items.Count = 0 Then

        Else
            If ListView1.SelectedItems.Count = 0 Then

            Else
                item_list = ListView1.SelectedItems(0)
                ListView = CType(item_list.ListView, ListView)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Repeats the search and then opens form_cetak with a matching report filter, so the grid and
    ''' the printout use the same conditions.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim displayformulaEntity As String
        Dim query As String = ""
        Dim displayformula As String = ""
        Dim commandsql As String
        Dim report As String = "4"

        conn.Close()
        limit_awal = 0
        limit_akhir = interval

        Dim cabang As String = ""

        ' Branch name printed on the report: the picker's text for admins, otherwise the text
        ' after " : " in the status label.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            cabang = ComboBox3.Text
        Else
            cabang = Split(Menu_Utama.ToolStripStatusLabel5.Text, " : ")(1)
        End If

        ''condition
        If DateTimePicker1.Checked And DateTimePicker2.Checked Then
            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                    Else
                        MsgBox("Please Check Deli Date Period (The first date is greater than the second date)")
                        Exit Sub
                    End If
                End If
            End If

            If query = "" Then
                query = query & " deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                ' The report filter uses report formula syntax: fields are written as
                ' {table.field}, and the dates are the same yyyy-MM-dd text passed through CDate.
                displayformula = displayformula & " {entry_actual_of_sales.deli_date} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {entry_actual_of_sales.deli_date} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"
            Else
                query = query & " and deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "'"
                displayformula = displayformula & " and {entry_actual_of_sales.deli_date} >= CDate('" & toSQLDate(DateTimePicker1.Value.Date) & "') and {entry_actual_of_sales.deli_date} <= CDate('" & toSQLDate(DateTimePicker2.Value.Date) & "')"
            End If

        End If

        If query = "" Then
            query = " status_actual_of_sales = '1'"
            displayformula = " {entry_actual_of_sales.status_actual_of_sales} = '1'"
        Else
            query = query & " and status_actual_of_sales = '1'"
            displayformula = displayformula & " and {entry_actual_of_sales.status_actual_of_sales} = '1'"
        End If

        If kode_branc <> "" Then
            If query = "" Then
                query = query & " nomor_sales_order like '" + MySqlHelper.EscapeString(kode_branc) + "-%'"
                ' In the report formula the wildcard is * where the SQL uses %.
                displayformula = displayformula & " {entry_actual_of_sales.nomor_sales_order} like '" + kode_branc + "-*'"
            Else
                query = query & " and nomor_sales_order like '" + MySqlHelper.EscapeString(kode_branc) + "-%'"
                displayformula = displayformula & " and {entry_actual_of_sales.nomor_sales_order} like '" + kode_branc + "-*'"
            End If
        End If

        If query = "" Then
            query = " status_actual_of_sales = '1'"
            displayformula = " {entry_actual_of_sales.status_actual_of_sales} = '1'"
        Else
            query = query & " and status_actual_of_sales = '1'"
            displayformula = displayformula & " and {entry_actual_of_sales.status_actual_of_sales} = '1'"
        End If

        DataGrid_datafield()

        If query <> "" Then
            query = " where a.nomor_sales_order = b.nomor and " + query
        Else
            query = " where a.nomor_sales_order = b.nomor " + query
        End If

        commandsql_umum = "select product_code, product_name, sum(quantity) as count_product from entry_actual_of_sales a, entry_actual_of_sales_item b " & query & " group by b.product_code "

        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then
        End If

        commandsql_umumqount = "select count(distinct b.product_code) from entry_actual_of_sales a, entry_actual_of_sales_item b " & query
        execute_commandsql(commandsql_umumqount, "navigasi", "")

        displayformulaEntity = displayformula
        report = "4"
        ' form_cetak reads its job from Tag as "|"-separated fields: title, .rpt path under
        ' App_Path, selection formula, report number "4", and the StatusStrip Tag followed by the
        ' branch name.
        form_cetak.Tag = "Print Of Inventory Transaction|" & App_Path() & "report_inventory_transaction_cetak.rpt|" & displayformulaEntity & "|" & report & "|" & Menu_Utama.StatusStrip.Tag & " " & cabang
        ' The print form is shown modally, so this handler waits until it closes.
        form_cetak.ShowDialog()

    End Sub

    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        ' Steps back one page and clamps at offset 0: from offset 200 it moves to 100, with
        ' limit_akhir 200.
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If

        Dim commandsql_navigasi As String
        commandsql_navigasi = commandsql_umum & " limit " & limit_awal & "," & interval
        ' Both stored queries are rerun so the rows, label and buttons stay in step.
        execute_commandsql(commandsql_navigasi, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        ' Moves forward a full page when one fits within the total, otherwise jumps to the final
        ' partial page. With 250 products, offset 0 goes to 100 (limit_akhir 200), and offset 100
        ' goes to 200 with limit_akhir 250.
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If

        Dim commandsql_navigasi As String
        commandsql_navigasi = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql_navigasi, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")


    End Sub

    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        ' limit_akhir equals interval here, so the LIMIT below still asks for 100 rows.
        limit_awal = 0
        limit_akhir = interval

        Dim commandsql_navigasi As String
        commandsql_navigasi = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql_navigasi, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        If jumlah_record - interval > 0 Then
            ' Last page offset is the start of the page holding the final record. With 250 records
            ' and a page of 100 this gives 200, so the last page shows rows 201 to 250.
            limit_awal = ((jumlah_record - 1) \ interval) * interval
        Else
            ' With no more than one page of products, the last page is the first.
            limit_awal = 0
        End If
        ' limit_akhir becomes the total and is also used as the LIMIT row count. MySQL returns
        ' only the rows that remain, so 250 products give LIMIT 200,250 and 50 rows.
        limit_akhir = jumlah_record
        Dim commandsql_navigasi As String
        commandsql_navigasi = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql_navigasi, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Formats a date as "yyyy-MM-dd HH:mm:ss" text for the SQL and the report formula,
    ''' zero-padding month, day, hour, minute and second to two digits: month 3 and hour 9 become
    ''' "03" and "09". Parameter and result are untyped, so it takes any value that Year, Month and
    ''' the other date functions accept.
    ''' </summary>
    Function toSQLDate(ByVal dateInput)
        Dim years, months, days, hours, minutes, seconds As String
        Dim output

        years = CStr(Year(dateInput))
        months = CStr(Month(dateInput))
        days = CStr(Microsoft.VisualBasic.DateAndTime.Day(dateInput))
        hours = CStr(Hour(dateInput))
        minutes = CStr(Minute(dateInput))
        seconds = CStr(Second(dateInput))

        If Len(hours) = 1 Then
            hours = "0" & hours
        ElseIf Len(hours) = 0 Then
            hours = "00"
        End If


        If Len(minutes) = 1 Then
            minutes = "0" & minutes
        ElseIf Len(minutes) = 0 Then
            minutes = "00"
        End If

        If Len(seconds) = 1 Then
            seconds = "0" & seconds
        ElseIf Len(seconds) = 0 Then
            seconds = "00"
        End If

        If Len(days) = 1 Then
            days = "0" & days
        ElseIf Len(days) = 0 Then
            days = "00"
        End If

        If Len(months) = 1 Then
            months = "0" & months
        ElseIf Len(months) = 0 Then
            months = "00"
        End If

        output = years & "-" & months & "-" & days & " " & hours & ":" & minutes & ":" & seconds

        toSQLDate = output
    End Function

    ''' <summary>
    ''' Keeps the two pickers' checkboxes in the same state, because both search handlers apply the
    ''' date filter only when both are checked.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        If DateTimePicker1.Checked = False Then
            DateTimePicker2.Checked = False
        Else
            DateTimePicker2.Checked = True
        End If

    End Sub

    Private Sub DateTimePicker2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        If DateTimePicker2.Checked = False Then
            DateTimePicker1.Checked = False
        Else
            DateTimePicker1.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Columns are rebuilt on every resize so that their widths follow ListView1's current width.
    ''' </summary>
    Private Sub report_sales_order_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Fills ComboBox3 with a blank entry followed by every branch name from master_cabang; picking
    ''' the blank clears the branch filter. It opens conn directly rather than through
    ''' konek_database, and always returns True.
    ''' </summary>
    Function cek_branc()
        Dim query As MySqlCommand
        Dim commandsql As String
        Dim reader As MySqlDataReader
        Dim nomor As Integer = 0

        conn.Open()
        commandsql = "select *from master_cabang"
        query = New MySqlCommand(commandsql, conn)
        ComboBox3.Items.Clear()
        reader = query.ExecuteReader
        ComboBox3.Items.Add("")
        While reader.Read
            ComboBox3.Items.Add(reader.GetString("nama_cabang"))
        End While
        reader.Close()
        query.Dispose()
        conn.Close()
        Return True
    End Function

    ''' <summary>
    ''' Maps the chosen branch name to its code in kode_branc with a parameterized lookup. If
    ''' several rows share the name, the last one read wins; if none matches, kode_branc keeps its
    ''' previous value.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim query As MySqlCommand
        Dim commandsql As String
        Dim reader As MySqlDataReader

        ' The blank first entry means all branches.
        If ComboBox3.Text = "" Then
            kode_branc = ""
            Exit Sub
        End If

        conn.Open()
        commandsql = "select *from master_cabang where nama_cabang = @nama_cabang"
        query = New MySqlCommand(commandsql, conn)
        query.Parameters.AddWithValue("@nama_cabang", ComboBox3.Text)
        reader = query.ExecuteReader

        While reader.Read
            kode_branc = reader.GetString("kode_cabang")
        End While
        reader.Close()
        query.Dispose()
        conn.Close()
    End Sub

End Class
