' Lists rows of entry_actual_of_sales, or of entry_actual_of_sales_backup, in a paged ListView and
' passes the same filter to a print form. Button1 and Button2 build a SQL WHERE clause from two
' search boxes (through cek_combobox), the deli_date range, the status held in
' ToolStripComboBox1.Tag and the branch code kode_branc. Button2 also builds a matching report
' formula for printing. Every grid query goes through execute_commandsql, which reconnects, binds
' @kata_cari1 and @kata_cari2, and then either fills the grid or updates the page label and
' navigation buttons. The class fields carry the last search and page window into the first,
' previous, next and last handlers, so a search must run before those buttons can page.
Imports MySql.Data.MySqlClient
Public Class report_actual_of_sales
    ''' <summary>
    ''' Base select of the last search, with WHERE and ORDER BY but no LIMIT. The paging handlers
    ''' append their own LIMIT to it.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Count query matching commandsql_umum. It is re-run after every page change so the label and
    ''' buttons stay current.
    ''' </summary>
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' Zero-based row offset of the page now shown. It is the first LIMIT argument and is shown
    ''' plus one in ToolStripLabel1.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' End of the current page window. It is compared with jumlah_record to choose the label text
    ''' and which navigation buttons are enabled.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total row count from the most recent count query. next1 and last1 rely on it to place the
    ''' final page.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size. A search asks for 100 rows per page.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Reused for each row added in the select loop of execute_commandsql.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' Branch code used as a "code-" prefix filter on nomor_sales_order. Non-ADM users get it from
    ''' the status label on load, and ADM users set it through ComboBox3. Until then it is Nothing,
    ''' which VB compares equal to "", so no branch filter applies.
    ''' </summary>
    Dim kode_branc As String
    Dim kata_cari1 As String = ""
    Dim kata_cari2 As String = ""

    ''' <summary>
    ''' Returns True only when the connection file exists, its content is not "rusak", and
    ''' connect_database1 succeeds with the four fields read from it. The file is read again for
    ''' each field.
    ''' </summary>
    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") Then
            'jika file ada
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' The file holds pipe-separated fields. Indexes 1 to 4 are server, user, password
                ' and port, and index 0 is not used here.
                Dim server As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                Dim username As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                Dim password As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                Dim port As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)

                If connect_database1(server, username, password, port) Then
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
    ''' Rebuilds all sixteen columns, with widths as a share of the ListView width. The column order
    ''' must match the order in which execute_commandsql adds SubItems. ToolStripButton1 reads index
    ''' 15 (Diskon) by position.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True

        ListView1.Columns.Add("No Order", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Deliveryman Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Deliveryman Name", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Helper Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Helper Name", pengaturan(7), HorizontalAlignment.Left)
        ListView1.Columns.Add("Warehouse Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Warehouse Name", pengaturan(7), HorizontalAlignment.Left)
        ListView1.Columns.Add("Truck Number", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("No SPB", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("No RO", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("No RPF", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Delivery Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Due Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Status Deli. Assignment", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Note", pengaturan(5), HorizontalAlignment.Left)
        ' A width of 0 percent hides Diskon, but the column still holds the value that
        ' ToolStripButton1 passes to the detail form.
        ListView1.Columns.Add("Diskon", pengaturan(0), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function
    ''' <summary>
    ''' Turns a percentage into pixels of the current ListView width, truncated by Int. With a width
    ''' of 800, 7 percent gives 56. The shares used for the columns add up to 99 percent.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function


    ''' <summary>
    ''' Enables Button2 unless the first pipe field of Menu_Utama.ButtonItem73.Tag is "0".
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem73.Tag, "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If
    End Function
    ''' <summary>
    ''' Resets paging and filters to their defaults, sets up the branch picker by role, builds the
    ''' columns and applies the Button2 rule. It does not run a query, so the grid stays empty until
    ''' a search.
    ''' </summary>
    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ToolStripComboBox1.Text = "Process"
        ' The Tag is set here directly so the first search filters on status '0' even if setting
        ' Text does not raise SelectedIndexChanged.
        ToolStripComboBox1.Tag = "0"

        ' Selects the first search field in each box. This expects both combo boxes to have at
        ' least one item.
        ComboBox1.Text = ComboBox1.Items(0).ToString
        ComboBox2.Text = ComboBox2.Items(0).ToString
        ToolStripComboBox2.Text = "Existing"
        DateTimePicker1.Value = Now
        DateTimePicker1.Visible = True
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd/MM/yyyy"

        DateTimePicker2.Value = Now
        DateTimePicker2.Visible = True
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = "dd/MM/yyyy"

        ' Only an "ADM" tag shows the branch picker and fills it through cek_branc. For everyone
        ' else the tag value itself becomes kode_branc.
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
        autorisasi_user()

        logging("Open form of report actual of sales")

    End Sub


    ''' <summary>
    ''' Runs one statement on a fresh connection and returns "done", the count as text (for
    ''' "count"), or "fail" when konek_database fails. jenis_query picks how the result is used:
    ''' "select" fills the grid, "count" returns the total, "navigasi" updates paging controls, and
    ''' anything else just executes. Both search parameters are bound on every call whether or not
    ''' the SQL uses them.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim hasil As String = ""
        Dim link2 As String = ""

        ' Closes any open connection first, because MySqlConnection.Open throws on a connection
        ' that is already open.
        conn.Close()

        If konek_database() Then
            conn.Open()

            Dim read As MySqlDataReader

            Dim sqlCommand As MySqlCommand = New MySqlCommand(commandsql, conn)
            sqlCommand.Parameters.AddWithValue("@kata_cari1", kata_cari1)
            sqlCommand.Parameters.AddWithValue("@kata_cari2", kata_cari2)
            Select Case jenis_query
                Case "select"
                    ' Clears the rows before reading, so the grid holds only the current page.
                    ListView1.Items.Clear()


                    read = sqlCommand.ExecuteReader
                    ' Row index within this page. It is used for tags and for alternating
                    ' background colours.
                    Dim i As Integer = 0

                    While read.Read
                        item = ListView1.Items.Add(read.GetString("no_order"))

                        item.SubItems.Add(read.GetString("deliveryman_code"))
                        ' deliveryman_detail returns a pipe-separated string. Field 1 is shown
                        ' next to the code, and the same pattern applies to helper_detail and
                        ' warehouse_detail.
                        item.SubItems.Add(Split(deliveryman_detail(read.GetString("deliveryman_code")), "|")(1))

                        item.SubItems.Add(read.GetString("helper_code"))
                        item.SubItems.Add(Split(helper_detail(read.GetString("helper_code")), "|")(1))

                        item.SubItems.Add(read.GetString("warehouse_code"))
                        item.SubItems.Add(Split(warehouse_detail(read.GetString("warehouse_code")), "|")(1))


                        item.SubItems.Add(read.GetString("truck_number"))
                        item.SubItems.Add(read.GetString("no_spb"))
                        item.SubItems.Add(read.GetString("no_ro"))
                        item.SubItems.Add(read.GetString("no_rpf"))
                        ' Parses the stored date text with CDate and redisplays it as dd/MM/yyyy,
                        ' matching the date pickers' format.
                        Dim tanggal As Date = CDate(read.GetString("deli_date"))
                        item.SubItems.Add(Format(tanggal, "dd/MM/yyyy"))
                        tanggal = CDate(read.GetString("due_date"))
                        item.SubItems.Add(Format(tanggal, "dd/MM/yyyy"))

                        ' Status codes 0 to 4 map to the same labels that ToolStripComboBox1 and
                        ' the "SP Status" search use.
                        If read.GetString("status_actual_of_sales") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf read.GetString("status_actual_of_sales") = "1" Then
                            item.SubItems.Add("Accept")
                        ElseIf read.GetString("status_actual_of_sales") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf read.GetString("status_actual_of_sales") = "3" Then
                            item.SubItems.Add("Cancel")
                        ElseIf read.GetString("status_actual_of_sales") = "4" Then
                            item.SubItems.Add("Posting")
                        End If


                        item.SubItems.Add(read.GetString("note"))
                        item.SubItems.Add(read.GetString("diskon"))
                        ' The row Tag holds column 0 of the result set. ToolStripButton1 sends it
                        ' to the detail form as the record key.
                        item.Tag = read.GetString(0)
                        ListView1.Items(i).Tag = read.GetString(0)
                        ' Even rows are lavender and odd rows white, counted from the top of the
                        ' page.
                        If i Mod 2 = 0 Then
                            ListView1.Items(i).BackColor = Color.Lavender
                        Else
                            ListView1.Items(i).BackColor = Color.White
                        End If
                        i = i + 1
                    End While
                    read.Close()
                    sqlCommand.Dispose()
                    hasil = "done"
                Case "count"


                    ' ExecuteScalar returns the count, which is converted to Integer and kept in
                    ' jumlah_record for the paging handlers.
                    jumlah_record = sqlCommand.ExecuteScalar

                    ' Str puts a leading space before a non-negative number, so a count of 5 comes
                    ' back as " 5".
                    hasil = Str(jumlah_record)

                    sqlCommand.Dispose()
                ' Updates the "from - to dari total" label and the four navigation buttons from
                ' jumlah_record, limit_awal and limit_akhir.
                Case "navigasi"


                    jumlah_record = sqlCommand.ExecuteScalar


                    ' Covers no rows beyond the current offset. With a total of 0 the label reads
                    ' "0 - 0 dari 0" and all buttons are disabled.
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

                    sqlCommand.Dispose()
                    hasil = "done"
                Case Else

                    ' For other statement kinds the reader is opened and closed without reading
                    ' any rows.
                    read = sqlCommand.ExecuteReader

                    read.Close()
                    sqlCommand.Dispose()
                    hasil = "done"
            End Select
            ' Closes both shared connections after every statement.
            conn.Close()
            conn2.Close()
        Else
            hasil = "fail"
        End If

        Return hasil
    End Function


    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
    End Sub


    ''' <summary>
    ''' Search. Resets to the first page, builds the WHERE clause from each filter joined with
    ''' "and", saves the base and count queries for paging, then loads page one and the paging
    ''' state.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim commandsql As String
        Dim cek_search As String = ""


        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        limit_awal = 0

        'untuk jumlah record

        '................
        'filter proses
        '................
        '1. Search by ........................................
        cek_search += Split(cek_combobox("1"), "|")(0)
        ' When the first search box gave no clause, the second box's clause becomes the first
        ' condition, so no leading "and" is produced.
        If cek_search = "" Then
            cek_search += Split(cek_combobox("2"), "|")(0)
        Else
            If Not Split(cek_combobox("2"), "|")(0) = "" Then
                cek_search += " and " & Split(cek_combobox("2"), "|")(0)
            End If
        End If

        ' The date range applies only when both pickers are checked. Their ValueChanged handlers
        ' keep the two checkboxes in step.
        If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
            ' An error is shown only when the first date is later on a different calendar day. A
            ' later time on the same day passes because the short date strings match.
            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then
                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                    Else
                        MsgBox("Please Check Deli Date Period (The first date is greater than the second date)", MsgBoxStyle.Information, "Information")
                        Exit Sub
                    End If

                End If
            End If
            If cek_search = "" Then
                ' Both bounds come from .Date, so each becomes midnight, for example "yyyy-MM-dd
                ' 00:00:00" from toSQLDate.
                cek_search = cek_search & " deli_date >= '" & Me.toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & Me.toSQLDate(DateTimePicker2.Value.Date) & "'"
            Else
                cek_search = cek_search & " and deli_date >= '" & Me.toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & Me.toSQLDate(DateTimePicker2.Value.Date) & "'"
            End If
        End If


        ' Tag "4" ("All") skips the status condition. Any other tag code is compared to
        ' status_actual_of_sales as text.
        If ToolStripComboBox1.Tag <> 4 Then
            If cek_search = "" Then
                cek_search = cek_search & " status_actual_of_sales = '" & ToolStripComboBox1.Tag & "'"
            Else
                cek_search = cek_search & " and status_actual_of_sales = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If


        ' The branch filter matches order numbers that start with the branch code followed by a
        ' hyphen.
        If Not kode_branc = "" Then
            If cek_search = "" Then
                cek_search = cek_search & " nomor_sales_order like '" & kode_branc & "-%'"
            Else
                cek_search = cek_search & " and nomor_sales_order like '" & kode_branc & "-%'"
            End If
        End If

        DataGrid_datafield()
        ' "where" is added only when at least one condition exists. Otherwise the query lists the
        ' whole table.
        If Not cek_search = "" Then
            cek_search = " where " & cek_search
        End If

        ' "Existing" reads the live table. Any other choice reads entry_actual_of_sales_backup
        ' with the same filter.
        If ToolStripComboBox2.Text = "Existing" Then


            commandsql_umum = "select * from entry_actual_of_sales " & cek_search & " order by no_order,deli_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql, "select", "") = "done" Then
            End If


            ' The count uses the same WHERE clause. The ORDER BY does not change a count(*)
            ' result.
            commandsql_umumqount = "select count(*) from entry_actual_of_sales " & cek_search & " order by no_order,deli_date asc "
            ' Runs after the select so the label and buttons reflect the total for the page just
            ' loaded.
            execute_commandsql(commandsql_umumqount, "navigasi", "")

        Else
            commandsql_umum = "select * from entry_actual_of_sales_backup " & cek_search & " order by no_order,deli_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql, "select", "") = "done" Then
            End If

            commandsql_umumqount = "select count(*) from entry_actual_of_sales_backup " & cek_search & " order by no_order,deli_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        End If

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
    ''' Print. Applies the same filters as Button1 and refreshes the grid, and in parallel builds
    ''' cek_search2, a report formula over entry_actual_of_sales fields. It then asks for a summary
    ''' or detail layout and opens form_cetak with its settings packed into form_cetak.Tag.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim commandsql As String
        Dim cek_search As String = ""
        Dim cek_search2 As String = ""
        Dim strWhere As String
        Dim kategori_filter As String = "4"

        conn.Close()
        limit_awal = 0
        limit_akhir = interval
        Dim target_user As String = ""

        '................
        '   Print
        '.................
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            ' ADM users print under the branch name chosen in ComboBox3. Others use the text after
            ' " : " in the status label, which must contain that separator.
            target_user = ComboBox3.Text
        Else
            target_user = Split(Menu_Utama.ToolStripStatusLabel5.Text, " : ")(1)
        End If
        cek_search += Split(cek_combobox("1"), "|")(0)
        ' Field 1 of cek_combobox's result is the report formula. Name searches return an empty
        ' formula, so they narrow the grid but add no condition to the printout.
        cek_search2 += Split(cek_combobox("1"), "|")(1)


        If cek_search = "" Then
            cek_search += Split(cek_combobox("2"), "|")(0)
            cek_search2 += Split(cek_combobox("2"), "|")(1)
        Else
            If Not Split(cek_combobox("2"), "|")(0) = "" Then
                cek_search += " and " & Split(cek_combobox("2"), "|")(0)
                ' tambah_kondisi is used here because the formula part can be empty even when the
                ' SQL part is not, and it avoids a dangling "and".
                cek_search2 = tambah_kondisi(cek_search2, Split(cek_combobox("2"), "|")(1))
            End If
        End If

        If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then

            If DateTimePicker1.Value <> DateTimePicker2.Value Then
                If DateTimePicker1.Value > DateTimePicker2.Value Then

                    If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then

                    Else
                        MsgBox("Please Check Deli Date Period (The first date is greater than the second date)")
                        Exit Sub
                    End If

                End If
            End If

            If cek_search = "" Then
                cek_search = cek_search & " deli_date >= '" & Me.toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & Me.toSQLDate(DateTimePicker2.Value.Date) & "'"
                ' The report formula compares deli_date through CDate on the same midnight strings
                ' used in the SQL.
                cek_search2 = tambah_kondisi(cek_search2, "{entry_actual_of_sales.deli_date} >= CDate('" & Me.toSQLDate(DateTimePicker1.Value.Date) & "') and {entry_actual_of_sales.deli_date} <= CDate('" & Me.toSQLDate(DateTimePicker2.Value.Date) & "')")
            Else
                cek_search = cek_search & " and deli_date >= '" & Me.toSQLDate(DateTimePicker1.Value.Date) & "' and deli_date <= '" & Me.toSQLDate(DateTimePicker2.Value.Date) & "'"
                cek_search2 = tambah_kondisi(cek_search2, "{entry_actual_of_sales.deli_date} >= CDate('" & Me.toSQLDate(DateTimePicker1.Value.Date) & "') and {entry_actual_of_sales.deli_date} <= CDate('" & Me.toSQLDate(DateTimePicker2.Value.Date) & "')")
            End If
        End If

        If ToolStripComboBox1.Tag <> 4 Then
            If cek_search = "" Then
                cek_search = cek_search & " status_actual_of_sales = '" & ToolStripComboBox1.Tag & "'"
                cek_search2 = tambah_kondisi(cek_search2, "{entry_actual_of_sales.status_actual_of_sales} = '" & ToolStripComboBox1.Tag & "'")
            Else
                cek_search = cek_search & " and status_actual_of_sales = '" & ToolStripComboBox1.Tag & "'"
                cek_search2 = tambah_kondisi(cek_search2, "{entry_actual_of_sales.status_actual_of_sales} = '" & ToolStripComboBox1.Tag & "'")
            End If
        End If


        If Not kode_branc = "" Then
            If cek_search = "" Then
                cek_search = cek_search & " nomor_sales_order like '" & kode_branc & "-%'"
                ' In the Crystal formula "-*" follows the branch code, as "-%" in the SQL pattern.
                cek_search2 = tambah_kondisi(cek_search2, "{entry_actual_of_sales.nomor_sales_order} like '" & kode_branc & "-*'")
            Else
                cek_search = cek_search & " and nomor_sales_order like '" & kode_branc & "-%'"
                cek_search2 = tambah_kondisi(cek_search2, "{entry_actual_of_sales.nomor_sales_order} like '" & kode_branc & "-*'")
            End If
        End If


        DataGrid_datafield()
        If Not cek_search = "" Then
            cek_search = " where " & cek_search
        End If

        If ToolStripComboBox2.Text = "Existing" Then
            commandsql_umum = "select * from entry_actual_of_sales " & cek_search & " order by no_order,deli_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql, "select", "") = "done" Then
            End If


            commandsql_umumqount = "select count(*) from entry_actual_of_sales " & cek_search & " order by no_order,deli_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")

            ' Both the Existing and backup branches pass a formula on entry_actual_of_sales
            ' fields, with kategori_filter fixed at "4".
            strWhere = cek_search2
            kategori_filter = "4"
            Dim pilihan As New pilihan_cetak


            pilihan.RadioButton1.Text = "Not Show Detail"
            pilihan.RadioButton2.Text = "Show Detail"
            ' ShowDialog blocks until the choice form closes. A value of "1" picks the summary
            ' report, "2" the detail report, and an empty value skips printing.
            pilihan.ShowDialog()

            If Not pilihan.value = "" Then
                If pilihan.value = "1" Then
                    ' Packs five pipe-separated fields for form_cetak: title, report file path,
                    ' formula, kategori_filter, and StatusStrip.Tag followed by target_user.
                    form_cetak.Tag = "Print Of Actual Of Sales" & "|" & App_Path() & "entry_actual_of_sales_cetak.rpt" & "|" & strWhere & "|" & kategori_filter & "|" & Menu_Utama.StatusStrip.Tag & " " & target_user
                ElseIf pilihan.value = "2" Then
                    form_cetak.Tag = "Print Of Actual Of Sales" & "|" & App_Path() & "entry_actual_of_sales_cetak_detail.rpt" & "|" & strWhere & "|" & kategori_filter & "|" & Menu_Utama.StatusStrip.Tag & " " & target_user

                End If
                form_cetak.ShowDialog()
            End If
        Else
            commandsql_umum = "select * from entry_actual_of_sales_backup " & cek_search & " order by no_order,deli_date asc "
            commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql, "select", "") = "done" Then
            End If


            commandsql_umumqount = "select count(*) from entry_actual_of_sales_backup " & cek_search & " order by no_order,deli_date asc "
            execute_commandsql(commandsql_umumqount, "navigasi", "")


            strWhere = cek_search2
            kategori_filter = "4"
            Dim pilihan As New pilihan_cetak


            pilihan.RadioButton1.Text = "Not Show Detail"
            pilihan.RadioButton2.Text = "Show Detail"
            pilihan.ShowDialog()

            If Not pilihan.value = "" Then
                If pilihan.value = "1" Then
                    form_cetak.Tag = "Print Of Actual Of Sales" & "|" & App_Path() & "entry_actual_of_sales_cetak.rpt" & "|" & strWhere & "|" & kategori_filter & "|" & Menu_Utama.StatusStrip.Tag & " " & target_user
                ElseIf pilihan.value = "2" Then
                    form_cetak.Tag = "Print Of Actual Of Sales" & "|" & App_Path() & "entry_actual_of_sales_cetak_detail.rpt" & "|" & strWhere & "|" & kategori_filter & "|" & Menu_Utama.StatusStrip.Tag & " " & target_user

                End If
                form_cetak.ShowDialog()
            End If


        End If

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Moves back one page, clamping at offset 0. From offset 100 it goes to 0 with limit_akhir
    ''' 100, then reloads that page and the paging state from the saved queries.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        Dim commandsql As String


        If (limit_awal - interval) >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If


        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Moves forward one page. If a full page still fits, the window shifts by 100. Otherwise
    ''' limit_akhir becomes the total. For example, with 250 rows and a window of 100 to 200, 300
    ''' exceeds 250, so the window becomes 200 to 250.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        Dim commandsql As String
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If

        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Returns to offset 0. The LIMIT count is limit_akhir, which equals interval here, so this
    ''' loads the same 100 rows as a new search.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        Dim commandsql As String
        limit_awal = 0
        limit_akhir = interval

        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        Dim commandsql As String
        If jumlah_record - interval > 0 Then
            ' Jumps to the start of the final page. With 250 rows: ((250 - 1) \ 100) * 100 =
            ' 200, so the query asks for rows from offset 200.
            limit_awal = ((jumlah_record - 1) \ interval) * interval
        Else
            limit_awal = 0
        End If
        ' Setting limit_akhir to the total makes navigasi treat this as the final window, so next
        ' and last are disabled.
        limit_akhir = jumlah_record

        ' The second LIMIT argument is the total, not the page size. MySQL returns only the rows
        ' left after the offset, so 250 rows from offset 200 yields 50.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    'mengecek apakah combo berisi nilai null atau bukan
    Function cek_combobox(ByVal no_combo As String) As String
        Dim strWhere As String = ""
        Dim strWhere2 As String = ""

        Dim combo As String = ""
        Select Case no_combo
            Case "1"
                ' Spaces are removed only for this emptiness test. The text used in the search
                ' keeps its spaces.
                If Len(Replace(TextBox1.Text, " ", "")) <> 0 Then
                    combo = ComboBox1.Text
                    kata_cari1 = TextBox1.Text
                    If combo = "Order No" Then
                        strWhere = "no_order like concat('%', @kata_cari1, '%')"
                        strWhere2 = "{entry_actual_of_sales.no_order} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf combo = "Deliveryman Code" Then
                        strWhere = "deliveryman_code like concat('%', @kata_cari1, '%')"
                        strWhere2 = "{entry_actual_of_sales.deliveryman_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf combo = "Deliveryman Name" Then
                        ' Name searches match codes through a subquery on the related table. These
                        ' branches set no formula, so printing is not filtered by them.
                        strWhere = "deliveryman_code = any (select deliveryman_code from deliveryman where deliveryman_name like concat('%', @kata_cari1, '%'))"
                    ElseIf combo = "Helper Code" Then
                        strWhere = "helper_code like concat('%', @kata_cari1, '%')"
                        strWhere2 = "{entry_actual_of_sales.helper_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf combo = "Helper Name" Then
                        strWhere = "helper_code = any (select helper_code from helper where helper_name like concat('%', @kata_cari1, '%'))"
                    ElseIf combo = "Warehouse Code" Then
                        strWhere = "warehouse_code like concat('%', @kata_cari1, '%')"
                        strWhere2 = "{entry_actual_of_sales.warehouse_code} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf combo = "Warehouse Name" Then
                        strWhere = "warehouse_code = any (select warehouse_code from warehouse where warehouse_name like concat('%', @kata_cari1, '%'))"
                    ElseIf combo = "Truck Number" Then
                        strWhere = "truck_number like concat('%', @kata_cari1, '%')"
                        strWhere2 = "{entry_actual_of_sales.truck_number} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf combo = "No SPB" Then
                        strWhere = "no_spb like concat('%', @kata_cari1, '%')"
                        strWhere2 = "{entry_actual_of_sales.no_spb} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf combo = "No RO" Then
                        strWhere = "no_ro like concat('%', @kata_cari1, '%')"
                        strWhere2 = "{entry_actual_of_sales.no_ro} like '*" & Replace(TextBox1.Text, "'", "''") & "*'"
                    ElseIf combo = "SP Status" Then

                        ' SP Status matches every label that contains the typed text, ignoring
                        ' case, and ORs their codes together. Typing "e" matches Process, Accept,
                        ' Reject and Cancel, giving codes 0 to 3. Typing "post" matches only code
                        ' 4.
                        If (LCase("Process").Contains(LCase(TextBox1.Text))) Then
                            strWhere = " status_actual_of_sales = '0'"
                            strWhere2 = "{entry_actual_of_sales.status_actual_of_sales} = '0'"
                        End If

                        If (LCase("Accept").Contains(LCase(TextBox1.Text))) Then
                            If strWhere = "" Then
                                strWhere = "status_actual_of_sales = '1'"
                                strWhere2 = "{entry_actual_of_sales.status_actual_of_sales} = '1'"
                            Else
                                strWhere = strWhere & " or status_actual_of_sales = '1'"
                                strWhere2 = strWhere2 & " or {entry_actual_of_sales.status_actual_of_sales} = '1'"
                            End If
                        End If

                        If (LCase("Reject").Contains(LCase(TextBox1.Text))) Then

                            If strWhere = "" Then
                                strWhere = "status_actual_of_sales = '2'"
                                strWhere2 = "{entry_actual_of_sales.status_actual_of_sales} = '2'"

                            Else
                                strWhere = strWhere & " or status_actual_of_sales = '2'"
                                strWhere2 = strWhere2 & " or {entry_actual_of_sales.status_actual_of_sales} = '2'"

                            End If

                        End If

                        If (LCase("Cancel").Contains(LCase(TextBox1.Text))) Then

                            If strWhere = "" Then
                                strWhere = "status_actual_of_sales = '3'"
                                strWhere2 = "{entry_actual_of_sales.status_actual_of_sales} = '3'"
                            Else
                                strWhere = strWhere & " or status_actual_of_sales = '3'"
                                strWhere2 = strWhere2 & " or {entry_actual_of_sales.status_actual_of_sales} = '3'"
                            End If

                        End If

                        If (LCase("Posting").Contains(LCase(TextBox1.Text))) Then

                            If strWhere = "" Then
                                strWhere = "status_actual_of_sales = '4'"
                                strWhere2 = "{entry_actual_of_sales.status_actual_of_sales} = '4'"

                            Else
                                strWhere = strWhere & " or status_actual_of_sales = '4'"
                                strWhere2 = strWhere2 & " or {entry_actual_of_sales.status_actual_of_sales} = '4'"

                            End If

                        End If

                        ' The OR list is wrapped in parentheses so it stays grouped when callers
                        ' join it to other conditions with "and".
                        If strWhere <> "" Then
                            strWhere = "(" & strWhere & ")"
                            strWhere2 = "(" & strWhere2 & ")"
                        End If
                    End If
                End If
            ' Same rules as box 1, using TextBox2, ComboBox2 and @kata_cari2.
            Case "2"

                If Len(Replace(TextBox2.Text, " ", "")) <> 0 Then
                    combo = ComboBox2.Text
                    kata_cari2 = TextBox2.Text
                    If combo = "Order No" Then
                        strWhere = "no_order like concat('%', @kata_cari2, '%')"
                        strWhere2 = "{entry_actual_of_sales.no_order} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf combo = "Deliveryman Code" Then
                        strWhere = "deliveryman_code like concat('%', @kata_cari2, '%')"
                        strWhere2 = "{entry_actual_of_sales.deliveryman_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf combo = "Deliveryman Name" Then
                        strWhere = "deliveryman_code = any (select deliveryman_code from deliveryman where deliveryman_name like concat('%', @kata_cari2, '%'))"
                    ElseIf combo = "Helper Code" Then
                        strWhere = "helper_code like concat('%', @kata_cari2, '%')"
                        strWhere2 = "{entry_actual_of_sales.helper_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf combo = "Helper Name" Then
                        strWhere = "helper_code = any (select helper_code from helper where helper_name like concat('%', @kata_cari2, '%'))"
                    ElseIf combo = "Warehouse Code" Then
                        strWhere = "warehouse_code like concat('%', @kata_cari2, '%')"
                        strWhere2 = "{entry_actual_of_sales.warehouse_code} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf combo = "Warehouse Name" Then
                        strWhere = "warehouse_code = any (select warehouse_code from warehouse where warehouse_name like concat('%', @kata_cari2, '%'))"
                    ElseIf combo = "Truck Number" Then
                        strWhere = "truck_number like concat('%', @kata_cari2, '%')"
                        strWhere2 = "{entry_actual_of_sales.truck_number} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf combo = "No SPB" Then
                        strWhere = "no_spb like concat('%', @kata_cari2, '%')"
                        strWhere2 = "{entry_actual_of_sales.no_spb} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf combo = "No RO" Then
                        strWhere = "no_ro like concat('%', @kata_cari2, '%')"
                        strWhere2 = "{entry_actual_of_sales.no_ro} like '*" & Replace(TextBox2.Text, "'", "''") & "*'"
                    ElseIf combo = "SP Status" Then

                        If (LCase("Process").Contains(LCase(TextBox2.Text))) Then
                            strWhere = " status_actual_of_sales = '0'"
                            strWhere2 = "{entry_actual_of_sales.status_actual_of_sales} = '0'"
                        End If

                        If (LCase("Accept").Contains(LCase(TextBox2.Text))) Then
                            If strWhere = "" Then
                                strWhere = "status_actual_of_sales = '1'"
                                strWhere2 = "{entry_actual_of_sales.status_actual_of_sales} = '1'"
                            Else
                                strWhere = strWhere & " or status_actual_of_sales = '1'"
                                strWhere2 = strWhere2 & " or {entry_actual_of_sales.status_actual_of_sales} = '1'"
                            End If
                        End If

                        If (LCase("Reject").Contains(LCase(TextBox2.Text))) Then

                            If strWhere = "" Then
                                strWhere = "status_actual_of_sales = '2'"
                                strWhere2 = "{entry_actual_of_sales.status_actual_of_sales} = '2'"
                            Else
                                strWhere = strWhere & " or status_actual_of_sales = '2'"
                                strWhere2 = strWhere2 & " or {entry_actual_of_sales.status_actual_of_sales} = '2'"
                            End If

                        End If

                        If (LCase("Cancel").Contains(LCase(TextBox2.Text))) Then

                            If strWhere = "" Then
                                strWhere = "status_actual_of_sales = '3'"
                                strWhere2 = "{entry_actual_of_sales.status_actual_of_sales} = '3'"
                            Else
                                strWhere = strWhere & " or status_actual_of_sales = '3'"
                                strWhere2 = strWhere2 & " or {entry_actual_of_sales.status_actual_of_sales} = '3'"
                            End If

                        End If

                        If (LCase("Posting").Contains(LCase(TextBox2.Text))) Then

                            If strWhere = "" Then
                                strWhere = "status_actual_of_sales = '4'"
                                strWhere2 = "{entry_actual_of_sales.status_actual_of_sales} = '4'"
                            Else
                                strWhere = strWhere & " or status_actual_of_sales = '4'"
                                strWhere2 = strWhere2 & " or {entry_actual_of_sales.status_actual_of_sales} = '4'"

                            End If

                        End If

                        If strWhere <> "" Then
                            strWhere = "(" & strWhere & ")"
                            strWhere2 = "(" & strWhere2 & ")"
                        End If
                    End If
                End If
        End Select
        Return strWhere & "|" & strWhere2
    End Function

    ''' <summary>
    ''' Formats a date as "yyyy-MM-dd HH:mm:ss" text for SQL and report comparisons. Each part is
    ''' zero-padded to two digits, so month 3 becomes "03" and hour 9 becomes "09". The year is left
    ''' as it is.
    ''' </summary>
    Function toSQLDate(ByVal dateInput) As Object
        Dim theYear As String = Year(dateInput)
        Dim theMonth As String = Month(dateInput)
        Dim theDay As String = Microsoft.VisualBasic.DateAndTime.Day(dateInput)
        Dim theHour As String = Hour(dateInput)
        Dim theMinute As String = Minute(dateInput)
        Dim theSecond As String = Second(dateInput)
        Dim sqlDate

        If Len(theHour) = 1 Then
            theHour = "0" & theHour
        ElseIf Len(theHour) = 0 Then
            theHour = "00"
        End If

        If Len(theMinute) = 1 Then
            theMinute = "0" & theMinute
        ElseIf Len(theMinute) = 0 Then
            theMinute = "00"
        End If

        If Len(theSecond) = 1 Then
            theSecond = "0" & theSecond
        ElseIf Len(theSecond) = 0 Then
            theSecond = "00"
        End If

        If Len(theDay) = 1 Then
            theDay = "0" & theDay
        ElseIf Len(theDay) = 0 Then
            theDay = "00"
        End If

        If Len(theMonth) = 1 Then
            theMonth = "0" & theMonth
        ElseIf Len(theMonth) = 0 Then
            theMonth = "00"
        End If

        sqlDate = theYear & "-" & theMonth & "-" & theDay & " " & theHour & ":" & theMinute & ":" & theSecond

        toSQLDate = sqlDate

    End Function

    ''' <summary>
    ''' Mirrors this picker's checkbox onto DateTimePicker2, so the date range is either fully on or
    ''' fully off.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        If DateTimePicker1.Checked = False Then
            DateTimePicker2.Checked = False
        Else
            DateTimePicker2.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Mirrors this picker's checkbox onto DateTimePicker1.
    ''' </summary>
    Private Sub DateTimePicker2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged

        If DateTimePicker2.Checked = False Then
            DateTimePicker1.Checked = False
        Else
            DateTimePicker1.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the columns on every resize so their widths follow the new ListView width. Rows
    ''' already loaded keep their cells.
    ''' </summary>
    Private Sub report_sales_order_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Maps the chosen label to the status code kept in the Tag. "All" gives 4, which drops the
    ''' status filter. Unknown text falls back to "0". No entry maps to 4 as a status, so Posting
    ''' rows are reached only through "All" or the SP Status search.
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
    ''' Opens the detail form for the first selected row. Its Tag carries "edit", the row key, the
    ''' hidden Diskon value (column 15) and the Existing or backup choice, so the form knows which
    ''' record and table to use.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If

        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        entry_actual_of_sales_detail.Tag = "edit" & "|" & ListView1.SelectedItems(0).Tag & "|" & ListView1.SelectedItems(0).SubItems(15).Text & "|" & ToolStripComboBox2.Text


        conn.Close()
        entry_actual_of_sales_detail.ShowDialog()
    End Sub
    ''' <summary>
    ''' Fills ComboBox3 with a blank entry followed by every nama_cabang in master_cabang. It opens
    ''' conn directly, so conn must be set up and closed when this runs. It always returns True.
    ''' </summary>
    Function cek_branc()
        Dim jumlah_record As Integer = 0
        conn.Open()
        Dim commandsql As String = "select *from master_cabang"
        Dim sqlCommand As MySqlCommand = New MySqlCommand(commandsql, conn)
        ComboBox3.Items.Clear()
        Dim read = sqlCommand.ExecuteReader
        ComboBox3.Items.Add("")
        While read.Read
            ComboBox3.Items.Add(read.GetString("nama_cabang"))
        End While
        read.Close()

        sqlCommand.Dispose()

        conn.Close()

        Return True
    End Function


    ''' <summary>
    ''' A blank choice clears the branch filter. Otherwise the branch code is looked up by name. If
    ''' several rows match, the last one read wins. If none match, kode_branc keeps its previous
    ''' value.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        If ComboBox3.Text = "" Then
            kode_branc = ""
        Else
            conn.Open()
            Dim commandsql As String = "select *from master_cabang where nama_cabang = @nama_cabang"
            Dim sqlCommand As MySqlCommand = New MySqlCommand(commandsql, conn)
            sqlCommand.Parameters.AddWithValue("@nama_cabang", ComboBox3.Text)
            Dim read = sqlCommand.ExecuteReader
            While read.Read
                kode_branc = read.GetString("kode_cabang")
            End While
            read.Close()

            sqlCommand.Dispose()

            conn.Close()


        End If
    End Sub
    ''' <summary>
    ''' Joins two formula conditions with "and", skipping whichever is empty. For example, ("A", "")
    ''' gives "A", ("", "B") gives "B", and ("A", "B") gives "A and B".
    ''' </summary>
    Private Function tambah_kondisi(ByVal kondisi As String, ByVal tambahan As String) As String
        If tambahan = "" Then Return kondisi
        If kondisi = "" Then Return tambahan
        Return kondisi & " and " & tambahan
    End Function

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub
End Class
