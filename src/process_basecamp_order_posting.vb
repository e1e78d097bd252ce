' Lists the rows of entry_basecamp_order whose status_basecamp_order is '0', 100 at a time,
' limited to one branch unless the branch code is "ADM". Checked rows can be set to status '1',
' '2' or '3' with an action_date. Load, the paging buttons and refreshall all build SQL text and
' pass it to execute_commandsql. Its "select" mode refills ListView1 and rebuilds
' select_nomor_all, and its "navigasi" mode runs the count query, stores jumlah_record and sets
' the paging label and buttons. The fields limit_awal, limit_akhir, jumlah_record and
' select_nomor_all are shared between calls, so a select followed by a navigasi must run before
' next1, last1 or yestoall1 can act on current values.
Imports MySql.Data.MySqlClient

Public Class process_basecamp_order_posting
    ''' <summary>
    ''' Row most recently added by the select loop in execute_commandsql; it is kept at class level
    ''' only for that loop.
    ''' </summary>
    Dim item As ListViewItem
    Dim button As Byte
    Dim button_foto As Byte
    Dim id As String
    Dim cek_valid As Boolean
    ''' <summary>
    ''' limit_awal is the zero-based offset of the first row shown and is the first LIMIT argument.
    ''' limit_akhir marks the end of the current window: offset plus interval, or the record count
    ''' once the window reaches the last rows.
    ''' </summary>
    Dim limit_awal As Integer = 0
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Set by the "count" and "navigasi" modes; next1 and last1 read it, so it holds the count from
    ''' the most recent navigation refresh.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size, used as the LIMIT row count; for example offset 200 reads rows 201 to 300.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' commandsql_umum is the unpaged select, and the paging code appends " limit offset,count" to
    ''' it. commandsql_umumqount is the matching count query with the same filter.
    ''' </summary>
    Dim commandsql_umum As String
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' Header currently carrying the "&gt; " or "&lt; " prefix; ColumnClick strips those two
    ''' characters before it marks another header.
    ''' </summary>
    Dim m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' OR chain of nomor conditions for the rows on the current page, rebuilt on each select;
    ''' yestoall1 uses it as its WHERE clause.
    ''' </summary>
    Dim select_nomor_all As String = ""
    ''' <summary>
    ''' Read from the status label Tag when the form instance is created; "ADM" lists every branch,
    ''' and any other code lists only nomor values that start with the code and a hyphen.
    ''' </summary>
    Dim kode_branc As String = Menu_Utama.ToolStripStatusLabel5.Tag

