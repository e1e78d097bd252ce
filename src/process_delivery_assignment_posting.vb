Imports MySql.Data.MySqlClient

''' <summary>
''' Form that lists entry_deliveryman_assignment rows whose status is '0' in a checkbox ListView,
''' one page of up to interval rows at a time. The user can accept checked rows (yes1), accept the
''' whole page (yestoall1), reject them (status '2') or cancel them (status '3'). Accepting copies a
''' row into entry_actual_of_sales, copies its item rows, then sets the status to '1'. Every query
''' goes through execute_commandsql, and each action ends with refreshall reloading the page.
''' </summary>
Public Class process_delivery_assignment_posting
    ''' <summary>
    ''' Row being filled by the select loop in execute_commandsql; it is shared form state, so it is
    ''' only valid while that loop runs.
    ''' </summary>
    Dim item As ListViewItem
    Dim button As Byte
    Dim button_foto As Byte
    Dim id As String
    Dim cek_valid As Boolean

    ''' <summary>
    ''' Zero-based row offset of the current page. It becomes the first LIMIT argument, and the
    ''' navigasi query compares it against the total.
    ''' </summary>
    Dim limit_awal As Integer
    ''' <summary>
    ''' End index of the current page. It feeds the "x - y dari n" label and the navigation button
    ''' rules; the page-moving handlers keep it in step with limit_awal.
    ''' </summary>
    Dim limit_akhir As Integer
    ''' <summary>
    ''' Total matching rows, stored by the last "count" or "navigasi" query. last1 and next1 read it
    ''' to place the final page.
    ''' </summary>
    Dim jumlah_record As Integer
    ''' <summary>
    ''' Page size. It is the LIMIT row count for load, refresh, previous and next.
    ''' </summary>
    Dim interval As Integer

    ''' <summary>
    ''' Base select (no LIMIT) and matching count query for the current branch filter. Load and
    ''' refreshall rebuild both, and the paging handlers reuse them.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    ''' <summary>
    ''' Header that currently carries the "&gt; " or "&lt; " sort marker; Nothing until the first
    ''' column click.
    ''' </summary>
    Dim m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' Rebuilt by every select as an OR-joined condition matching each nomor_sales_order on the
    ''' loaded page.
    ''' </summary>
    Dim select_nomor_all As String
    ''' <summary>
    ''' Branch code read from a Tag on Menu_Utama. "ADM" sees every row; any other value restricts
    ''' rows to nomor_sales_order values starting with the code and a hyphen.
    ''' </summary>
    Dim kode_branc As String


    ''' <summary>
    ''' Paging defaults and the branch code are set before InitializeComponent. Because kode_branc
    ''' is read only here, a later change to the Tag has no effect on this form.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        limit_awal = 0
        limit_akhir = 1
        jumlah_record = 0
        interval = 100
        select_nomor_all = ""
        kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Reads the connection file through baca_file_koneksi and gives up with False when the file is
    ''' missing or reads as "rusak". Otherwise fields 1 to 4 of the "|"-split content become server,
    ''' username, password and port; field 0 is not used. The result is whatever connect_database1
    ''' returns for them.
    ''' </summary>
    Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            Dim password, port As String
            Dim server, username As String

            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            End If

            ' The file is re-read for each field. For content a|srv|usr|pwd|3306, server is srv
            ' and port is 3306; content with fewer than five fields throws an index error here.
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
    End Function

    ''' <summary>
    ''' Sets the four action buttons from the first "|" field of Menu_Utama.ButtonItem40.Tag: "0"
    ''' disables them, anything else enables them. It assigns no return value, so callers get the
    ''' default False and none of them read it.
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem40.Tag, "|")(0) = "0" Then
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
    ''' Enables the four actions only when the list has rows, and re-enables ToolStrip3 in both
    ''' cases. refreshall calls it after every action, so the button state then depends only on the
    ''' row count.
    ''' </summary>
    Function entry_deliveryman_assignment_Active_True() As Boolean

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
    ''' Rebuilds the 22 columns. The first 11 are visible, and 11 zero-width ones carry the codes,
    ''' veri date, dp and nomor that the accept handlers read back by index (SubItems 11 to 20). The
    ''' order must match the SubItems.Add order in the select loop. nomor must stay last, because
    ''' the handlers find it at Columns.Count - 1, which is 21.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        Dim columnHeader As New ColumnHeader()

        ' Columns.Clear leaves items in place. The SizeChanged handler calls this method, so a
        ' resize re-creates headers with new widths and drops any sort marker text.
        ListView1.Columns.Clear()
        ListView1.View = View.Details

        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.CheckBoxes = True

        ' The visible percentages are 10+15+10+10+10+10+10+8+7+5+5 = 100, so together the visible
        ' columns span the ListView width.
        ListView1.Columns.Add("Sales Order", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Code", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Deliveryman Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Helper Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Truck Number", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Deli. Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Due. Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("No. SPB", pengaturan(8), HorizontalAlignment.Left)
        ListView1.Columns.Add("No. RO", pengaturan(7), HorizontalAlignment.Left)
        ListView1.Columns.Add("Note", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Status", pengaturan(5), HorizontalAlignment.Left)

        ' pengaturan(0) gives width 0, which keeps these data-carrying columns out of sight.
        ListView1.Columns.Add("kode provinsi", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode kabupaten", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode kecamatan", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode desa", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode spv", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode coordinator", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode verificator", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode collector", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("veri date", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("dp", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("nomor", pengaturan(0), HorizontalAlignment.Left)

        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Converts a percentage of the current ListView width to pixels, truncated by Int. For
    ''' example, width 940 at 15 percent gives 141.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Runs one statement on a fresh connection and picks the behaviour by jenis_query. "select"
    ''' fills ListView1; "count" stores the total and returns it through Str, so 42 comes back as "
    ''' 42". "navigasi" stores the total and sets the page label and navigation buttons. Any other
    ''' value runs the statement through a reader it closes at once. The return is "done", or "fail"
    ''' when konek_database returns False.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim jumlah, ulang As Integer
        Dim result As String = ""

        Dim myCommand As MySqlCommand
        Dim dr As MySqlDataReader = Nothing
        Dim commandsql_insert_log As String = ""

        ' The shared conn is closed before reconnecting, and the Finally closes conn and conn2
        ' again, so no connection stays open between calls.
        conn.Close()
        If konek_database() = True Then
            conn.Open()

            myCommand = New MySqlCommand(commandsql, conn)

            ' Try with only a Finally: any exception still reaches the caller, but only after the
            ' reader and connections are closed.
            Try
            Select Case jenis_query
                Case "select"
                    Dim tgl2 As Date

                    ' Clearing the items and the OR list makes each select replace the page
                    ' instead of appending to it.
                    ListView1.Items.Clear()
                    select_nomor_all = ""

                    dr = myCommand.ExecuteReader()
                    ulang = 0
                    While dr.Read = True
                        item = ListView1.Items.Add(dr.GetString("no_order"))

                        item.SubItems.Add(dr.GetString("customer_code"))
                        item.SubItems.Add(dr.GetString("deliveryman_code"))
                        item.SubItems.Add(dr.GetString("helper_code"))
                        item.SubItems.Add(dr.GetString("truck_number"))

                        'deliy date
                        tgl2 = dr.GetString("deli_date")
                        ' Year 9998 marks "no date" and is shown as "00/00/0000". yes1 and
                        ' yestoall1 turn that text back into 9998-12-31, so the marker survives
                        ' the round trip. The string from GetString becomes a Date by implicit
                        ' conversion under the current culture.
                        If tgl2.Year = 9998 Then
                            item.SubItems.Add("00/00/0000")
                        Else
                            item.SubItems.Add(Format(tgl2, "dd/MM/yyyy"))
                        End If

                        'due date
                        tgl2 = dr.GetString("due_date")
                        If tgl2.Year = 9998 Then
                            item.SubItems.Add("00/00/0000")
                        Else
                            item.SubItems.Add(Format(tgl2, "dd/MM/yyyy"))
                        End If

                        item.SubItems.Add(dr.GetString("no_spb"))
                        item.SubItems.Add(dr.GetString("no_ro"))
                        item.SubItems.Add(dr.GetString("note"))

                        ' The base queries filter on status '0', so here only "Process" is
                        ' produced. A code outside 0 to 3 would add no Status subitem and shift
                        ' every later hidden column one place left.
                        If dr.GetString("status_deliveryman_assignment") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf dr.GetString("status_deliveryman_assignment") = "1" Then
                            item.SubItems.Add("Accept")
                        ElseIf dr.GetString("status_deliveryman_assignment") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf dr.GetString("status_deliveryman_assignment") = "3" Then
                            item.SubItems.Add("Cancel")
                        End If


                        item.SubItems.Add(dr.GetString("kode_provinsi"))
                        item.SubItems.Add(dr.GetString("kode_kabupaten"))
                        item.SubItems.Add(dr.GetString("kode_kecamatan"))
                        item.SubItems.Add(dr.GetString("kode_desa"))
                        item.SubItems.Add(dr.GetString("spv_code"))
                        item.SubItems.Add(dr.GetString("coordinator_code"))
                        item.SubItems.Add(dr.GetString("verificator_code"))
                        item.SubItems.Add(dr.GetString("collector_code"))
                        item.SubItems.Add(dr.GetString("veri_date"))
                        item.SubItems.Add(dr.GetString("dp"))

                        ' nomor_sales_order goes into the last subitem, which the action handlers
                        ' read, and into Tag as well.
                        item.SubItems.Add(dr.GetString("nomor_sales_order"))
                        item.Tag = dr.GetString("nomor_sales_order")
                        ' Items(ulang) is the item just added, because ulang counts rows added
                        ' since the Clear above.
                        ListView1.Items(ulang).Tag = dr.GetString("nomor_sales_order")

                        ' Only the first row omits "or". Rows A and B give " nomor_sales_order =
                        ' 'A'  or nomor_sales_order = 'B' ".
                        If ulang = 0 Then
                            select_nomor_all = select_nomor_all & " nomor_sales_order = '" & MySqlHelper.EscapeString(dr.GetString("nomor_sales_order")) & "' "
                        Else
                            select_nomor_all = select_nomor_all & " or nomor_sales_order = '" & MySqlHelper.EscapeString(dr.GetString("nomor_sales_order")) & "' "
                        End If

                        ' Even rows are light blue and odd rows white. ColumnClick reapplies this
                        ' after sorting, because sorting moves rows.
                        If ulang Mod 2 = 0 Then
                            ListView1.Items(ulang).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(ulang).BackColor = Color.White
                        End If
                        ulang = ulang + 1
                    End While
                    dr.Close()
                    myCommand.Dispose()
                    result = "done"

                    'pengecekan lagi apakah diperlukan pembatasan data atau tidak
                Case "count"
                    ' The scalar from count(*) is converted implicitly to Integer.
                    jumlah_record = myCommand.ExecuteScalar
                    result = Str(jumlah_record)
                    myCommand.Dispose()
                Case "navigasi"
                    jumlah_record = myCommand.ExecuteScalar
                    ' Case order matters. With interval 100, a total of 80 falls in the second
                    ' case: "1 - 80 dari 80", all buttons off. A total of 250 at offset 100 and
                    ' end 200 reaches the last case: "101 - 200 dari 250", all buttons on. After
                    ' next1 moves to offset 200 and end 250, the third case gives "201 - 250 dari
                    ' 250", with first and previous on and next and last off.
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
                        ToolStripLabel4.Text = limit_awal + 1 & " - " & limit_akhir & " dari " & jumlah_record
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

                    myCommand.Dispose()
                    result = "done"
                ' Inserts and updates pass through here. The reader is opened only to run the
                ' statement, and no affected-row count is returned.
                Case Else
                    dr = myCommand.ExecuteReader()
                    dr.Close()
                    myCommand.Dispose()
                    result = "done"
            End Select

            Finally
                ' Covers the exception path, where the reader would otherwise still be open.
                If dr IsNot Nothing Then dr.Close()
                conn.Close()
                conn2.Close()
            End Try

        Else
            result = "fail"
        End If
        execute_commandsql = result

    End Function

    ''' <summary>
    ''' Resets the same Tag and KeyPreview values that Load sets.
    ''' </summary>
    Private Sub transaksi_entry_deliveryman_assignment_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Tag = ""
        Me.KeyPreview = False

    End Sub

    Private Sub entry_deliveryman_assignment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
        ElseIf e.KeyCode = Keys.F2 Then
        ElseIf e.KeyCode = Keys.F3 Then
        End If
    End Sub

    ''' <summary>
    ''' Escape (Chr(27)) closes the form. Because Load leaves KeyPreview False, this fires only when
    ''' the form itself, not a child control, receives the key.
    ''' </summary>
    Private Sub transaksi_entry_deliveryman_assignment_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = Chr(27) Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The order is: fix the size, build the columns, select the first page, then run navigasi only
    ''' if the select succeeded, and finally apply authorization and write the log entry.
    ''' </summary>
    Private Sub entry_deliveryman_assignment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim commandsql As String

        ' Setting the size raises SizeChanged, which already builds the columns once before the
        ' explicit DataGrid_datafield call.
        Me.Height = 660
        Me.Width = 962

        button = 10
        DataGrid_datafield()

        limit_awal = 0
        limit_akhir = interval

        ' A branch code of B01 gives the pattern 'B01-%'. Appending "" turns a Nothing Tag into an
        ' empty string, which leaves the pattern '-%'.
        If kode_branc = "ADM" Then
            commandsql_umum = "select * from entry_deliveryman_assignment where status_deliveryman_assignment = '0' order by no_order asc"
        Else
            commandsql_umum = "select * from entry_deliveryman_assignment where nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc & "") & "-%' and status_deliveryman_assignment = '0' order by no_order asc"
        End If

        Me.Tag = ""
        Me.KeyPreview = False
        ' The first page is "limit 0,100", meaning offset 0 and at most interval rows.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

        ' If the select fails, the list stays empty, the count and navigation update are skipped,
        ' and only autorisasi_user sets the buttons.
        If execute_commandsql(commandsql, "select", "") = "done" Then
            entry_deliveryman_assignment_Active_True()

            If kode_branc = "ADM" Then
                commandsql_umumqount = "select count(*) from entry_deliveryman_assignment where status_deliveryman_assignment = '0' order by no_order"
            Else
                commandsql_umumqount = "select count(*) from entry_deliveryman_assignment where nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc & "") & "-%' and status_deliveryman_assignment = '0' order by no_order"
            End If

            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
        End If

        ' Runs after entry_deliveryman_assignment_Active_True, so at load the user's permission
        ' decides the button state rather than the row count.
        autorisasi_user()
        logging("Open form of process deliveryman assignment posting")

    End Sub

    ''' <summary>
    ''' Returns to offset 0. Here limit_akhir equals interval, so the LIMIT is the same as the first
    ''' page at load.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        Dim commandsql As String

        limit_awal = 0
        limit_akhir = interval

        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' For each checked row: restore both dates from their display text, fetch the sp_detail
    ''' string, insert the entry_actual_of_sales row, copy its sales order items, and mark the
    ''' assignment '1'. Each statement is a separate execute_commandsql call with its own
    ''' connection, so the steps run and complete one at a time, in this order.
    ''' </summary>
    Private Sub yes1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yes1.Click
        Dim commandsql As String
        Dim idsales, nomorsales_delivery As String
        Dim tgl1 As Date
        Dim tgl22, tgl23 As Date
        Dim i, i2 As Integer
        Dim waitscreen As Class_splash

        ' Nothing checked or nothing listed means the method leaves before the wait screen is
        ' shown.
        If ListView1.Items.Count = 0 Then Exit Sub
        Dim proses As String = ""
        If ListView1.CheckedItems.Count = 0 Then Exit Sub


        waitscreen = New Class_splash

        waitscreen.ShowWaitScreen("Please Wait ")

        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Checked = True Then

                ' Mirrors the select loop: "00/00/0000" becomes 9998-12-31, and any other text
                ' must be exactly dd/MM/yyyy.
                If ListView1.Items(i).SubItems(5).Text = "00/00/0000" Then
                    tgl22 = Date.Parse("9998-12-31")
                Else
                    tgl22 = Date.ParseExact(ListView1.Items(i).SubItems(5).Text, "dd/MM/yyyy", System.Globalization.CultureInfo.CurrentCulture)
                End If

                If ListView1.Items(i).SubItems(6).Text = "00/00/0000" Then
                    tgl23 = Date.Parse("9998-12-31")
                Else
                    tgl23 = Date.ParseExact(ListView1.Items(i).SubItems(6).Text, "dd/MM/yyyy", System.Globalization.CultureInfo.CurrentCulture)
                End If

                ' The key is the hidden nomor column. The "|"-separated result supplies diskon
                ' from field 13, total from field 14, sp_date from field 5, asm_code from field 2,
                ' and tm_code through canvas_code from fields 6 to 10.
                nomorsales_delivery = sp_detail(ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text)

                ' warehouse_code and note are inserted empty, and status_actual_of_sales is '0'.
                ' total from sp_detail and dp from hidden column 20 are concatenated without
                ' quotes, so both must be numeric text. veri_date comes from hidden column 19
                ' through culture-dependent Date.Parse.
                commandsql = "insert into entry_actual_of_sales (nomor_sales_order,no_order,deliveryman_code,helper_code,warehouse_code,deli_date,due_date,truck_number,no_spb,no_ro,status_actual_of_sales,note,diskon,total,customer_code,veri_date,sp_date,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,dp) values ('" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(2).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(3).Text) & "','" & "" & "','" & toSQLDate(tgl22) & "','" & toSQLDate(tgl23) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(4).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(7).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(8).Text) & "','0','','" & MySqlHelper.EscapeString(Split(nomorsales_delivery, "|")(13)) & "'," & Split(nomorsales_delivery, "|")(14) & ",'" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(1).Text) & "','" & toSQLDate(Date.Parse(ListView1.Items(i).SubItems(19).Text)) & "','" & toSQLDate(Date.Parse(Split(nomorsales_delivery, "|")(5))) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(11).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(12).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(13).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(14).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(15).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(16).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(17).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(18).Text) & "','" & MySqlHelper.EscapeString(Split(nomorsales_delivery, "|")(2)) & "','" & MySqlHelper.EscapeString(Split(nomorsales_delivery, "|")(6)) & "','" & MySqlHelper.EscapeString(Split(nomorsales_delivery, "|")(7)) & "','" & MySqlHelper.EscapeString(Split(nomorsales_delivery, "|")(8)) & "','" & MySqlHelper.EscapeString(Split(nomorsales_delivery, "|")(9)) & "','" & MySqlHelper.EscapeString(Split(nomorsales_delivery, "|")(10)) & "'," & ListView1.Items(i).SubItems(20).Text & " )"

                execute_commandsql(commandsql, "insert", "")

                ' select * copies every item row of the sales order, so entry_actual_of_sales_item
                ' must have the same column count and order as entry_sales_order_item.
                commandsql = "insert into entry_actual_of_sales_item  select *from entry_sales_order_item where nomor = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text) & "'"


                execute_commandsql(commandsql, "insert", "")

                ' Status '1' drops the row from the status-'0' queries, so refreshall no longer
                ' lists it.
                commandsql = "update entry_deliveryman_assignment set status_deliveryman_assignment = '1' where nomor_sales_order = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text) & "'"
                execute_commandsql(commandsql, "update", "")

                ' Collects the visible Sales Order numbers for the log line.
                proses = proses & " " & ListView1.Items(i).Text
            End If
        Next


        logging("approve yes for data process deliveryman assignment posting [" & proses & "]")
        refreshall()

        waitscreen.CloseWaitScreen()
        waitscreen = Nothing

    End Sub

    ''' <summary>
    ''' Formats a date as "yyyy-MM-dd HH:mm:ss", padding month, day, hour, minute and second to two
    ''' digits; for example, month 3 becomes "03". The no-date marker becomes "9998-12-31 00:00:00".
    ''' The year is not padded, so a year below 1000 keeps fewer than four digits.
    ''' </summary>
    Function toSQLDate(ByVal dateInput) As Object
        Dim tahun, hari, jam, menit, detik, bulan As String
        tahun = Year(CDate(dateInput))
        bulan = Month(CDate(dateInput))
        hari = Microsoft.VisualBasic.Day(CDate(dateInput))

        jam = Hour(CDate(dateInput))
        menit = Minute(CDate(dateInput))
        detik = Second(CDate(dateInput))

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
    ''' Reloads the page at the current offset, so after an action the user stays on the same page.
    ''' If that page comes back empty at a nonzero offset, it falls back to the first page. For
    ''' example, with total 101 and offset 100, accepting the one row leaves "limit 100,100" empty,
    ''' so the offset resets to 0. It returns False only when the first select fails, in which case
    ''' buttons and navigation are not updated.
    ''' </summary>
    Function refreshall()
        Dim commandsql As String
        Dim reslt As String = ""
        Dim idsales As String

        ' ListView.Clear removes both items and columns, which is why DataGrid_datafield must run
        ' before the select fills rows.
        conn.Close()
        ListView1.Clear()

        DataGrid_datafield()

        If kode_branc = "ADM" Then
            commandsql_umum = "select * from entry_deliveryman_assignment where status_deliveryman_assignment = '0' order by no_order asc"
        Else
            commandsql_umum = "select * from entry_deliveryman_assignment where nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc & "") & "-%' and status_deliveryman_assignment = '0' order by no_order asc"
        End If

        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

        If execute_commandsql(commandsql, "select", "") = "done" Then
            If ListView1.Items.Count = 0 And limit_awal > 0 Then
                limit_awal = 0
                limit_akhir = interval
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                execute_commandsql(commandsql, "select", "")
            End If
        Else
            Return False
        End If

        entry_deliveryman_assignment_Active_True()

        If kode_branc = "ADM" Then
            commandsql_umumqount = "select count(*)  from entry_deliveryman_assignment where status_deliveryman_assignment = '0' order by no_order asc"
        Else
            commandsql_umumqount = "select count(*)  from entry_deliveryman_assignment where nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc & "") & "-%' and status_deliveryman_assignment = '0' order by no_order asc"
        End If

        execute_commandsql(commandsql_umumqount, "navigasi", "")

        Return True
    End Function

    ''' <summary>
    ''' Accepts every row on the current page, whether checked or not, using the same three steps as
    ''' yes1. Only the loaded page is processed (at most interval rows), not every pending row.
    ''' </summary>
    Private Sub yestoall1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles yestoall1.Click
        Dim commandsql As String
        Dim tgl1 As Date
        Dim tgl22, tgl23 As Date
        Dim idsales, nomorsales_delivery As String
        Dim i, i2 As Integer
        Dim waitscreen As Class_splash


        If ListView1.Items.Count = 0 Then Exit Sub

        ' Reloads first so the loop works on the rows that still have status '0'.
        refreshall()
        Dim proses As String = ""
        waitscreen = New Class_splash

        waitscreen.ShowWaitScreen("Please Wait ")

        ' The insert built below is the same as in yes1, so a change to the column mapping must be
        ' made in both handlers.
        For i = 0 To ListView1.Items.Count - 1


            If ListView1.Items(i).SubItems(5).Text = "00/00/0000" Then
                tgl22 = Date.Parse("9998-12-31")
            Else
                tgl22 = Date.ParseExact(ListView1.Items(i).SubItems(5).Text, "dd/MM/yyyy", System.Globalization.CultureInfo.CurrentCulture)
            End If

            If ListView1.Items(i).SubItems(6).Text = "00/00/0000" Then
                tgl23 = Date.Parse("9998-12-31")
            Else
                tgl23 = Date.ParseExact(ListView1.Items(i).SubItems(6).Text, "dd/MM/yyyy", System.Globalization.CultureInfo.CurrentCulture)
            End If


            nomorsales_delivery = sp_detail(ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text)

            commandsql = "insert into entry_actual_of_sales (nomor_sales_order,no_order,deliveryman_code,helper_code,warehouse_code,deli_date,due_date,truck_number,no_spb,no_ro,status_actual_of_sales,note,diskon,total,customer_code,veri_date,sp_date,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,dp) values ('" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(2).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(3).Text) & "','" & "" & "','" & toSQLDate(tgl22) & "','" & toSQLDate(tgl23) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(4).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(7).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(8).Text) & "','0','','" & MySqlHelper.EscapeString(Split(nomorsales_delivery, "|")(13)) & "'," & Split(nomorsales_delivery, "|")(14) & ",'" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(1).Text) & "','" & toSQLDate(Date.Parse(ListView1.Items(i).SubItems(19).Text)) & "','" & toSQLDate(Date.Parse(Split(nomorsales_delivery, "|")(5))) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(11).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(12).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(13).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(14).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(15).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(16).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(17).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(18).Text) & "','" & MySqlHelper.EscapeString(Split(nomorsales_delivery, "|")(2)) & "','" & MySqlHelper.EscapeString(Split(nomorsales_delivery, "|")(6)) & "','" & MySqlHelper.EscapeString(Split(nomorsales_delivery, "|")(7)) & "','" & MySqlHelper.EscapeString(Split(nomorsales_delivery, "|")(8)) & "','" & MySqlHelper.EscapeString(Split(nomorsales_delivery, "|")(9)) & "','" & MySqlHelper.EscapeString(Split(nomorsales_delivery, "|")(10)) & "'," & ListView1.Items(i).SubItems(20).Text & " )"

            execute_commandsql(commandsql, "insert", "")

            commandsql = "insert into entry_actual_of_sales_item  select *from entry_sales_order_item where nomor = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text) & "'"


            execute_commandsql(commandsql, "insert", "")

            commandsql = "update entry_deliveryman_assignment set status_deliveryman_assignment = '1' where nomor_sales_order = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text) & "'"
            execute_commandsql(commandsql, "update", "")

            proses = proses & " " & ListView1.Items(i).Text

        Next

        logging("approve yes to all for data process deliveryman assignment posting [" & proses & "]")
        refreshall()

        waitscreen.CloseWaitScreen()
        waitscreen = Nothing
    End Sub

    Private Sub keluar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Puts the offset at the last multiple of interval below the total. With interval 100, a total
    ''' of 250 gives 250 - 50 = 200. A total of 300 first gives 300, which equals the total, so it
    ''' steps back to 200. A total of at most 100 gives 0.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        Dim commandsql As String

        If jumlah_record - interval > 0 Then
            limit_awal = jumlah_record - (jumlah_record Mod interval)
            If limit_awal = jumlah_record Then limit_awal = limit_awal - interval
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record


        ' The second LIMIT argument is limit_akhir, the total here, so from offset 200 out of 250
        ' the query asks for 250 rows and gets the remaining 50.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Moves back one page, clamped at 0. Offset 100 becomes 0 with end 100, and offset 0 stays 0.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        Dim commandsql As String

        If limit_awal - interval >= 0 Then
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
    ''' With a total of 250 and interval 100, offset 0 and end 100 move to offset 100 and end 200.
    ''' On the next click 300 exceeds 250, so the end becomes 250 and the offset 200.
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
    ''' The first click, or a click on a different column, sorts ascending and prefixes "&gt; ".
    ''' Clicking the ascending column again switches to descending with "&lt; ", and a third click
    ''' returns to ascending. Only the rows of the loaded page are reordered.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        Dim new_sorting_column As ColumnHeader = ListView1.Columns(e.Column)
        Dim sort_order As System.Windows.Forms.SortOrder
        Dim x As Integer

        If m_SortingColumn Is Nothing Then
            sort_order = System.Windows.Forms.SortOrder.Ascending
        Else
            If new_sorting_column.Equals(m_SortingColumn) Then
                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = System.Windows.Forms.SortOrder.Descending
                Else
                    sort_order = System.Windows.Forms.SortOrder.Ascending
                End If
            Else
                sort_order = System.Windows.Forms.SortOrder.Ascending
            End If
            ' Removes the two-character marker from the previously marked header before moving the
            ' marker.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If

        m_SortingColumn = new_sorting_column

        If sort_order = System.Windows.Forms.SortOrder.Ascending Then
            m_SortingColumn.Text = "> " + m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " + m_SortingColumn.Text
        End If

        ' ListViewComparer receives the column index and direction. Setting ListViewItemSorter and
        ' then calling Sort reorders the items in place.
        ListView1.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)
        ListView1.Sort()

        ' Sorting moves rows, so the even/odd striping is recomputed from the new positions.
        ListView1.BackColor = Color.White

        For x = 0 To ListView1.Items.Count - 1
            If x Mod 2 = 0 Then
                ListView1.Items(x).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items(x).BackColor = Color.White
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the columns so the percentage widths follow the new form size.
    ''' </summary>
    Private Sub transaksi_entry_deliveryman_assignment_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Sets status '2' on every checked row. Nothing is inserted; the rows simply leave the
    ''' status-'0' list on refresh.
    ''' </summary>
    Private Sub reject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reject.Click
        Dim commandsql As String
        Dim proses As String = ""
        Dim idsales As String
        Dim i, i2 As Integer
        Dim waitscreen As Class_splash

        If ListView1.Items.Count = 0 Then Exit Sub
        If ListView1.CheckedItems.Count = 0 Then Exit Sub


        waitscreen = New Class_splash
        waitscreen.ShowWaitScreen("Please Wait ")

        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Checked = True Then
                commandsql = "update entry_deliveryman_assignment set status_deliveryman_assignment = '2' where nomor_sales_order = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text) & "'"
                execute_commandsql(commandsql, "update", "")

                proses = proses & " " & ListView1.Items(i).Text
            End If
        Next

        logging("reject for data process deliveryman assignment posting [" & proses & "]")
        refreshall()
        waitscreen.CloseWaitScreen()
        waitscreen = Nothing

    End Sub

    ''' <summary>
    ''' Sets status '3' on every checked row. The rest of the flow (early exits, wait screen, log,
    ''' refresh) matches reject_Click.
    ''' </summary>
    Private Sub cancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancel1.Click
        Dim commandsql As String
        Dim proses As String = ""
        Dim idsales As String
        Dim i, i2 As Integer
        Dim waitscreen As Class_splash

        If ListView1.Items.Count = 0 Then Exit Sub

        If ListView1.CheckedItems.Count = 0 Then Exit Sub

        waitscreen = New Class_splash

        waitscreen.ShowWaitScreen("Please Wait ")

        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Checked = True Then
                commandsql = "update entry_deliveryman_assignment set status_deliveryman_assignment = '3' where nomor_sales_order = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text) & "'"
                execute_commandsql(commandsql, "update", "")

                proses = proses & " " & ListView1.Items(i).Text
            End If
        Next

        logging("reject for data process deliveryman assignment posting [" & proses & "]")
        refreshall()
        waitscreen.CloseWaitScreen()
        waitscreen = Nothing
    End Sub


End Class
