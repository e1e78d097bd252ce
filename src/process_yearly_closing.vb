' Shows the yearly receivable closing records stored in table piutang, 100 rows per page, and lets
' the user record a closing for the previous year. Load builds the list columns, stores a
' branch-filtered select in commandsql_umum and a matching count in commandsql_umumqount, then
' runs both through execute_commandsql. The "select" mode fills the page and the "navigasi" mode
' sets the range label and the paging buttons. The navigation handlers move limit_awal and
' limit_akhir and rerun that same pair, so the count must follow each select for next1 and last1
' to see a current jumlah_record. yes1 sums the open billing balances for a branch, inserts one
' piutang row and reloads through refreshall.
Imports MySql.Data.MySqlClient
Imports CrystalDecisions.CrystalReports.Engine

Public Class process_yearly_closing

    Dim item As ListViewItem
    Dim button As Byte
    Dim button_foto As Byte
    Dim id As String
    Dim cek_valid As Boolean
    ''' <summary>
    ''' Zero-based offset of the first row on the current page; it becomes the first LIMIT argument.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' End position of the current page, compared with jumlah_record by the navigasi mode; Load
    ''' resets it to interval.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total row count from the last count or navigasi query; next1 and last1 read it.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size, used as the LIMIT row count.
    ''' </summary>
    Dim interval As Integer = 100
    Dim commandsql_umum As String
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' The header that currently carries the "&gt; " or "&lt; " sort marker in its text.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader
    Dim select_nomor_all As String = ""
    ''' <summary>
    ''' Read once when the form is created; yes1 may overwrite it with the branch picked by an ADM
    ''' user.
    ''' </summary>
    Dim kode_branc As String = Menu_Utama.ToolStripStatusLabel5.Tag
    ''' <summary>
    ''' Reads the connection file and splits it on "|", taking server, user, password and port from
    ''' fields 1 to 4. Returns False when the file is missing, when the reader returns "rusak", or
    ''' when connect_database1 fails.
    ''' </summary>
    Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            Dim password As String
            Dim username As String
            Dim port As String
            Dim server As String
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


    Function piutang_Active_True() As Boolean

        ' yes1 and cancel1 are enabled only when the list holds rows, while ToolStrip3 is enabled
        ' in either case.
        If ListView1.Items.Count = 0 Then
            yes1.Enabled = False
            cancel1.Enabled = False
        Else
            yes1.Enabled = True
            cancel1.Enabled = True
        End If
        ToolStrip3.Enabled = True
    End Function

    ''' <summary>
    ''' Rebuilds the four columns with width shares 25, 25, 20 and 30 percent of the list width.
    ''' Clearing the headers also drops any sort marker text.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        Dim kolom_baru1 As New ColumnHeader()
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("Branch", pengaturan(25), HorizontalAlignment.Left)
        ListView1.Columns.Add("Date Execute", pengaturan(25), HorizontalAlignment.Left)
        ListView1.Columns.Add("Year", pengaturan(20), HorizontalAlignment.Left)
        ListView1.Columns.Add("Piutang", pengaturan(30), HorizontalAlignment.Right)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    Function pengaturan(ByVal persen As Integer) As Integer

        ' Int truncates the product: at width 801, 25 percent is 200.25, so the column gets 200.
        Return Int(ListView1.Width * persen / 100)

    End Function


    ''' <summary>
    ''' Closes conn, reconnects through konek_database and opens it before each run. Returns "done",
    ''' the count text, or "fail" when no connection could be made.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim hasil_query As String = ""
        Dim myCommand As MySqlCommand
        Dim myReader As MySqlDataReader

        execute_commandsql = ""
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            myCommand = New MySqlCommand(commandsql, conn)
            Select Case jenis_query

                Case "select"
                    ' The page replaces the old rows, and the columns built by DataGrid_datafield
                    ' must already exist because the subitems fill the branch, date, year and
                    ' amount columns in that order.
                    ListView1.Items.Clear()
                    Dim a As Integer
                    select_nomor_all = ""
                    myReader = myCommand.ExecuteReader
                    a = 0
                    While myReader.Read
                        item = ListView1.Items.Add(myReader.GetString("cabang"))
                        Dim z As Date = CDate(myReader.GetString("tanggal"))
                        item.SubItems.Add(Format(z, "dd/MM/yyyy"))
                        item.SubItems.Add(myReader.GetString("akhir_tahun"))
                        item.SubItems.Add(format_currency(myReader.GetString("total_piutang")))
                        ' The row keeps its nomor key in Tag, apart from the displayed text.
                        item.Tag = myReader.GetString("nomor")
                        ListView1.Items(a).Tag = myReader.GetString("nomor")
                        ' Shades even-indexed rows light blue and odd ones white, by load order.
                        If a Mod 2 = 0 Then
                            ListView1.Items(a).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(a).BackColor = Color.White
                        End If
                        a += 1
                    End While
                    myReader.Close()
                    myCommand.Dispose()
                    hasil_query = "done"
                Case "count"
                    ' Str gives a leading space for a non-negative count, so 42 returns " 42".
                    jumlah_record = myCommand.ExecuteScalar
                    hasil_query = Str(jumlah_record)
                    myCommand.Dispose()
                ' Counts the rows, then writes "from - to dari total" and enables buttons from the
                ' limits. With 250 rows on the first page (offset 0, end 100) the last branch
                ' applies: "1 - 100 dari 250", with first and previous off and next and last on.
                Case "navigasi"
                    jumlah_record = myCommand.ExecuteScalar
                    ' Reached when no rows lie beyond the offset; with 0 rows the label reads "0 -
                    ' 0 dari 0" and all four buttons are off.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel4.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record <= interval Then

                        ' The whole result fits on one page; 50 rows give "1 - 50 dari 50" with no
                        ' paging.
                        ToolStripLabel4.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
                        ' The total ends inside this page. With 250 rows at offset 200 and end
                        ' 250, the label is "201 - 250 dari 250", first and previous are on, and
                        ' next and last are off.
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
                        ' More rows follow this page. With 250 rows at offset 100 and end 200, the
                        ' label is "101 - 200 dari 250" and all four buttons are on.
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
                    myCommand.Dispose()
                    hasil_query = "done"
                Case Else 'update insert delete
                    ' Statements without a result set run through a reader that is closed at once.
                    myReader = myCommand.ExecuteReader
                    myReader.Close()
                    myCommand.Dispose()
                    hasil_query = "done"
            End Select
            conn.Close()
            conn2.Close()
        Else
            hasil_query = "fail"
        End If
        Return (hasil_query)
    End Function


    Private Sub transaksi_piutang_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Restores the same Tag and KeyPreview values that Load sets.
        Me.Tag = ""
        KeyPreview = False

    End Sub


    Private Sub piutang_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.F1 Then

        ElseIf e.KeyCode = Keys.F2 Then

        ElseIf e.KeyCode = Keys.F3 Then

        End If
    End Sub


    Private Sub transaksi_piutang_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Character code 27 is Esc, which closes the form like cancel1.
        If Asc(e.KeyChar) = 27 Then Me.Close()
    End Sub

    Function autorisasi_user() As Boolean

        ' A "0" in the first "|" field of the menu item's Tag disables yes1 and cancel1. Load
        ' calls this after piutang_Active_True, so the permission overrides the row-count rule.
        If Split(Menu_Utama.ButtonItem96.Tag, "|")(0) = "0" Then
            yes1.Enabled = False
            cancel1.Enabled = False
        Else
            yes1.Enabled = True
            cancel1.Enabled = True
        End If

    End Function

    Private Sub piutang_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim commandsql_umum_limit As String
        With Me
            .Height = 660
            .Width = 962
        End With
        button = 10

        DataGrid_datafield()

        ' The year shown is one less than the current clock year, the same year yes1 closes.
        Label1.Text = "Execute Yearly Closing [Data to be processed is the data in the previous year under the date of 31 December " & Year(Now) - 1 & "] ?"

        limit_awal = 0
        limit_akhir = interval

        ' An ADM user sees every row; others see only rows whose nomor starts with "branch-", with
        ' the branch code escaped before it goes into the LIKE pattern.
        If kode_branc = "ADM" Then
            commandsql_umum = "select  * from piutang order by akhir_tahun asc"
        Else
            commandsql_umum = "select  * from piutang where nomor like '" & MySqlHelper.EscapeString(kode_branc) & "-%' order by akhir_tahun asc"
        End If

        Me.Tag = ""
        KeyPreview = False

        ' Offset 0 and count interval load the first 100 rows.
        commandsql_umum_limit = commandsql_umum & " limit " & limit_awal & "," & interval
        ' The count query is built and run only when the select returned "done"; on "fail" the
        ' paging controls keep their earlier state.
        If execute_commandsql(commandsql_umum_limit, "select", "") = "done" Then
            piutang_Active_True()
            If kode_branc = "ADM" Then
                commandsql_umumqount = "select count(*) from piutang  order by akhir_tahun asc"
            Else
                commandsql_umumqount = "select count(*) from piutang where nomor like '" & MySqlHelper.EscapeString(kode_branc) & "-%' order by akhir_tahun asc"
            End If

            execute_commandsql(commandsql_umumqount, "navigasi", "")
        End If
        autorisasi_user()
        Call logging("Open form of process yearly closing")
    End Sub
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        ' Here limit_akhir serves as the LIMIT row count, and it equals interval.
        Dim commandsql_umum_limit As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql_umum_limit, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub yes1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yes1.Click
        Dim cek1 As Boolean = False
        Dim nomor_piutang As String = ""
        Dim total_piutang As String = ""
        Dim queryc As String
        ' An ADM user picks the branch in a dialog. An empty value means no choice was made and
        ' nothing is recorded; the value is cleared after reading.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Dim cabang = New pilihan_cabang
            cabang.ShowDialog()
            If cabang.value_branc <> "" Then
                kode_branc = cabang.value_branc
                cabang.value_branc = ""
            Else
                Exit Sub
            End If
        Else
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If

        Dim a As Integer
        ' The already-closed check first looks at rows now loaded in the list, then asks the
        ' database. It compares the branch column and the year column.
        If ListView1.Items.Count <> 0 Then
            For a = 0 To ListView1.Items.Count - 1

                ' The item text is the branch column, and the year column is compared as a number
                ' through CDbl.
                If Year(Now()) - 1 = CDbl(ListView1.Items(a).SubItems(2).Text) And kode_branc = ListView1.Items(a).Text Then
                    cek1 = True
                    Exit For
                End If

            Next
            If Not cek1 Then
                If conn.State <> ConnectionState.Open Then conn.Open()
                ' The database check uses parameters, and conn is opened only when it is not
                ' already open.
                Dim cekcmd As New MySqlCommand("select count(*) from piutang where cabang = @cabang and akhir_tahun = @tahun", conn)
                cekcmd.Parameters.AddWithValue("@cabang", kode_branc)
                cekcmd.Parameters.AddWithValue("@tahun", CStr(Year(Now) - 1))
                ' Any matching row means that branch and year are already closed.
                cek1 = CInt(cekcmd.ExecuteScalar()) > 0
                cekcmd.Dispose()
                conn.Close()
            End If
            If cek1 Then
                MsgBox(Year(Now()) - 1 & " have been closed ", vbInformation + vbOKOnly, "Information")
                Exit Sub
            End If
            Dim total As Double = 0
            Dim splash As New Class_splash
            splash.ShowWaitScreen("Please Wait ")
            If conn.State <> ConnectionState.Open Then conn.Open()
            ' The inner query sums balance per invoice for billings whose sales order starts with
            ' the branch prefix, delivered in the previous year, with a nonzero balance. The outer
            ' query adds those sums, and with no matching rows the sum is NULL, so total stays 0.
            queryc = "select sum(totala) as total_piutang from (select sum(b.balance) as totala from billing a,billing_detail b where  b.nomor_sales_order = a.nomor_sales_order and a.nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc) & "-%' and year(a.deli_date) = '" & Year(Now) - 1 & "' and balance <> 0 group by a.invoice_number ) piutang "
            Dim mycommand As New MySqlCommand(queryc, conn)
            Dim myreader As MySqlDataReader
            myreader = mycommand.ExecuteReader()
            ' The aggregate returns a single row, so this loop runs once.
            While myreader.Read
                If IsDBNull(myreader("total_piutang")) Or myreader("total_piutang") Is Nothing Then
                    total = 0
                Else
                    total = CDbl(myreader.GetString("total_piutang"))
                End If
            End While
            myreader.Close()
            mycommand.Dispose()
            conn.Close()
            Dim day_now As Date = Date.Parse(Now)
            Dim rgen As New Random
            ' The key is the branch, "-", Str of a non-negative random integer (with Str's leading
            ' space), then day, month, year, hour, minute and second with no padding or
            ' separators.
            nomor_piutang = kode_branc & "-" & Str(rgen.Next) & Microsoft.VisualBasic.Day(Now) & Month(Now) & Year(Now) & Hour(Now) & Minute(Now) & Second(Now)
            ' The invariant culture keeps "." as the decimal separator in the numeric literal, and
            ' toSQLDate supplies the timestamp text.
            queryc = "insert into piutang (nomor, tanggal,akhir_tahun,total_piutang,cabang) values ('" & MySqlHelper.EscapeString(nomor_piutang) & "','" & toSQLDate(day_now) & "','" & Year(Now) - 1 & "'," & total.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",'" & MySqlHelper.EscapeString(kode_branc) & "')"
            ' conn was closed first because execute_commandsql closes and reconnects on its own.
            execute_commandsql(queryc, "insert", "")
            Call logging("approve process yearly closing [" & Year(Now) - 1 & "]")
            ' Reloads the list at the current offset so the new row and counts appear.
            refreshall()
            splash.CloseWaitScreen()
            splash = Nothing
        Else
            ' This path runs when the list is empty.
            Dim total As Double = 0
            ' Repeats the total and insert steps above; no already-closed check runs on this path.
            Dim splash As New Class_splash
            splash.ShowWaitScreen("Please Wait ")
            If conn.State <> ConnectionState.Open Then conn.Open()
            queryc = "select sum(totala) as total_piutang from (select sum(b.balance) as totala from billing a,billing_detail b where  b.nomor_sales_order = a.nomor_sales_order and a.nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc) & "-%' and year(a.deli_date) = '" & Year(Now) - 1 & "' and balance <> 0  group by a.invoice_number ) piutang "
            Dim mycommand As New MySqlCommand(queryc, conn)
            Dim myreader As MySqlDataReader
            myreader = mycommand.ExecuteReader()
            While myreader.Read
                If IsDBNull(myreader("total_piutang")) Or myreader("total_piutang") Is Nothing Then
                    total = 0
                Else
                    total = CDbl(myreader.GetString("total_piutang"))
                End If
            End While
            myreader.Close()
            mycommand.Dispose()
            conn.Close()

            Dim rgen As New Random
            Dim ran As Integer = rgen.Next
            nomor_piutang = kode_branc & "-" & Str(ran) & Microsoft.VisualBasic.Day(Now) & Month(Now) & Year(Now) & Hour(Now) & Minute(Now) & Second(Now)
            Dim day_now As Date = Date.Parse(Now)
            queryc = "insert into piutang (nomor, tanggal,akhir_tahun,total_piutang,cabang) values ('" & MySqlHelper.EscapeString(nomor_piutang) & "','" & toSQLDate(day_now) & "','" & Year(Now) - 1 & "'," & total.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",'" & MySqlHelper.EscapeString(kode_branc) & "')"
            execute_commandsql(queryc, "insert", "")
            Call logging("approve process yearly closing [" & Year(Now) - 1 & "]")
            refreshall()
            splash.CloseWaitScreen()
            splash = Nothing
        End If
        refreshall()
    End Sub

    Function toSQLDate(ByVal dateInput) As Object
        ' Builds "year-month-day hour:minute:second" with two-digit parts, so month 3 and hour 9
        ' become "03" and "09", a text form MySQL accepts as a DATETIME literal.
        Dim year_baru As String = Year(CDate(dateInput))
        Dim mon_baru As String
        Dim min_baru As String
        Dim day_baru As String
        Dim hour_baru As String
        Dim sec_baru As String

        mon_baru = Month(CDate(dateInput))
        day_baru = Microsoft.VisualBasic.Day(CDate(dateInput))
        hour_baru = Hour(CDate(dateInput))
        min_baru = Minute(CDate(dateInput))
        sec_baru = Second(CDate(dateInput))


        If Len(hour_baru) = 1 Then
            hour_baru = "0" & hour_baru
        ElseIf Len(hour_baru) = 0 Then
            hour_baru = "00"
        End If

        If Len(min_baru) = 1 Then
            min_baru = "0" & min_baru
        ElseIf Len(min_baru) = 0 Then
            min_baru = "00"
        End If

        If Len(sec_baru) = 1 Then
            sec_baru = "0" & sec_baru
        ElseIf Len(sec_baru) = 0 Then
            sec_baru = "00"
        End If

        If Len(day_baru) = 1 Then
            day_baru = "0" & day_baru
        ElseIf Len(day_baru) = 0 Then
            day_baru = "00"
        End If

        If Len(mon_baru) = 1 Then
            mon_baru = "0" & mon_baru
        ElseIf Len(mon_baru) = 0 Then
            mon_baru = "00"
        End If

        Dim dateOutput As Object = year_baru & "-" & mon_baru & "-" & day_baru & " " & hour_baru & ":" & min_baru & ":" & sec_baru
        toSQLDate = CObj(dateOutput)
        Return toSQLDate
    End Function

    ''' <summary>
    ''' Lists every branch for an ADM user, otherwise only the user's branch, and keeps the current
    ''' limit_awal page offset.
    ''' </summary>
    Function refreshall()
        Dim hasil_query As String = ""
        Dim commandsql_umum_limit As String
        conn.Close()
        ' Clear removes items and columns alike, so the columns are rebuilt before rows are added.
        ListView1.Clear()
        DataGrid_datafield()

        ' The ADM test reads the menu tag, not kode_branc, so an ADM list stays unfiltered after
        ' yes1 set kode_branc to a picked branch.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            commandsql_umum = "select * from piutang  order by akhir_tahun asc"
        Else
            commandsql_umum = "select * from piutang where nomor like '" & MySqlHelper.EscapeString(kode_branc) & "-%' order by akhir_tahun asc"
        End If

        ' limit_awal is kept, and the count is rerun so the label and buttons match the new total.
        commandsql_umum_limit = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql_umum_limit, "select", "") = "done" Then
            piutang_Active_True()
            If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
                commandsql_umumqount = "select count(*)  from piutang  order by akhir_tahun asc"
            Else
                commandsql_umumqount = "select count(*) from piutang where nomor like '" & MySqlHelper.EscapeString(kode_branc) & "-%' order by akhir_tahun asc"
            End If
            execute_commandsql(commandsql_umumqount, "navigasi", "")
            Return True
        Else
            Return False
        End If


    End Function


    ''' <summary>
    ''' With 250 rows and interval 100, limit_awal = 200 and limit_akhir = 250. LIMIT
    ''' 200,250 then returns the last 50 rows.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        ' When the total does not exceed one page, the offset is 0; with exactly 100 rows, 100 -
        ' 100 is not above 0.
        If jumlah_record - interval > 0 Then
            limit_awal = ((jumlah_record - 1) \ interval) * interval
        Else
            limit_awal = 0
        End If
        ' Setting the end to the total makes navigasi treat this as the last page.
        limit_akhir = jumlah_record

        ' limit_akhir is passed as the row count; past the offset only the remaining rows exist to
        ' return.
        Dim commandsql_umum_limit As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql_umum_limit, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        ' Steps back one page and stops at 0; offset 200 becomes 100 with end 200.
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If

        Dim commandsql_umum_limit As String = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql_umum_limit, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click

        ' With 250 rows, the first click moves from 0 and 100 to 100 and 200. The next click finds
        ' 300 above 250, so the end becomes 250 and the offset 200.
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If

        Dim commandsql_umum_limit As String = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql_umum_limit, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles ListView1.ColumnClick

        Dim clickedCol As ColumnHeader = Me.ListView1.Columns(e.Column)
        Dim SortOrder As System.Windows.Forms.SortOrder
        Dim a As Integer
        ' The first sort is ascending. Clicking the marked column again switches "> " to
        ' descending and "< " back to ascending, and any other column starts ascending.
        If m_SortingColumn Is Nothing Then
            SortOrder = Windows.Forms.SortOrder.Ascending
        Else
            If clickedCol.Equals(m_SortingColumn) Then

                If m_SortingColumn.Text.StartsWith("> ") Then
                    SortOrder = Windows.Forms.SortOrder.Descending
                Else
                    SortOrder = Windows.Forms.SortOrder.Ascending
                End If
            Else
                SortOrder = Windows.Forms.SortOrder.Ascending
            End If
            ' Removes the two-character marker from the previous header before the clicked one is
            ' marked.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If

        m_SortingColumn = clickedCol

        If SortOrder = Windows.Forms.SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & clickedCol.Text
        Else
            m_SortingColumn.Text = "< " & clickedCol.Text
        End If

        ' Create a comparer.
        Me.ListView1.ListViewItemSorter = New ListViewComparer(e.Column, SortOrder)

        ' Sort.
        Me.ListView1.Sort()
        ListView1.BackColor = Color.White
        ' The shading is reapplied because it was set by load order, and sorting moves the rows of
        ' the loaded page.
        For a = 0 To ListView1.Items.Count - 1

            If a Mod 2 = 0 Then
                ListView1.Items(a).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items(a).BackColor = Color.White
            End If

        Next
    End Sub
    Private Sub transaksi_piutang_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        ' Recomputes the column widths from the new list width.
        DataGrid_datafield()

    End Sub
    Private Sub cancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancel1.Click

        ' Closes the form without recording anything.
        Me.Close()

    End Sub

End Class