#Region " function "
    ''' <summary>
    ''' Returns False when cek_file_koneksi reports no file or the file content reads as "rusak";
    ''' otherwise it returns the result of connect_database1. The file is read again for each field.
    ''' </summary>
    Function konek_database() As Boolean

        If cek_file_koneksi("vndlnx.dll") = True Then

            If baca_file_koneksi("vndlnx.dll") = "rusak" Then

                konek_database = False

            Else

                ' Fields 1 to 4 of the pipe-separated file content are used as host, user,
                ' password and port. Field 0 is not read here.
                Dim server As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                Dim username As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                Dim password As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                Dim port As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)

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
    ''' Enables the four action buttons only while the list has rows; it is called after each
    ''' successful select.
    ''' </summary>
    Function entry_basecamp_order_Active_True() As Boolean
        If ListView1.Items.Count = 0 Then
            ' nonaktifkan
            yes1.Enabled = False
            yestoall1.Enabled = False
            reject.Enabled = False
            cancel1.Enabled = False
        Else
            ' aktifkan
            yes1.Enabled = True
            yestoall1.Enabled = True
            reject.Enabled = True
            cancel1.Enabled = True
        End If
        ToolStrip3.Enabled = True
    End Function
    ''' <summary>
    ''' Rebuilds the columns with widths taken as percentages of the current list width: four at 15
    ''' and four at 10, which add up to 100.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        Dim header_Listview As New ColumnHeader
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.CheckBoxes = True
        ' jika ingin menambah kolom dapat dengan cara :  ListView1.Columns.Add("nama kolom" , jumlah character  , posisi character)
        ' jika ingin menambah kolom dan mengatur otomatis lebar kolom tersebut berdasarkan persentase maka implementasikan dengan cara sebagai berikut
        ' ListView1.Columns.Add("nama kolom", pengaturan(presentasi widht kolom, posisi character))
        ' widht : 100 %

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
    ''' Pixel width for a percentage of ListView1's width, truncated by Int; for example width 900
    ''' at 15 gives 135.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        pengaturan = Int((ListView1.Width * persen) / 100)
    End Function
    ''' <summary>
    ''' Closes the shared conn, reconnects through konek_database and runs the SQL by jenis_query:
    ''' "select" fills the list, "count" and "navigasi" store the scalar, and any other value runs
    ''' the statement as a reader. Returns "done", the count text for "count", or "fail" when no
    ''' connection can be made.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String

        Dim i As Integer
        Dim message As String = ""
        Dim Reader As MySqlDataReader
        Dim kode_pan As String = ""

        conn.Close()

        If konek_database() = True Then

            conn.Open()

            Dim command As New MySql.Data.MySqlClient.MySqlCommand(commandsql, conn)
            Select Case jenis_query

                Case "select"

                    ' Clearing the list and the OR chain together keeps both matched to the page
                    ' being read.
                    ListView1.Items.Clear()
                    select_nomor_all = ""
                    Reader = command.ExecuteReader
                    Dim tgl As Date

                    i = 0

                    While Reader.Read

                        ' nomor goes into Tag and is the key that the update handlers and the
                        ' detail form use.
                        item = ListView1.Items.Add(Reader.GetString("no_order"))
                        ' The string is turned into a Date by Visual Basic's implicit conversion
                        ' before it is formatted as dd/MM/yyyy.
                        tgl = Reader.GetString("order_date")
                        item.SubItems.Add(Format(tgl, "dd/MM/yyyy"))
                        item.SubItems.Add(Reader.GetString("asm_code"))
                        item.SubItems.Add(Reader.GetString("tm_code"))
                        item.SubItems.Add(Reader.GetString("db_code"))
                        item.SubItems.Add(Reader.GetString("pd_code"))
                        item.SubItems.Add(Reader.GetString("twoinone_code"))
                        item.SubItems.Add(Reader.GetString("canvas_code"))
                        item.Tag = Reader.GetString("nomor")


                        ' Only the first row omits "or"; for rows A-1 and A-2 the result is "
                        ' nomor = 'A-1'  or nomor = 'A-2' ".
                        If i = 0 Then
                            select_nomor_all &= " nomor = '" & MySqlHelper.EscapeString(Reader.GetString("nomor")) & "' "
                        Else
                            select_nomor_all &= " or nomor = '" & MySqlHelper.EscapeString(Reader.GetString("nomor")) & "' "
                        End If

                        ' i matches the item index because the list was cleared first, so even
                        ' rows get light blue and odd rows get white.
                        If i Mod 2 = 0 Then
                            ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(i).BackColor = Color.White
                        End If

                        i += 1

                    End While
                    Reader.Close()
                    command.Dispose()

                    message = "done"

                Case "count"

                    jumlah_record = command.ExecuteScalar
                    ' Str adds a leading space for non-negative values, so 42 gives " 42".
                    message = Str(jumlah_record)
                    command.Dispose()

                Case "navigasi"

                    jumlah_record = command.ExecuteScalar

                    ' This branch is reached when the offset is at or past the record count, for
                    ' example after the last rows of a later page were posted. Next and last are
                    ' disabled, first and previous stay enabled while the offset is above 0, and
                    ' the label shows the count three times.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel4.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = limit_awal > 0
                        previous1.Enabled = limit_awal > 0
                        next1.Enabled = False
                        last1.Enabled = False

                    ElseIf jumlah_record <= interval Then

                        ToolStripLabel4.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False

                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then

                        ToolStripLabel4.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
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

                        ToolStripLabel4.Text = (limit_awal + 1) & " - " & limit_akhir & " dari " & jumlah_record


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

                    message = "done"

                Case Else

                    ' Update statements arrive here (the handlers pass "update"); the reader is
                    ' closed at once and nothing about affected rows is returned.
                    Reader = command.ExecuteReader
                    Reader.Close()
                    command.Dispose()
                    message = "done"

            End Select

            ' Both connections are closed after every call, so each later call reconnects from
            ' scratch.
            conn.Close()
            conn2.Close()

        Else

            message = "fail"

        End If

        execute_commandsql = message

    End Function


#End Region

#Region " form "


    ''' <summary>
    ''' Clears Tag and KeyPreview when the form closes.
    ''' </summary>
    Private Sub transaksi_entry_basecamp_order_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Tag = ""
        Me.KeyPreview = False
    End Sub

    ''' <summary>
    ''' F1, F2 and F3 leave the handler without doing anything.
    ''' </summary>
    Private Sub entry_basecamp_order_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.F1 Then
            Exit Sub

        ElseIf e.KeyCode = Keys.F2 Then
            Exit Sub

        ElseIf e.KeyCode = Keys.F3 Then
            Exit Sub

        End If

    End Sub

    Private Sub transaksi_entry_basecamp_order_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        ' Character 27 is Escape, which closes the form.
        If e.KeyChar = Chr(27) Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' A first pipe field of "0" in the menu item's Tag disables the four action buttons, and any
    ''' other value enables them. Load calls this last, so its choice wins there; refreshall does
    ''' not call it.
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem23.Tag, "|")(0) = "0" Then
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
    ''' Sets a fixed size, builds the columns, opens the first window, builds the branch-filtered
    ''' select, and loads the page. The count query is built and run only when that select returns
    ''' "done"; authorization and logging follow.
    ''' </summary>
    Private Sub entry_basecamp_order_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With Me
            .Height = 660
            .Width = 962

        End With
        button = 10

        DataGrid_datafield()

        limit_awal = 0
        limit_akhir = interval

        If kode_branc = "ADM" Then
            commandsql_umum = "select * from entry_basecamp_order where status_basecamp_order = '0' order by no_order,order_date asc"

        Else
            ' The branch code is escaped and matched as a prefix; code "JKT" matches "JKT-0001".
            ' Appending "" turns Nothing into an empty string.
            commandsql_umum = "select * from entry_basecamp_order where nomor like '" & MySqlHelper.EscapeString(kode_branc & "") & "-%' and status_basecamp_order = '0' order by no_order,order_date asc"
        End If


        Me.Tag = ""
        Me.KeyPreview = False

        ' MySQL LIMIT takes offset and row count, so the first page is "limit 0,100".
        Dim commandsql_umum_limited As String = commandsql_umum & " limit " & limit_awal & "," & interval

        If execute_commandsql(commandsql_umum_limited, "select", "") = "done" Then
            entry_basecamp_order_Active_True()
            If kode_branc = "ADM" Then
                ' The count query uses the same filter as the select, so the paging numbers match
                ' the listed rows.
                commandsql_umumqount = "select count(*) from entry_basecamp_order where status_basecamp_order = '0' order by no_order,order_date asc"
            Else
                commandsql_umumqount = "select count(*) from entry_basecamp_order where nomor like '" & MySqlHelper.EscapeString(kode_branc & "") & "-%' and status_basecamp_order = '0' order by no_order,order_date asc"
            End If

            execute_commandsql(commandsql_umumqount, "navigasi", "")

        Else

        End If
        ' Autorisasi User
        autorisasi_user()

        logging("Open form of process demokit order posting")
    End Sub

    ''' <summary>
    ''' Resets to offset 0; limit_akhir equals interval here, so it serves as the row count.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click

        limit_awal = 0
        limit_akhir = interval

        Dim commandsql_umum_limited As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir

        execute_commandsql(commandsql_umum_limited, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Sends one update per checked row, setting status '1' and action_date to today at midnight
    ''' (Now.Date), and collects the shown order numbers for the log. refreshall then reloads the
    ''' same offset. The result of each update is not checked.
    ''' </summary>
    Private Sub yes1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yes1.Click

        Dim commandsql_umum_limited As String
        Dim j As Integer
        Dim message As String = ""

        If ListView1.CheckedItems.Count = 0 Then

        Else

            Dim oform As New Class_splash

            oform.ShowWaitScreen("Please Wait ")

            For j = 0 To ListView1.Items.Count - 1

                If ListView1.Items(j).Checked Then

                    ' Appending "" turns a Nothing Tag into an empty string before CStr, and the
                    ' value is escaped.
                    commandsql_umum_limited = "update entry_basecamp_order set status_basecamp_order = '1', action_date = '" & toSQLDate(Now.Date) & "' where nomor = '" & MySqlHelper.EscapeString(CStr(ListView1.Items(j).Tag & "")) & "'"
                    execute_commandsql(commandsql_umum_limited, "update", "")

                    message &= " " & ListView1.Items(j).Text

                End If

            Next

            logging("approve yes for data process demokit order posting [" & message & "]")
            refreshall()
            oform.CloseWaitScreen()
            oform = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Builds "yyyy-MM-dd HH:mm:ss" by padding each part to two digits; month 3, day 5 and hour 9
    ''' become "03", "05" and "09". Callers pass Now.Date, so the time part is "00:00:00".
    ''' </summary>
    Function toSQLDate(ByVal dateInput) As Object

        Dim yearPart As String = Year(dateInput)
        Dim bulanPart As String
        Dim haripart As String
        Dim JAM As String
        Dim Menit As String
        Dim Detik As String

        bulanPart = Month(dateInput)
        haripart = Microsoft.VisualBasic.Day(dateInput)

        JAM = Hour(dateInput)
        Menit = Minute(dateInput)
        Detik = Second(dateInput)

        If Len(JAM) = 1 Then
            JAM = "0" & JAM
        ElseIf Len(JAM) = 0 Then
            JAM = "00"
        End If

        If Len(Menit) = 1 Then
            Menit = "0" & Menit
        ElseIf Len(Menit) = 0 Then
            Menit = "00"
        End If

        If Len(Detik) = 1 Then
            Detik = "0" & Detik
        ElseIf Len(Detik) = 0 Then
            Detik = "00"
        End If

        If Len(haripart) = 1 Then
            haripart = "0" & haripart
        ElseIf Len(haripart) = 0 Then
            haripart = "00"
        End If

        If Len(bulanPart) = 1 Then
            bulanPart = "0" & bulanPart
        ElseIf Len(bulanPart) = 0 Then
            bulanPart = "00"
        End If

        Dim result = yearPart & "-" & bulanPart & "-" & haripart & " " & JAM & ":" & Menit & ":" & Detik

        toSQLDate = result

    End Function
    ''' <summary>
    ''' Reloads the page at the current limit_awal and then refreshes paging. It returns False when
    ''' the select does not return "done" and True otherwise. Because the offset is kept, processing
    ''' the last rows of a later page can leave an empty page.
    ''' </summary>
    Function refreshall()

        Dim commandsql_umum_limited As String
        Dim message As String = ""

        conn.Close()
        ' Clear removes columns as well as items, so the columns must be rebuilt before the select
        ' adds rows.
        ListView1.Clear()
        DataGrid_datafield()

        If kode_branc = "ADM" Then
            commandsql_umum = "select * from entry_basecamp_order where status_basecamp_order = '0' order by no_order,order_date asc"
        Else
            commandsql_umum = "select * from entry_basecamp_order where nomor like '" & MySqlHelper.EscapeString(kode_branc & "") & "-%' and status_basecamp_order = '0' order by no_order,order_date asc"
        End If


        commandsql_umum_limited = commandsql_umum & " limit " & limit_awal & "," & interval

        If execute_commandsql(commandsql_umum_limited, "select", "") = "done" Then

        Else

            Return False

        End If
        entry_basecamp_order_Active_True()
        If kode_branc = "ADM" Then
            commandsql_umumqount = "select count(*)  from entry_basecamp_order where status_basecamp_order = '0' order by no_order,order_date asc"
        Else
            commandsql_umumqount = "select count(*) from entry_basecamp_order where nomor like '" & MySqlHelper.EscapeString(kode_branc & "") & "-%' and status_basecamp_order = '0' order by no_order,order_date asc"
        End If
        execute_commandsql(commandsql_umumqount, "navigasi", "")


        Return True

    End Function

    ''' <summary>
    ''' One update whose WHERE is select_nomor_all, so every row loaded on the current page is
    ''' approved, checked or not, and nothing beyond it. message stays empty, so the log line shows
    ''' empty brackets. When the chain is empty the update is skipped, but logging and the refresh
    ''' still run.
    ''' </summary>
    Private Sub yestoall1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yestoall1.Click

        Dim commandsql_umum_limited As String
        Dim message As String

        If ListView1.Items.Count = 0 Then

        Else

            message = ""
            Dim oform As New Class_splash

            oform.ShowWaitScreen("Please Wait ")

            If select_nomor_all <> "" Then

                commandsql_umum_limited = "update entry_basecamp_order set status_basecamp_order = '1', action_date = '" & toSQLDate(Now.Date) & "' where " & select_nomor_all
                execute_commandsql(commandsql_umum_limited, "update", "")

            End If

            logging("approve yes to all for data process demokit order posting [" & message & "]")
            refreshall()
            oform.CloseWaitScreen()
            oform = Nothing

        End If


    End Sub
    Private Sub keluar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Rounds the count down to a multiple of interval, stepping back one page when it divides
    ''' exactly: 250 gives 200 and 300 gives 200. A count of 100 or less gives 0.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click

        If jumlah_record - interval > 0 Then
            limit_awal = jumlah_record - (jumlah_record Mod interval)
            If limit_awal = jumlah_record Then
                limit_awal = jumlah_record - interval
            End If
        Else
            limit_awal = 0
        End If

        ' limit_akhir becomes the LIMIT row count here, so 250 records give "limit 200,250", which
        ' returns the remaining 50 rows.
        limit_akhir = jumlah_record

        Dim commandsql_umum_limited As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir

        execute_commandsql(commandsql_umum_limited, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Steps back one interval without going below 0; offset 200 becomes 100 with the window ending
    ''' at 200.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click

        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If

        Dim commandsql_umum_limited As String = commandsql_umum & " limit " & limit_awal & "," & interval

        execute_commandsql(commandsql_umum_limited, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' When a full further window fits, the window shifts by interval: end 100 becomes 200 and
    ''' offset becomes 100. Otherwise the end becomes the count, and the offset advances only while
    ''' it stays below the count, so 250 records at offset 100 give offset 200. The result depends
    ''' on the jumlah_record stored by the last navigasi.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click

        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            If limit_awal + interval < jumlah_record Then limit_awal = limit_awal + interval
        End If

        Dim commandsql_umum_limited As String = commandsql_umum & " limit " & limit_awal & "," & interval

        execute_commandsql(commandsql_umum_limited, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")


    End Sub


    ''' <summary>
    ''' Clicking the sorted column again flips its direction, and any other column starts ascending.
    ''' The direction is stored in the header text as a "&gt; " or "&lt; " prefix. ListViewComparer
    ''' gets the column index and the order.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick

        Dim newSortingColumn As ColumnHeader = ListView1.Columns(e.Column)
        Dim sort_order As SortOrder

        If m_SortingColumn Is Nothing Then
            sort_order = SortOrder.Ascending
        Else
            If newSortingColumn.Equals(m_SortingColumn) Then
                ' A "> " prefix means the column is now ascending, so this click sorts it
                ' descending.
                If (m_SortingColumn.Text.StartsWith("> ")) Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                sort_order = SortOrder.Ascending
            End If
            ' Remove arrow from previous sorted header
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If

        m_SortingColumn = newSortingColumn
        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        ListView1.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)
        ListView1.Sort()

        ListView1.BackColor = Color.White
        Dim i As Integer

        ' The sort changes row positions, so the alternating colours are reapplied by the new
        ' index.
        For i = 0 To ListView1.Items.Count - 1

            If i Mod 2 = 0 Then
                ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items(i).BackColor = Color.White
            End If
        Next

    End Sub
    ''' <summary>
    ''' Rebuilding on resize keeps the percentage widths; the new headers carry no sort prefix.
    ''' </summary>
    Private Sub transaksi_entry_basecamp_order_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Same flow as yes1, but checked rows get status '2'.
    ''' </summary>
    Private Sub reject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reject.Click

        Dim commandsql_umum_limited As String
        Dim j As Integer
        Dim message As String = ""

        If ListView1.CheckedItems.Count = 0 Then

        Else

            Dim oform As New Class_splash

            oform.ShowWaitScreen("Please Wait ")

            For j = 0 To ListView1.Items.Count - 1

                If ListView1.Items(j).Checked Then

                    commandsql_umum_limited = "update entry_basecamp_order set status_basecamp_order = '2', action_date = '" & toSQLDate(Now.Date) & "' where nomor = '" & MySqlHelper.EscapeString(CStr(ListView1.Items(j).Tag & "")) & "'"
                    execute_commandsql(commandsql_umum_limited, "update", "")

                    message &= " " & ListView1.Items(j).Text

                End If

            Next

            logging("reject for data process demokit order posting [" & message & "]")
            refreshall()
            oform.CloseWaitScreen()
            oform = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Same flow as yes1, but checked rows get status '3'.
    ''' </summary>
    Private Sub cancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancel1.Click
        Dim commandsql_umum_limited As String
        Dim j As Integer
        Dim message As String = ""

        If ListView1.CheckedItems.Count = 0 Then

        Else

            Dim oform As New Class_splash

            oform.ShowWaitScreen("Please Wait ")

            For j = 0 To ListView1.Items.Count - 1

                If ListView1.Items(j).Checked Then

                    commandsql_umum_limited = "update entry_basecamp_order set status_basecamp_order = '3', action_date = '" & toSQLDate(Now.Date) & "' where nomor = '" & MySqlHelper.EscapeString(CStr(ListView1.Items(j).Tag & "")) & "'"
                    execute_commandsql(commandsql_umum_limited, "update", "")

                    message &= " " & ListView1.Items(j).Text

                End If

            Next

            logging("cancel for data process demokit order posting [" & message & "]")
            refreshall()
            oform.CloseWaitScreen()
            oform = Nothing

        End If
    End Sub


#End Region

    ''' <summary>
    ''' Opens the detail form modally with Tag "edit|" plus the nomor of the first selected row
    ''' (highlighted, not checked). It does nothing when the list is empty or no row is selected,
    ''' and the list is not reloaded afterwards.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        If ListView1.Items.Count = 0 Then

        Else

            If ListView1.SelectedItems.Count = 0 Then
                Exit Sub

            End If

            entry_basecamp_order_detail.Tag = "edit" & "|" & ListView1.SelectedItems(0).Tag

            conn.Close()
            entry_basecamp_order_detail.ShowDialog()
            conn.Close()


        End If


    End Sub
End Class
