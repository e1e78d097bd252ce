' Lists demo-kit orders whose status_demokit_order is '0' in a checkbox ListView, up to 100 rows
' per page, and lets the user set the checked rows, or every listed row, to status '1', '2' or '3'
' with action_date stamped. Load and refreshall build the branch-filtered select and count queries
' into commandsql_umum and commandsql_umumqount. The paging buttons move limit_awal and
' limit_akhir, then call execute_commandsql twice: once with "select" to refill the list and once
' with "navigasi" to recount and set the page label and buttons. execute_commandsql reconnects on
' every call and also rebuilds select_nomor_all, which approve-all depends on.
Imports MySql.Data.MySqlClient

Public Class process_demokit_order_posting
    ''' <summary>
    ''' Scratch row reference, set for each record added by the select branch of execute_commandsql.
    ''' </summary>
    Dim item As ListViewItem
    Dim button As Byte
    Dim button_foto As Byte
    Dim id As String
    Dim cek_valid As Boolean
    ''' <summary>
    ''' Zero-based offset of the first row on the current page; every select uses it as the LIMIT
    ''' offset.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' End of the current page as the navigation label counts it, for example 200 while rows 101 to
    ''' 200 are shown.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total from the last count or navigasi query; next1 and last1 read it, so it is stale until a
    ''' navigasi call has run.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size. It is the LIMIT row count for load, previous, next and refresh, and the step for
    ''' paging.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Rebuilt by Load and refreshall; the paging handlers append their own LIMIT clause to it, so
    ''' it must be set before any of them run.
    ''' </summary>
    Dim commandsql_umum As String
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' Header currently carrying the "&gt; " or "&lt; " prefix. ColumnClick strips two characters
    ''' from it, so whenever it is not Nothing its text must still start with one of these prefixes.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' OR-joined nomor conditions for the rows now listed, rebuilt by every select; it stays empty
    ''' when the page has no rows.
    ''' </summary>
    Dim select_nomor_all As String = ""
    ''' <summary>
    ''' Read once when the form instance is created. "ADM" sees every branch; any other code filters
    ''' nomor by the prefix "code-".
    ''' </summary>
    Dim kode_branc As String = Menu_Utama.ToolStripStatusLabel5.Tag

    ''' <summary>
    ''' Escapes a value for use inside the single-quoted literals of the built SQL. Appending ""
    ''' guarantees a String even when CStr yields Nothing.
    ''' </summary>
    Private Function escape_sql(ByVal nilai As Object) As String
        Return MySqlHelper.EscapeString(CStr(nilai) & "")
    End Function

    ''' <summary>
    ''' Succeeds only if the connection file exists, does not read back as "rusak", and
    ''' connect_database1 accepts fields 1 to 4 of its pipe-split content (server, username,
    ''' password, port). Field 0 is not used, and the file is read once per field.
    ''' </summary>
    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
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
    ''' Enables the four action buttons only when the list has rows and re-enables ToolStrip3. On
    ''' Load, autorisasi_user runs afterwards and can override the button states.
    ''' </summary>
    Public Function entry_demokit_order_Active_True() As Boolean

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
    ''' Rebuilds all columns with widths taken from the list's current width: four at 15% and four
    ''' at 10%, which adds up to the full width. Load, refreshall and every resize call it.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        Dim ColHeader As New ColumnHeader
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.CheckBoxes = True
        ListView1.Columns.Add("No Order", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Order Date", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("ASM Code", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("TM Code", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("DB Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("PD Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Twoinone Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Canvas Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Converts a percentage of the list width to pixels, truncated. For example, 15 of 900 gives
    ''' 135, and 10 of 905 gives 90.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function


    ''' <summary>
    ''' Single path to the database. jenis_query picks the branch: "select" fills the list, "count"
    ''' returns the total as text, "navigasi" sets the paging controls, and anything else only
    ''' executes. Returns "done", the count text, or "fail" when konek_database fails.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim pesan As String = ""
        Dim status_hasil As String = ""
        Dim read As MySqlDataReader
        ' Closing first lets Open succeed even if an earlier call left the shared connection open.
        conn.Close()
        If konek_database() Then
            conn.Open()
            Dim command As New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ' List and nomor clause are reset so they describe only the page about to be
                    ' read.
                    ListView1.Items.Clear()
                    select_nomor_all = ""
                    read = command.ExecuteReader
                    Dim i As Integer = 0
                    While read.Read
                        item = ListView1.Items.Add(read.GetString("no_order"))
                        ' order_date is read as text and converted to Date implicitly, then shown
                        ' as dd/MM/yyyy.
                        Dim tgl As Date = read.GetString("order_date")
                        item.SubItems.Add(Format(tgl, "dd/MM/yyyy"))
                        item.SubItems.Add(read.GetString("asm_code"))
                        item.SubItems.Add(read.GetString("tm_code"))
                        item.SubItems.Add(read.GetString("db_code"))
                        item.SubItems.Add(read.GetString("pd_code"))
                        item.SubItems.Add(read.GetString("twoinone_code"))
                        item.SubItems.Add(read.GetString("canvas_code"))
                        ' Tag keeps nomor, the key every status update targets, while the visible
                        ' text is no_order.
                        item.Tag = read.GetString("nomor")
                        ' Only the first row omits "or". Two rows A-1 and A-2 give " nomor = 'A-1'
                        ' or nomor = 'A-2' ".
                        If i = 0 Then
                            select_nomor_all = select_nomor_all & " nomor = '" & escape_sql(read.GetString("nomor")) & "' "
                        Else
                            select_nomor_all = select_nomor_all & " or nomor = '" & escape_sql(read.GetString("nomor")) & "' "
                        End If

                        ' Row i is item i because the list was cleared above, so even positions
                        ' get the blue stripe.
                        If i Mod 2 = 0 Then
                            ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(i).BackColor = Color.White
                        End If
                        i = i + 1
                    End While
                    read.Close()
                    command.Dispose()
                    status_hasil = "done"
                Case "count"
                    jumlah_record = command.ExecuteScalar
                    ' Str puts a leading space before non-negative numbers; 42 comes back as "
                    ' 42".
                    status_hasil = Str(jumlah_record)
                    command.Dispose()
                Case "navigasi"
                    jumlah_record = command.ExecuteScalar
                    ' Offset lies at or past the total, for example when rows left status '0'
                    ' after paging forward. The label then shows the total on both sides, and only
                    ' first and previous can be enabled.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel4.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = (limit_awal > 0)
                        previous1.Enabled = (limit_awal > 0)
                        next1.Enabled = False
                        last1.Enabled = False
                    Else
                        ' Everything fits on one page. With 60 rows and offset 0 the label reads
                        ' "1 - 60 dari 60", and all four buttons are off.
                        If jumlah_record <= interval Then
                            ToolStripLabel4.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = False
                            last1.Enabled = False
                        Else
                            ' Last page. With 250 rows, offset 200 and limit_akhir 250, the label
                            ' reads "201 - 250 dari 250", first and previous are on, and next and
                            ' last are off.
                            If jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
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
                            Else
                                ' Middle page. With 250 rows, offset 100 and limit_akhir 200, the
                                ' label reads "101 - 200 dari 250", and all four buttons are on.
                                If jumlah_record > limit_akhir Then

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
                            End If
                        End If
                    End If
                    command.Dispose()
                    status_hasil = "done"
                Case Else
                    read = command.ExecuteReader
                    read.Close()
                    command.Dispose()
                    status_hasil = "done"
            End Select
            ' Both shared connections are closed after every branch, so each call starts from a
            ' closed state.
            conn.Close()
            conn2.Close()
        Else
            status_hasil = "fail"
        End If
        Return status_hasil
    End Function
    ''' <summary>
    ''' Resets the Tag and key preview set on Load, so a reopened form starts in the same state.
    ''' </summary>
    Private Sub transaksi_entry_demokit_order_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Tag = ""
        Me.KeyPreview = False
    End Sub

    ''' <summary>
    ''' F1, F2 and F3 are accepted but do nothing. With KeyPreview False, this event fires only when
    ''' the form itself has focus.
    ''' </summary>
    Private Sub entry_demokit_order_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            Exit Sub
        End If
        If e.KeyCode = Keys.F2 Then
            Exit Sub
        End If

        If e.KeyCode = Keys.F3 Then
        End If
    End Sub

    ''' <summary>
    ''' Chr(Keys.Escape) is character 27, so pressing Escape closes the form.
    ''' </summary>
    Private Sub transaksi_entry_demokit_order_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' A first pipe field of "0" in the main menu item's Tag disables the four action buttons. Any
    ''' other value enables them, even when the list is empty.
    ''' </summary>
    Public Function autorisasi_user() As Boolean

        Dim split_tag As String = Split(Menu_Utama.ButtonItem23.Tag, "|")(0)
        If split_tag = "0" Then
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
    ''' Order matters: columns first, then the first-page offsets, the query text, the page load,
    ''' and the count for the navigation bar. The count runs only if the select returned "done";
    ''' permissions are applied last.
    ''' </summary>
    Private Sub entry_demokit_order_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim commandsql_limit As String
        Me.Height = 660
        Me.Width = 962


        button = 10
        DataGrid_datafield()

        limit_awal = 0
        limit_akhir = interval

        ' Non-ADM branches see only orders whose nomor starts with their code followed by a
        ' hyphen.
        If kode_branc = "ADM" Then
            commandsql_umum = "select * from entry_demokit_order where status_demokit_order = '0' order by no_order,order_date asc"
        Else
            commandsql_umum = "select * from entry_demokit_order where nomor like '" & escape_sql(kode_branc) & "-%' and status_demokit_order = '0' order by no_order,order_date asc"
        End If

        Me.Tag = ""
        Me.KeyPreview = False

        ' MySQL LIMIT offset,count; the first page becomes "limit 0,100".
        commandsql_limit = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql_limit, "select", "") = "done" Then
            entry_demokit_order_Active_True()
            If kode_branc = "ADM" Then
                commandsql_umumqount = "select count(*) from entry_demokit_order where status_demokit_order = '0' order by no_order,order_date asc"
            Else
                commandsql_umumqount = "select count(*) from entry_demokit_order where nomor like '" & escape_sql(kode_branc) & "-%' and status_demokit_order = '0' order by no_order,order_date asc"
            End If


            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
        End If

        autorisasi_user()
        logging("Open form of process demokit order posting")
    End Sub

    ''' <summary>
    ''' Returns to offset 0. Here limit_akhir is the LIMIT row count, which equals interval at this
    ''' point.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        Dim commandsql_limit As String
        limit_awal = 0
        limit_akhir = interval
        commandsql_limit = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql_limit, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Sets status '1' on each checked row, one connection per row, keyed by the nomor in Tag. Only
    ''' rows whose update returned "done" go into the log. refreshall then reloads the page at the
    ''' same offset.
    ''' </summary>
    Private Sub yes1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yes1.Click
        Dim commandsql_update As String
        Dim pesan_posting As String = ""
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        End If
        Dim splashx As New Class_splash
        splashx.ShowWaitScreen("Please Wait ")
        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Checked Then
                ' Now.Date has no time part, so action_date is always stored at 00:00:00.
                commandsql_update = "update entry_demokit_order set status_demokit_order = '1', action_date = '" & toSQLDate(Now.Date) & "' where nomor = '" & escape_sql(ListView1.Items(i).Tag) & "'"
                If execute_commandsql(commandsql_update, "update", "") = "done" Then
                    pesan_posting = pesan_posting & " " & ListView1.Items(i).Text
                End If
            End If
        Next
        logging("approve yes for data process demokit order posting [" & pesan_posting & "]")
        refreshall()
        splashx.CloseWaitScreen()
        splashx = Nothing
    End Sub

    ''' <summary>
    ''' Builds a "yyyy-MM-dd HH:mm:ss" text by zero-padding each one-digit part: month 3 becomes
    ''' "03" and hour 9 becomes "09". The year is used as it is.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput As Object)
        Dim year As String = CStr(Microsoft.VisualBasic.Year(CDate(dateInput)))
        Dim monthTemp As String = CStr(Microsoft.VisualBasic.Month(CDate(dateInput)))
        Dim dayTemp As String = CStr(Microsoft.VisualBasic.Day(CDate(dateInput)))
        Dim hourTemp As String = CStr(Microsoft.VisualBasic.Hour(CDate(dateInput)))
        Dim minuteTemp As String = CStr(Microsoft.VisualBasic.Minute(CDate(dateInput)))
        Dim secondTemp As String = CStr(Microsoft.VisualBasic.Second(CDate(dateInput)))
        If Len(hourTemp) = 1 Then
            hourTemp = "0" + hourTemp
        ElseIf Len(hourTemp) = 0 Then
            hourTemp = "00"
        End If
        If Len(minuteTemp) = 1 Then
            minuteTemp = "0" + minuteTemp
        ElseIf Len(minuteTemp) = 0 Then
            minuteTemp = "00"
        End If
        If Len(secondTemp) = 1 Then
            secondTemp = "0" + secondTemp
        ElseIf Len(secondTemp) = 0 Then
            secondTemp = "00"
        End If

        If Len(dayTemp) = 1 Then
            dayTemp = "0" + dayTemp
        ElseIf Len(dayTemp) = 0 Then
            dayTemp = "00"
        End If

        If Len(monthTemp) = 1 Then
            monthTemp = "0" + monthTemp
        ElseIf Len(monthTemp) = 0 Then
            monthTemp = "00"
        End If
        Dim SQLString = year & "-" & monthTemp & "-" & dayTemp & " " & hourTemp & ":" & minuteTemp & ":" & secondTemp
        toSQLDate = SQLString
    End Function

    ''' <summary>
    ''' Rebuilds the list and queries at the current offset (limit_awal is kept), then recounts for
    ''' the navigation bar. It returns False without recounting if the select fails.
    ''' </summary>
    Public Function refreshall()
        Dim commandsql_limit As String
        Dim pesan_refresh As String = ""
        conn.Close()
        ' Clear removes columns as well as items, which is why DataGrid_datafield runs right after
        ' it.
        ListView1.Clear()
        DataGrid_datafield()

        If kode_branc = "ADM" Then
            commandsql_umum = "select * from entry_demokit_order where status_demokit_order = '0' order by no_order,order_date asc"
        Else
            commandsql_umum = "select * from entry_demokit_order where nomor like '" & escape_sql(kode_branc) & "-%' and status_demokit_order = '0' order by no_order,order_date asc"
        End If
        commandsql_limit = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql_limit, "select", "") = "done" Then
        Else
            Return False
        End If


        entry_demokit_order_Active_True()
        If kode_branc = "ADM" Then
            commandsql_umumqount = "select count(*)  from entry_demokit_order where status_demokit_order = '0' order by no_order,order_date asc"
        Else
            commandsql_umumqount = "select count(*)  from entry_demokit_order where nomor like '" & escape_sql(kode_branc) & "-%' and status_demokit_order = '0' order by no_order,order_date asc"
        End If
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        Return True
    End Function

    ''' <summary>
    ''' Approves only the rows on the current page, at most interval of them, in a single UPDATE. It
    ''' refreshes first so select_nomor_all and the logged texts match what is listed at that
    ''' moment, and it refreshes again after the update.
    ''' </summary>
    Private Sub yestoall1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yestoall1.Click
        Dim commandsql_update As String
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        Dim pesan_posting As String = ""
        Dim splashx As New Class_splash
        splashx.ShowWaitScreen("Please Wait ")

        refreshall()

        ' An empty clause means no rows were listed after the refresh, so no UPDATE is sent and
        ' the log entry is empty.
        If select_nomor_all <> "" Then
            commandsql_update = "update entry_demokit_order set status_demokit_order = '1', action_date = '" & Me.toSQLDate(Now.Date) & "' where " & select_nomor_all
            If execute_commandsql(commandsql_update, "update", "") = "done" Then
                For i = 0 To ListView1.Items.Count - 1
                    pesan_posting = pesan_posting & " " & ListView1.Items(i).Text
                Next
            End If
        End If

        logging("approve yes to all for data process demokit order posting [" & pesan_posting & "]")
        refreshall()
        splashx.CloseWaitScreen()
        splashx = Nothing
    End Sub

    Private Sub keluar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        Dim commandsql_limit As String
        ' Jumps to the last page. With 250 rows limit_awal becomes 200, and with 200 rows it becomes 100.
        If jumlah_record - interval > 0 Then
            limit_awal = ((jumlah_record - 1) \ interval) * interval
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        commandsql_limit = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql_limit, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps back one page and clamps at 0. Offset 100 becomes 0, with limit_akhir 100; offset 0
    ''' stays 0.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        Dim commandsql_limit As String
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        commandsql_limit = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql_limit, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' A full step when a whole page remains: with 350 rows, 0..100 becomes 100..200. Otherwise it
    ''' moves to the tail: with 250 rows, 100..200 becomes 200..250.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        Dim commandsql_limit As String
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If

        commandsql_limit = commandsql_umum & " limit " & limit_awal & "," & interval

        execute_commandsql(commandsql_limit, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Sorts by the clicked column. Clicking the same header again while it shows "&gt; " sorts
    ''' descending; any other click sorts ascending. The row stripes are repainted afterwards
    ''' because they follow position.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        Dim new_sorting_column As ColumnHeader = ListView1.Columns(e.Column)

        Dim sort_order As System.Windows.Forms.SortOrder

        If m_SortingColumn Is Nothing Then

            sort_order = SortOrder.Ascending
        Else
            If new_sorting_column.Equals(m_SortingColumn) Then

                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                sort_order = SortOrder.Ascending
            End If
            ' Strips the old two-character prefix before the marker moves, so only one header
            ' carries it.
            m_SortingColumn.Text = _
                    m_SortingColumn.Text.Substring(2)
        End If

        m_SortingColumn = new_sorting_column



        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If
        ListView1.ListViewItemSorter = _
                New ListViewComparer(e.Column, sort_order)
        ListView1.Sort()
        ListView1.BackColor = Color.White
        ' After Sort, item order has changed, so stripes are reassigned by the new index.
        For i = 0 To ListView1.Items.Count - 1
            If i Mod 2 = 0 Then
                ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items(i).BackColor = Color.White
            End If
        Next
    End Sub

    ''' <summary>
    ''' Recomputes column widths whenever the form is resized, by rebuilding every column.
    ''' </summary>
    Private Sub transaksi_entry_demokit_order_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Sets status '2' on each checked row. Unlike yes1, every checked row is logged whatever the
    ''' update returned.
    ''' </summary>
    Private Sub reject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reject.Click
        Dim commandsql_update As String
        Dim pesan_posting As String = ""
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        End If
        Dim splashx As New Class_splash
        splashx.ShowWaitScreen("Please Wait ")
        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Checked Then
                commandsql_update = "update entry_demokit_order set status_demokit_order = '2', action_date = '" & toSQLDate(Now.Date) & "' where nomor = '" & escape_sql(ListView1.Items(i).Tag) & "'"
                execute_commandsql(commandsql_update, "update", "")
                pesan_posting = pesan_posting & " " & ListView1.Items(i).Text
            End If
        Next
        logging("reject for data process demokit order posting [" & pesan_posting & "]")
        refreshall()
        splashx.CloseWaitScreen()
        splashx = Nothing
    End Sub

    ''' <summary>
    ''' Sets status '3' on each checked row, with the same logging and reload as reject.
    ''' </summary>
    Private Sub cancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancel1.Click
        Dim commandsql_update As String
        Dim pesan_posting As String = ""
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        End If
        Dim splashx As New Class_splash
        splashx.ShowWaitScreen("Please Wait ")
        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Checked Then
                commandsql_update = "update entry_demokit_order set status_demokit_order = '3', action_date = '" & toSQLDate(Now.Date) & "' where nomor = '" & escape_sql(ListView1.Items(i).Tag) & "'"
                execute_commandsql(commandsql_update, "update", "")
                pesan_posting = pesan_posting & " " & ListView1.Items(i).Text
            End If
        Next
        logging("cancel for data process demokit order posting [" & pesan_posting & "]")
        refreshall()
        splashx.CloseWaitScreen()
        splashx = Nothing
    End Sub

    ''' <summary>
    ''' Opens the detail form modally with Tag "edit|" followed by the nomor of the first selected
    ''' row. It does nothing when the list is empty or nothing is selected, and the shared
    ''' connection is closed both before the dialog opens and after it returns.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If ListView1.Items.Count = 0 Then
        Else
            If ListView1.SelectedItems.Count = 0 Then
                Exit Sub
            End If

            entry_demokit_order_detail.Tag = "edit|" & ListView1.SelectedItems(0).Tag
            conn.Close()
            entry_demokit_order_detail.ShowDialog()
            conn.Close()

        End If
    End Sub
End Class
