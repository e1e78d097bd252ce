' Lists sales orders whose status_sales_order is '0', one page of up to interval rows at a time,
' and lets the user set checked rows to status 1 (accept), 2 (reject) or 3 (cancel). Every query
' goes through execute_commandsql, which reconnects, runs the SQL and then, by its mode string,
' refills ListView1, stores the record count, or sets the paging label and buttons. Load and
' refreshall build the page query and its count query in shared fields, and the paging buttons
' reuse those fields with new offsets kept in limit_awal and limit_akhir. Accepting a row also
' inserts an entry_verificator_assignment row built from the row's visible and zero-width hidden
' columns, so the action handlers depend on the column order set in DataGrid_datafield. After each
' action the list is rebuilt through refreshall and the action is passed to logging.
Imports MySql.Data.MySqlClient
Public Class process_sales_order_posting
    ''' <summary>
    ''' Holds the row being filled in the select loop of execute_commandsql; nothing else in this
    ''' class reads it.
    ''' </summary>
    Dim item As ListViewItem
    Dim button, button_foto As Byte
    Dim id As String
    Dim cek_valid As Boolean
    ''' <summary>
    ''' limit_awal is the zero-based row offset of the shown page. limit_akhir is the end position
    ''' of that page: offset plus interval, or the total on the last page. For 250 rows on the
    ''' second page they are 100 and 200.
    ''' </summary>
    Dim limit_awal As Integer = 0
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total row count from the latest count or navigasi query; next1 and last1 read it to compute
    ''' offsets.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size, used as the row count in every LIMIT clause and as the step for the paging
    ''' buttons.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' commandsql_umum is the page query without its LIMIT clause, and commandsql_umumqount is the
    ''' matching count(*) query. Load and refreshall set both, and the paging handlers reuse them
    ''' with new offsets.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    ''' <summary>
    ''' The header sorted last. Its text carries a "&gt; " or "&lt; " prefix, which ColumnClick
    ''' strips before it marks another header.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' An OR chain of nomor conditions covering the rows loaded by the latest select. yestoall1
    ''' uses it as the WHERE clause of its single UPDATE.
    ''' </summary>
    Dim select_nomor_all As String = ""
    ''' <summary>
    ''' Read from Menu_Utama's status label tag when the form instance is created. "ADM" lists every
    ''' row, while any other value limits the queries to nomor values that begin with this code
    ''' followed by "-".
    ''' </summary>
    Dim kode_branc As String = Menu_Utama.ToolStripStatusLabel5.Tag
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Reads the connection file and passes fields 1 to 4 of its "|"-separated text to
    ''' connect.connect_database1 as server, username, password and port. It returns False when the
    ''' file is missing, when the read returns the marker "rusak", or when connect_database1 fails.
    ''' The file is read once per field, and each field is split out of a fresh read.
    ''' </summary>
    Public Function konek_database() As Boolean
        If connect.cek_file_koneksi("vndlnx.dll") = True Then
            Dim server, username, password, port As String
            If connect.baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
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
    ''' Enables the four action buttons only when the list has rows, so an empty page cannot trigger
    ''' accept, reject or cancel. ToolStrip3 is enabled in both cases.
    ''' </summary>
    Public Function entry_sales_order_Active_True() As Boolean
        If ListView1.Items.Count = 0 Then

            yes1.Enabled = False
            yestoall1.Enabled = False
            reject.Enabled = False
            cancel1.Enabled = False
        Else
            yes1.Enabled = True
            yestoall1.Enabled = True
            reject.Enabled = True
            cancel1.Enabled = True
        End If
        ToolStrip3.Enabled = True

    End Function
    ''' <summary>
    ''' Rebuilds the column set with widths given as a percentage of the list width. The last six
    ''' columns have width 0 and carry the location codes, dp and nomor. The action handlers read
    ''' those by position: SubItems 12 to 15 for the codes, 16 for dp, and the last column for
    ''' nomor.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        Dim column_header As New ColumnHeader
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.CheckBoxes = True
        ListView1.Columns.Add("No Order", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Delivery Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Order Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Code", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Name", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Address", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("ASM Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("TM Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("DB Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("PD Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Twoinone Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Status Sales Order", pengaturan(5), HorizontalAlignment.Left)

        ListView1.Columns.Add("kode provinsi", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode kabupaten", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode kecamatan", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode desa", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("dp", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("nomor", pengaturan(0), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable


    End Function
    ''' <summary>
    ''' Converts a percentage of the list's current width to pixels, truncating the fraction. For a
    ''' width of 900 and 15 percent, 900 * 15 / 100 = 135.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Closes conn and reconnects through konek_database on every call, so each statement runs on a
    ''' fresh connection. jenis_query picks the behaviour: "select" fills the list, "count" and
    ''' "navigasi" read a scalar into jumlah_record, and any other value just executes the
    ''' statement.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim cmd As MySqlCommand
        Dim counter As Integer
        Dim return_value As String = ""
        Dim dtreader As MySqlDataReader
        Dim returnvalue As String = ""
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            cmd = New MySqlCommand(commandsql, conn)
            Select Case jenis_query

                Case "select"

                    ' The list and select_nomor_all are reset together, so the OR chain always
                    ' covers exactly the rows now shown.
                    ListView1.Items.Clear()
                    select_nomor_all = ""
                    dtreader = cmd.ExecuteReader
                    counter = 0
                    While dtreader.Read
                        item = ListView1.Items.Add(dtreader.GetString("no_order"))

                        ' The reader's date text is converted to Date implicitly and written back
                        ' as dd/MM/yyyy. The action handlers parse that pattern back, and both the
                        ' formatting and the exact parse use the current culture's date separator,
                        ' so the two agree.
                        Dim datestr1 As Date = dtreader.GetString("deli_date")
                        item.SubItems.Add(Format(datestr1, "dd/MM/yyyy"))

                        Dim datestr2 As Date = dtreader.GetString("order_date")
                        item.SubItems.Add(Format(datestr2, "dd/MM/yyyy"))
                        item.SubItems.Add(dtreader.GetString("customer_code"))
                        ' customer_detail returns a "|"-separated string. Fields 1 and 2 are
                        ' joined with " / " for the name column and field 3 fills the address
                        ' column, so that string needs at least four fields or the Split indexing
                        ' throws.
                        return_value = customer_detail(dtreader.GetString("customer_code"))
                        item.SubItems.Add(Split(return_value, "|")(1) + " / " + Split(return_value, "|")(2))
                        item.SubItems.Add(Split(return_value, "|")(3))
                        item.SubItems.Add(dtreader.GetString("asm_code"))
                        item.SubItems.Add(dtreader.GetString("tm_code"))
                        item.SubItems.Add(dtreader.GetString("db_code"))
                        item.SubItems.Add(dtreader.GetString("pd_code"))
                        item.SubItems.Add(dtreader.GetString("twoinone_code"))
                        ' Maps the stored status codes 0 to 3 to Process, Accept, Reject and
                        ' Cancel for display.
                        If dtreader.GetString("status_sales_order") = "0" Then
                            item.SubItems.Add("Process")

                        ElseIf dtreader.GetString("status_sales_order") = "1" Then
                            item.SubItems.Add("Accept")

                        ElseIf dtreader.GetString("status_sales_order") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf dtreader.GetString("status_sales_order") = "3" Then
                            item.SubItems.Add("Cancel")
                        End If
                        item.SubItems.Add(dtreader.GetString("kode_provinsi"))
                        item.SubItems.Add(dtreader.GetString("kode_kabupaten"))
                        item.SubItems.Add(dtreader.GetString("kode_kecamatan"))
                        item.SubItems.Add(dtreader.GetString("kode_desa"))
                        item.SubItems.Add(dtreader.GetString("dp"))
                        item.SubItems.Add(dtreader.GetString("nomor"))
                        ' The Tag keeps nomor so that ToolStripButton1 can pass it to the detail
                        ' form. The hidden last column holds the same value, and that column is
                        ' what the action handlers read.
                        item.Tag = dtreader.GetString("nomor")
                        ' For two rows with nomor A and B, the chain becomes " nomor = 'A'  or
                        ' nomor = 'B' ". Each value is escaped because it is placed inside SQL
                        ' quotes.
                        If counter = 0 Then
                            select_nomor_all = select_nomor_all + " nomor = '" + MySqlHelper.EscapeString(dtreader.GetString("nomor")) + "' "
                        Else
                            select_nomor_all = select_nomor_all + " or nomor = '" + MySqlHelper.EscapeString(dtreader.GetString("nomor")) + "' "
                        End If

                        ' Striping by counter works because the list was cleared before the loop,
                        ' so the nth row read is item n. Even rows are light blue and odd rows
                        ' white.
                        If counter Mod 2 = 0 Then
                            ListView1.Items.Item(counter).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items.Item(counter).BackColor = Color.White
                        End If

                        counter = counter + 1
                    End While
                    dtreader.Close()
                    cmd.Dispose()
                    returnvalue = "done"
                Case "count"
                    ' Str puts a leading space before non-negative numbers, so 250 comes back as "
                    ' 250".
                    jumlah_record = cmd.ExecuteScalar
                    returnvalue = Str(jumlah_record)
                    cmd.Dispose()
                Case "navigasi"
                    ' Counts the rows again and sets the "from - to dari total" label and the four
                    ' paging buttons from limit_awal, limit_akhir and this total.
                    jumlah_record = cmd.ExecuteScalar
                    ' This branch is reached when the offset is at or past the total, for example
                    ' after the other rows left status 0. It keeps next and last off and leaves
                    ' first and previous on only when the offset is above 0.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel4.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = limit_awal > 0
                        previous1.Enabled = limit_awal > 0
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record <= interval Then
                        ToolStripLabel4.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
                        ToolStripLabel4.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record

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
                        ToolStripLabel4.Text = limit_awal + 1 & " - " & limit_akhir & " dari " & jumlah_record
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
                    cmd.Dispose()
                    returnvalue = "done"
                Case Else
                    ' Used for update and insert. ExecuteReader runs the statement, and the reader
                    ' is closed at once so the connection can be closed afterwards.
                    dtreader = cmd.ExecuteReader
                    dtreader.Close()
                    cmd.Dispose()
                    returnvalue = "done"
            End Select

            ' Both conn and conn2 are closed after every call, and the next call reopens the
            ' connection through konek_database.
            conn.Close()
            conn2.Close()
        Else
            ' Returned when no connection could be made. Load and refreshall go on only when the
            ' select returns "done".
            returnvalue = "fail"
        End If
        Return returnvalue

    End Function

    ''' <summary>
    ''' Resets the form's Tag and KeyPreview when it closes.
    ''' </summary>
    Private Sub transaksi_entry_sales_order_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Tag = ""
        Me.KeyPreview = False

    End Sub

    Private Sub entry_sales_order_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then


        ElseIf e.KeyCode = Keys.F2 Then

        ElseIf e.KeyCode = Keys.F3 Then


        End If

    End Sub

    Private Sub transaksi_entry_sales_order_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape closes the form when the form itself receives the key press.
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Reads the first "|"-separated field of Menu_Utama.ButtonItem23.Tag. "0" disables the four
    ''' action buttons whatever the list holds, and any other value enables them.
    ''' </summary>
    Public Function autorisasi_user() As Boolean

        If (Split(Menu_Utama.ButtonItem23.Tag, "|")(0)) = "0" Then
            yes1.Enabled = False
            yestoall1.Enabled = False
            reject.Enabled = False
            cancel1.Enabled = False
        Else
            yes1.Enabled = True
            yestoall1.Enabled = True
            reject.Enabled = True
            cancel1.Enabled = True
        End If
    End Function
    ''' <summary>
    ''' Builds the columns, sets the first page, loads it, and then sets paging and button state.
    ''' The count and navigation step runs only when the select succeeds.
    ''' </summary>
    Private Sub entry_sales_order_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sql As String
        With Me
            .Height = 660
            .Width = 962

        End With
        button = 10

        DataGrid_datafield()

        limit_awal = 0
        limit_akhir = interval

        ' The ADM query lists every pending row. Any other branch matches nomor values that begin
        ' with its code followed by "-"; the branch code goes into the SQL unescaped.
        If kode_branc = "ADM" Then
            commandsql_umum = "select " + _
                                        "nomor,no_order,deli_date,order_date,customer_code,asm_code,tm_code,db_code,twoinone_code,pd_code,status_sales_order,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,dp " + _
                                        "from entry_sales_order where status_sales_order = '0' order by no_order,deli_date asc"
        Else
            commandsql_umum = "select " + _
                                        "nomor,no_order,deli_date,order_date,customer_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,status_sales_order,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,dp " + _
                                        "from entry_sales_order where nomor like '" + kode_branc + "-%' and status_sales_order = '0' order by no_order,deli_date asc"
        End If

        Me.Tag = ""
        Me.KeyPreview = False
        ' MySQL's LIMIT offset,row_count form, so the first page is "limit 0,100".
        sql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(sql, "select", "") = "done" Then
            entry_sales_order_Active_True()
            If kode_branc = "ADM" Then
                commandsql_umumqount = "select count(*) " + _
                                               "from entry_sales_order where status_sales_order = '0' order by no_order,deli_date asc"
            Else
                commandsql_umumqount = "select count(*) " + _
                                           "from entry_sales_order where nomor like '" + kode_branc + "-%' and status_sales_order = '0' order by no_order,deli_date asc"
            End If

            ' The navigasi mode relies on limit_awal and limit_akhir set just above to choose the
            ' label text and which paging buttons are on.
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        End If

        ' Runs after entry_sales_order_Active_True, so an authorisation value of "0" overrides the
        ' enabling done there.
        autorisasi_user()
        logging("Open form of process sales order posting")
    End Sub

    ''' <summary>
    ''' Returns to offset 0. The row count passed here is limit_akhir, which was just set equal to
    ''' interval.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        Dim sql As String
        limit_awal = 0
        limit_akhir = interval
        sql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(sql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub yes1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yes1.Click
        Dim sql As String
        Dim datas As String = ""
        Dim counter As Integer
        Dim dd As Date
        ' When nothing is checked the click does nothing.
        If ListView1.CheckedItems.Count = 0 Then

        Else
            Dim frmsp As New Class_splash

            frmsp.ShowWaitScreen("Please Wait ")
            ' Walks every item by index and acts only on checked ones, so the checked set is read
            ' from the list as it stands when the click happens.
            For counter = 0 To ListView1.Items.Count - 1
                If ListView1.Items.Item(counter).Checked = True Then

                    ' The last column is the hidden nomor, which is the key for the UPDATE.
                    sql = "update entry_sales_order set status_sales_order = '1' where nomor = '" + MySqlHelper.EscapeString(ListView1.Items.Item(counter).SubItems(ListView1.Columns.Count - 1).Text) + "'"
                    execute_commandsql(sql, "update", "")

                    ' Parses the order date shown in column 2 with the same dd/MM/yyyy pattern the
                    ' select loop wrote.
                    dd = Date.ParseExact(ListView1.Items.Item(counter).SubItems(2).Text, "dd/MM/yyyy", Globalization.CultureInfo.CurrentCulture)

                    ' Inserts one assignment row per accepted order. spv_code, coordinator_code,
                    ' verificator_code and note are left empty and status_verificator is '0'.
                    ' veri_date and sp_date both come from the order date, deli_date from column
                    ' 1, the codes from hidden columns 12 to 15, and dp from column 16.
                    sql = "insert into entry_verificator_assignment (nomor_sales_order,no_order,spv_code,coordinator_code,verificator_code,veri_date,status_verificator,note," & _
                                                                              "customer_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,deli_date,sp_date,dp) " & _
                                                                              "values ('" & _
                                                                                     MySqlHelper.EscapeString(ListView1.Items.Item(counter).SubItems(ListView1.Columns.Count - 1).Text) & "','" & _
                                                                                     MySqlHelper.EscapeString(ListView1.Items.Item(counter).Text) & "','" & _
                                                                                     "','" & _
                                                                                     "','" & _
                                                                                     "','" & _
                                                                                     toSQLDate(dd) & "','" & _
                                                                                     "0','" & _
                                                                                     "','" & _
                                                                                     MySqlHelper.EscapeString(ListView1.Items.Item(counter).SubItems(3).Text) & "','" & _
                                                                                     MySqlHelper.EscapeString(ListView1.Items.Item(counter).SubItems(12).Text) & "','" & _
                                                                                     MySqlHelper.EscapeString(ListView1.Items.Item(counter).SubItems(13).Text) & "','" & _
                                                                                     MySqlHelper.EscapeString(ListView1.Items.Item(counter).SubItems(14).Text) & "','" & _
                                                                                     MySqlHelper.EscapeString(ListView1.Items.Item(counter).SubItems(15).Text) & "','" & _
                                                                                     toSQLDate(Date.ParseExact(ListView1.Items.Item(counter).SubItems(1).Text, "dd/MM/yyyy", Globalization.CultureInfo.CurrentCulture)) & "','" & _
                                                                                     toSQLDate(Date.ParseExact(ListView1.Items.Item(counter).SubItems(2).Text, "dd/MM/yyyy", Globalization.CultureInfo.CurrentCulture)) & "','" & _
                                                                                     MySqlHelper.EscapeString(ListView1.Items.Item(counter).SubItems(16).Text) & "')"

                    execute_commandsql(sql, "insert", "")


                    ' Collects the no_order values of the processed rows for the log line.
                    datas = datas + " " + ListView1.Items.Item(counter).Text
                End If
            Next

            logging("approve yes for data process sales order posting [" + datas + "]")
            ' Reloads the page. Accepted rows are no longer at status 0, so they drop out of the
            ' list.
            refreshall()
            frmsp.CloseWaitScreen()
            frmsp = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Formats a date as yyyy-MM-dd HH:mm:ss, padding each part but the year to two digits. Day 5
    ''' of month 3 at 7:04:09 gives "...-03-05 07:04:09".
    ''' </summary>
    Function toSQLDate(ByVal dateInput) As Object
        Dim nowYear As String = Year(CDate(dateInput))
        Dim nowMonth As String = Month(CDate(dateInput))
        Dim nowDay As String = Microsoft.VisualBasic.Day(CDate(dateInput))

        Dim nowHour As String = Hour(CDate(dateInput))
        Dim nowMinute As String = Minute(CDate(dateInput))
        Dim nowSecond As String = Second(CDate(dateInput))

        If Len(nowHour) = 1 Then
            nowHour = "0" & nowHour
        ElseIf Len(nowHour) = 0 Then
            nowHour = "00"
        End If

        If Len(nowMinute) = 1 Then
            nowMinute = "0" & nowMinute
        ElseIf Len(nowMinute) = 0 Then
            nowMinute = "00"
        End If

        If Len(nowSecond) = 1 Then
            nowSecond = "0" & nowSecond
        ElseIf Len(nowSecond) = 0 Then
            nowSecond = "00"
        End If


        If Len(nowDay) = 1 Then
            nowDay = "0" & nowDay
        ElseIf Len(nowDay) = 0 Then
            nowDay = "00"
        End If

        If Len(nowMonth) = 1 Then
            nowMonth = "0" & nowMonth
        ElseIf Len(nowMonth) = 0 Then
            nowMonth = "00"
        End If

        Return nowYear & "-" & nowMonth & "-" & nowDay & " " & nowHour & ":" & nowMinute & ":" & nowSecond
    End Function
    ''' <summary>
    ''' ListView1.Clear removes the columns as well as the items, so DataGrid_datafield has to
    ''' rebuild them before the select. The current limit_awal is kept, so the same page offset is
    ''' reloaded. It returns False when the select fails and True otherwise.
    ''' </summary>
    Public Function refreshall()
        Dim sql As String

        Dim returnvalue As String = ""
        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()
        If kode_branc = "ADM" Then
            commandsql_umum = "select nomor,no_order,deli_date,order_date,customer_code,asm_code,tm_code,twoinone_code,db_code,pd_code,status_sales_order,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,dp " + _
                "from entry_sales_order where status_sales_order = '0' order by no_order,deli_date asc"
        Else
            commandsql_umum = "select nomor,no_order,deli_date,order_date,customer_code,asm_code,tm_code,twoinone_code,db_code,pd_code,status_sales_order,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,dp " + _
                "from entry_sales_order where nomor like '" + kode_branc + "-%' and status_sales_order = '0' order by no_order,deli_date asc"
        End If

        sql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(sql, "select", "") = "done" Then

        Else
            Return False
        End If

        entry_sales_order_Active_True()
        If kode_branc = "ADM" Then
            commandsql_umumqount = "select count(*)  " + _
                                       "from entry_sales_order where status_sales_order = '0' order by no_order,deli_date asc"
        Else
            commandsql_umumqount = "select count(*)  " + _
                                       "from entry_sales_order where nomor like '" + kode_branc + "-%' and status_sales_order = '0' order by no_order,deli_date asc"
        End If

        ' Updates jumlah_record and the paging controls for the reloaded data.
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        Return True
    End Function
    ''' <summary>
    ''' refreshall runs first so that the list and select_nomor_all match the database before
    ''' anything is written. One UPDATE then accepts every listed row, and one assignment row is
    ''' inserted per row. Only the rows on the current page, at most interval of them, are covered.
    ''' </summary>
    Private Sub yestoall1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yestoall1.Click
        Dim sql As String
        Dim counter As Integer
        Dim datas As String
        Dim dd As Date
        If ListView1.Items.Count = 0 Then

        Else
            refreshall()
            datas = ""
            Dim frmsp As New Class_splash
            frmsp.ShowWaitScreen("Please Wait ")

            ' The chain is empty when the reloaded page has no rows; this check avoids an UPDATE
            ' with an empty WHERE.
            If select_nomor_all <> "" Then
                sql = "update entry_sales_order set status_sales_order = '1' where " + select_nomor_all
                execute_commandsql(sql, "update", "")
            End If


            For counter = 0 To ListView1.Items.Count - 1


                ' The order date text is parsed with the current culture's general parsing instead
                ' of the exact pattern used by yes1.
                dd = Date.Parse(ListView1.Items.Item(counter).SubItems(2).Text)

                sql = "insert into entry_verificator_assignment (nomor_sales_order,no_order,spv_code,coordinator_code,verificator_code,veri_date,status_verificator,note," & _
                                                                             "customer_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,deli_date,sp_date,dp) " & _
                                                                             "values ('" & _
                                                                                    MySqlHelper.EscapeString(ListView1.Items.Item(counter).SubItems(ListView1.Columns.Count - 1).Text) & "','" & _
                                                                                    MySqlHelper.EscapeString(ListView1.Items.Item(counter).Text) & "','" & _
                                                                                    "','" & _
                                                                                    "','" & _
                                                                                     "','" & _
                                                                                    toSQLDate(dd) & "','" & _
                                                                                    "0','" & _
                                                                                    "','" & _
                                                                                    MySqlHelper.EscapeString(ListView1.Items.Item(counter).SubItems(3).Text) & "','" & _
                                                                                     MySqlHelper.EscapeString(ListView1.Items.Item(counter).SubItems(12).Text) & "','" & _
                                                                                     MySqlHelper.EscapeString(ListView1.Items.Item(counter).SubItems(13).Text) & "','" & _
                                                                                     MySqlHelper.EscapeString(ListView1.Items.Item(counter).SubItems(14).Text) & "','" & _
                                                                                     MySqlHelper.EscapeString(ListView1.Items.Item(counter).SubItems(15).Text) & "','" & _
                                                                                     toSQLDate(Date.Parse(ListView1.Items.Item(counter).SubItems(1).Text)) & "','" & _
                                                                                     toSQLDate(Date.Parse(ListView1.Items.Item(counter).SubItems(2).Text)) & "','" & MySqlHelper.EscapeString(ListView1.Items.Item(counter).SubItems(16).Text) & "')"
                execute_commandsql(sql, "insert", "")


                datas = datas + " " + ListView1.Items.Item(counter).Text
            Next
            logging("approve yes to all for data process sales order posting [" + datas + "]")
            ' Reloads the page, now without the rows that were just accepted.
            refreshall()
            frmsp.CloseWaitScreen()
            frmsp = Nothing

        End If

    End Sub

    Private Sub keluar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Close()

    End Sub

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        Dim sql As String
        ' Jumps to the last page. For 250 records: (249 \ 100) * 100 = 200. The row
        ' count passed is jumlah_record, and MySQL simply returns whatever rows remain after the
        ' offset.
        If jumlah_record - interval > 0 Then
            limit_awal = ((jumlah_record - 1) \ interval) * interval
        Else
            limit_awal = 0
        End If
        ' Setting limit_akhir to the total makes the navigasi check treat this as the final page,
        ' so next and last are turned off. With 80 rows the offset stays 0, and the single-page
        ' branch turns all four buttons off.
        limit_akhir = jumlah_record
        sql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(sql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps back one page, for example from offset 200 to 100 with limit_akhir 200. An offset
    ''' below interval resets to the first page.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        Dim sql As String
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If

        sql = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(sql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' With 250 rows, from offset 0 and limit_akhir 100 this moves to 100 and 200. The next click
    ''' would exceed the total, so limit_akhir becomes 250 and the offset 200. The query always
    ''' requests interval rows, and MySQL returns whatever remains.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        Dim sql As String
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        sql = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(sql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Sorts the loaded rows in memory and does not query the database again. Clicking a new column
    ''' sorts it ascending. Clicking the same column again switches its order, and the "&gt; " or
    ''' "&lt; " header prefix records which order is in effect.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick

        Dim new_sorting_column As ColumnHeader = ListView1.Columns(e.Column)


        Dim sort_order As System.Windows.Forms.SortOrder
        If m_SortingColumn Is Nothing Then

            sort_order = Windows.Forms.SortOrder.Ascending
        Else

            If new_sorting_column.Equals(m_SortingColumn) Then


                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = Windows.Forms.SortOrder.Descending
                Else
                    sort_order = Windows.Forms.SortOrder.Ascending
                End If
            Else

                sort_order = Windows.Forms.SortOrder.Ascending
            End If

            ' Removes the two-character prefix from the header sorted before, so only the current
            ' header carries a marker.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If


        m_SortingColumn = new_sorting_column


        If sort_order = System.Windows.Forms.SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        ' The comparer is given the clicked column index and the chosen order, and Sort reorders
        ' the items with it.
        ListView1.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)
        ListView1.Sort()

        ' Row colours stay with their items during the sort, so the stripes are recomputed from
        ' the new positions.
        ListView1.BackColor = Color.White
        For counter As Integer = 0 To ListView1.Items.Count - 1
            If counter Mod 2 = 0 Then
                ListView1.Items.Item(counter).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items.Item(counter).BackColor = Color.White
            End If
        Next


    End Sub

    ''' <summary>
    ''' Rebuilds the columns so their percentage widths follow the new list width. Columns.Clear
    ''' leaves the items in place.
    ''' </summary>
    Private Sub transaksi_entry_sales_order_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Sets status '2' for each checked row by its hidden nomor and inserts nothing, unlike yes1.
    ''' The page is then reloaded, so rejected rows leave the list.
    ''' </summary>
    Private Sub reject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reject.Click
        Dim sql As String
        Dim datas As String = ""
        Dim counter As Integer
        If ListView1.CheckedItems.Count = 0 Then

        Else
            Dim frmsp As New Class_splash

            frmsp.ShowWaitScreen("Please Wait ")
            For counter = 0 To ListView1.Items.Count - 1
                If ListView1.Items.Item(counter).Checked = True Then

                    sql = "update entry_sales_order set status_sales_order = '2' where nomor = '" + MySqlHelper.EscapeString(ListView1.Items.Item(counter).SubItems(ListView1.Columns.Count - 1).Text) + "'"
                    execute_commandsql(sql, "update", "")

                    datas = datas + " " + ListView1.Items.Item(counter).Text
                End If
            Next
            logging("reject for data process sales order posting [" + datas + "]")
            refreshall()
            frmsp.CloseWaitScreen()
            frmsp = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Sets status '3' for each checked row in the same way as reject, and then reloads the page.
    ''' </summary>
    Private Sub cancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancel1.Click
        Dim sql As String
        Dim datas As String = ""
        Dim counter As Integer
        If ListView1.CheckedItems.Count = 0 Then

        Else
            Dim frmsp As New Class_splash

            frmsp.ShowWaitScreen("Please Wait ")
            For counter = 0 To ListView1.Items.Count - 1
                If ListView1.Items.Item(counter).Checked = True Then

                    sql = "update entry_sales_order set status_sales_order = '3' where nomor = '" + MySqlHelper.EscapeString(ListView1.Items.Item(counter).SubItems(ListView1.Columns.Count - 1).Text) + "'"
                    execute_commandsql(sql, "update", "")

                    datas = datas + " " + ListView1.Items.Item(counter).Text
                End If
            Next
            logging("cancel for data process sales order posting [" + datas + "]")
            refreshall()
            frmsp.CloseWaitScreen()
            frmsp = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Opens the detail form modally with Tag "edit|" followed by the nomor of the first selected
    ''' row. The click does nothing when the list is empty or no row is selected, and conn is closed
    ''' before and after the dialog.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If ListView1.Items.Count = 0 Then

        Else
            If ListView1.SelectedItems.Count = 0 Then

            Else
                entry_sales_order_detail.Tag = "edit|" & ListView1.SelectedItems(0).Tag
                conn.Close()
                entry_sales_order_detail.ShowDialog()
                conn.Close()
            End If



        End If
    End Sub
End Class
