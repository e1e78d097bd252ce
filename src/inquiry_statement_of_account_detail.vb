' Shows the billing rows of one sales order in a ListView, paged 1000 rows at a time, and prints
' receipts for them. The rows come from billing_detail, or from billing_detail_backup when the
' form's Tag marks the data as "Backup". Load and refreshall build a base select and a count query
' into fields; the navigation buttons append a LIMIT clause to the base select and rerun the count
' in "navigasi" mode, so the page label and buttons follow the offsets kept in limit_awal and
' limit_akhir. Every database call goes through execute_commandsql, which reconnects, runs one
' command in the chosen mode and closes both shared connections. ButtonX1 prints or reprints the
' selected row's receipt, while ButtonX2 numbers the next unnumbered installment of the listed
' invoice, advances the branch receipt counter and prints it; both are refused for backup data.
Imports MySql.Data.MySqlClient
Imports System.Data
Imports System.Data.OleDb
Imports System.IO.File
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Public Class inquiry_statement_of_account_detail


    ''' <summary>
    ''' Row most recently added by the "select" mode of execute_commandsql; it is refilled for every
    ''' record read.
    ''' </summary>
    Private item As ListViewItem
    Dim button As Byte
    Dim button_foto As Byte
    Dim id As String
    Dim cek_valid As Boolean
    ''' <summary>
    ''' Paging state shared by Load, refreshall and the navigation buttons: limit_awal is the LIMIT
    ''' offset, limit_akhir the last row number shown in the page label, jumlah_record the total
    ''' from the last count, and interval the page size.
    ''' </summary>
    Dim limit_awal As Integer = 0
    Dim limit_akhir As Integer = 1
    Dim jumlah_record As Integer = 0
    Dim interval As Integer = 1000
    ''' <summary>
    ''' commandsql_umum is the base select without a LIMIT clause and commandsql_umumqount its count
    ''' query; both are rebuilt in Load and refreshall and reused by first1, previous1, next1 and
    ''' last1. no_sales_order and jenis_Data come from the two fields of Me.Tag.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount, no_sales_order, jenis_Data As String

    ''' <summary>
    ''' Reads the connection file once per field, splitting on "|" and using fields 1 to 4 as
    ''' server, user, password and port. Field 0 is not used. Returns False if the file check fails,
    ''' if the read yields the marker "rusak", or if connect_database1 reports failure.
    ''' </summary>
    Public Function konek_database() As Boolean
        Dim username As String
        Dim password As String
        Dim port As String
        Dim server As String
        If cek_file_koneksi("vndlnx.dll") Then
            If (baca_file_koneksi("vndlnx.dll") = "rusak") Then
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

    ''' <summary>
    ''' Reads the rights string in Menu_Utama.ButtonItem50.Tag: field 2 equal to "0" disables
    ''' ButtonX1 (receipt print) and field 4 equal to "0" disables ButtonX2 (next bill). Any other
    ''' value enables the button. It runs after Load and after every refresh, so the rights are
    ''' applied again each time.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem50.Tag, "|")(2) = "0" Then
            Me.ButtonX1.Enabled = False
        Else
            Me.ButtonX1.Enabled = True
        End If

        If Split(Menu_Utama.ButtonItem50.Tag, "|")(4) = "0" Then
            Me.ButtonX2.Enabled = False
        Else
            Me.ButtonX2.Enabled = True
        End If

    End Function

    ''' <summary>
    ''' Rebuilds the twelve headers, with widths given as percentages of the current list width.
    ''' Other methods read subitems by position: 1 is the receipt number, 3 the installment, 6 the
    ''' balance and 10 the print flag. Keep this order when adding columns. The "Print" column has
    ''' zero width but its text is still read by ButtonX1.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean

        Dim column_ As New ColumnHeader
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True

        ListView1.Columns.Add("Invoice Number", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Kuitansi Number", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Due Date", pengaturan(8), HorizontalAlignment.Left)
        ListView1.Columns.Add("Installment", pengaturan(6), HorizontalAlignment.Center)
        ListView1.Columns.Add("Debet", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add("Kredit", pengaturan(8), HorizontalAlignment.Right)
        ListView1.Columns.Add("Balance", pengaturan(8), HorizontalAlignment.Right)
        ListView1.Columns.Add("CN", pengaturan(9), HorizontalAlignment.Right)
        ListView1.Columns.Add("Coll. Date", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add("Bank Number", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add("Print", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("Coll Code", pengaturan(6), HorizontalAlignment.Center)

        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable


    End Function

    ''' <summary>
    ''' Converts a percentage into pixels of the current ListView width, truncated; for example a
    ''' width of 800 and 15 percent gives 120.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        pengaturan = Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Central database helper. It closes conn, reconnects through konek_database and opens conn
    ''' only when that succeeds; otherwise it returns "fail" without running anything. "select"
    ''' fills ListView1, "count" stores the scalar in jumlah_record, "navigasi" stores it and
    ''' updates the page label and buttons, and any other mode, such as "update", just executes the
    ''' command. Handled modes return "done". nama_tabel is not read.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim hasil_query As String = ""
        Dim hitung_record, index As Integer
        Dim mysqlreader As MySqlDataReader
        Dim mysqlcommand As MySqlCommand
        Dim keterangan As String = ""
        Dim tgl_Awal As Date
        Dim tgl_Collection As Date
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            mysqlcommand = New MySqlCommand(commandsql, conn)
            Select Case jenis_query

                Case "select"
                    ' Items are cleared first so hitung_record matches each new item's index,
                    ' which the tag and striping lines below rely on.
                    ListView1.Items.Clear()
                    mysqlreader = mysqlcommand.ExecuteReader
                    hitung_record = 0
                    ' Balance is debet minus kredit, converted to Integer; for example debet
                    ' 1500000 and kredit 500000 give 1000000.
                    Dim balance As Integer = 0
                    While mysqlreader.Read


                        item = ListView1.Items.Add(mysqlreader.GetString("invoice_number"))
                        item.SubItems.Add(mysqlreader.GetString("kuitansi_number"))
                        tgl_Awal = CDate(mysqlreader.GetString("due_date"))
                        ' Due dates in year 9998 are shown as the placeholder 00/00/0000 instead
                        ' of a real date.
                        If tgl_Awal.Year = 9998 Then
                            item.SubItems.Add("00/00/0000")
                        Else
                            item.SubItems.Add(Format(tgl_Awal, "dd/MM/yyyy"))
                        End If

                        item.SubItems.Add(mysqlreader.GetString("installment"))
                        item.SubItems.Add(format_currency(mysqlreader.GetString("debet")))
                        item.SubItems.Add(format_currency(mysqlreader.GetString("kredit")))
                        balance = CDbl(mysqlreader.GetString("debet")) - CDbl(mysqlreader.GetString("kredit"))
                        item.SubItems.Add(format_currency(balance))
                        item.SubItems.Add(format_currency(mysqlreader.GetString("cn_pay")))
                        ' The raw text is checked for a MySQL zero date before it is converted to
                        ' a Date on the next branch. Converted dates in year 9998 or year 1 also
                        ' show the 00/00/0000 placeholder.
                        If Mid(mysqlreader("collection_date").ToString, 1, 10) = "0000-00-00" Then
                            item.SubItems.Add("00/00/0000")
                        Else

                            tgl_Collection = mysqlreader("collection_date").ToString

                            If tgl_Collection.Year = 9998 Or tgl_Collection.Year = 1 Then
                                item.SubItems.Add("00/00/0000")
                            Else
                                item.SubItems.Add(Format(tgl_Collection, "dd/MM/yyyy"))
                            End If
                        End If


                        item.SubItems.Add(mysqlreader.GetString("bank_number"))
                        item.SubItems.Add(mysqlreader.GetString("cetak_kwitansi"))
                        item.SubItems.Add(mysqlreader.GetString("collector_code"))

                        ' The sales order number kept in Tag is the key that ButtonX1, ButtonX2
                        ' and the receipt report filters use.
                        item.Tag = mysqlreader.GetString("nomor_sales_order")

                        ListView1.Items.Item(hitung_record).Tag = mysqlreader.GetString("nomor_sales_order")

                        ' Even rows get a light blue background and odd rows white;
                        ' ListView1_ColumnClick repeats the same striping after sorting.
                        If hitung_record Mod 2 = 0 Then
                            ListView1.Items.Item(hitung_record).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items.Item(hitung_record).BackColor = Color.White
                        End If


                        hitung_record += 1
                    End While
                    mysqlreader.Close()
                    mysqlcommand.Dispose()
                    hasil_query = "done"

                Case "count"
                    jumlah_record = mysqlcommand.ExecuteScalar()
                    ' Str puts a leading space before non-negative numbers, so 5 is returned as "
                    ' 5".
                    hasil_query = Str(jumlah_record)
                    mysqlcommand.Dispose()

                ' Sets the label to "first - last dari total" and enables the buttons. With 2500
                ' rows on the first page (0 and 1000) the last branch applies: "1 - 1000 dari
                ' 2500", with only next and last enabled. On the last page (2000 and 2500) the
                ' third branch applies: "2001 - 2500 dari 2500", with only first and previous
                ' enabled. With 800 rows the second branch shows "1 - 800 dari 800" and disables
                ' all four buttons.
                Case "navigasi"
                    jumlah_record = mysqlcommand.ExecuteScalar()
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel4.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        Me.first1.Enabled = False
                        Me.previous1.Enabled = False
                        Me.next1.Enabled = False
                        Me.last1.Enabled = False

                    ElseIf jumlah_record <= interval Then
                        ToolStripLabel4.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
                        Me.first1.Enabled = False
                        Me.previous1.Enabled = False
                        Me.next1.Enabled = False
                        Me.last1.Enabled = False

                    ElseIf (jumlah_record >= limit_awal) And (jumlah_record <= limit_akhir) Then
                        ToolStripLabel4.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record

                        If limit_awal = 0 Then
                            Me.first1.Enabled = False
                            Me.previous1.Enabled = False
                            Me.next1.Enabled = True
                            Me.last1.Enabled = True

                        ElseIf (jumlah_record = limit_akhir) Then
                            Me.first1.Enabled = True
                            Me.previous1.Enabled = True
                            Me.next1.Enabled = False
                            Me.last1.Enabled = False

                        Else
                            Me.first1.Enabled = True
                            Me.previous1.Enabled = True
                            Me.next1.Enabled = True
                            Me.last1.Enabled = True

                        End If
                    ElseIf jumlah_record > limit_akhir Then
                        ToolStripLabel4.Text = (limit_awal + 1) & " - " & limit_akhir & " dari " & jumlah_record

                        If limit_awal = 0 Then
                            Me.first1.Enabled = False
                            Me.previous1.Enabled = False
                            Me.next1.Enabled = True
                            Me.last1.Enabled = True

                        ElseIf jumlah_record = limit_akhir Then
                            Me.first1.Enabled = False
                            Me.previous1.Enabled = False
                            Me.next1.Enabled = True
                            Me.last1.Enabled = True

                        Else
                            Me.first1.Enabled = True
                            Me.previous1.Enabled = True
                            Me.next1.Enabled = True
                            Me.last1.Enabled = True
                        End If

                    End If
                    mysqlcommand.Dispose()
                    hasil_query = "done"

                Case Else
                    ' Commands that return no rows, such as the updates from ButtonX1 and
                    ' ButtonX2, are run through a reader that is closed at once.
                    mysqlreader = mysqlcommand.ExecuteReader
                    mysqlreader.Close()
                    mysqlcommand.Dispose()
                    hasil_query = "done"
            End Select
            ' Both shared connections are closed after every mode, so callers that hold conn2 open
            ' must finish with it before calling here.
            conn.Close()
            conn2.Close()
            Return hasil_query
        Else
            Return "fail"
        End If


    End Function

    Private Sub transaksi_inquiry_statement_of_account_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Load splits Me.Tag, so clearing it here means the caller must set a fresh "sales
        ' order|type" Tag before the form is shown again.
        Me.Tag = ""
        KeyPreview = False
    End Sub

    Private Sub inquiry_statement_of_account_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F5
                ' F5 takes the same path as the refresh button.
                refresh1_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub transaksi_inquiry_statement_of_account_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Chr(27) is Escape, which closes the form.
        If e.KeyChar = Chr(27) Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Expects Me.Tag as "sales order|type", where the type "Backup" switches both queries to
    ''' billing_detail_backup. The count and navigation run only if the first page loaded with
    ''' "done". The total, rights and log entry follow in either case.
    ''' </summary>
    Private Sub inquiry_statement_of_account_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Height = 380
        Me.Width = 850


        button = 10
        DataGrid_datafield()
        limit_awal = 0
        limit_akhir = interval
        no_sales_order = Split(Me.Tag, "|")(0)
        jenis_Data = Split(Me.Tag, "|")(1)
        If jenis_Data = "Backup" Then
            commandsql_umum = "select *from billing_detail_backup where nomor_sales_order = '" & MySqlHelper.EscapeString(no_sales_order) & "' order by installment asc"
        Else
            commandsql_umum = "select *from billing_detail where nomor_sales_order = '" & MySqlHelper.EscapeString(no_sales_order) & "' order by installment asc"

        End If

        KeyPreview = False
        ' MySQL "limit offset,count": with offset 0 and interval 1000 this loads rows 1 to 1000.
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then
            If jenis_Data = "Backup" Then
                commandsql_umumqount = "select count(*) from billing_detail_backup where nomor_sales_order = '" & MySqlHelper.EscapeString(no_sales_order) & "' order by installment asc"
                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Else
                commandsql_umumqount = "select count(*) from billing_detail where nomor_sales_order = '" & MySqlHelper.EscapeString(no_sales_order) & "' order by installment asc"
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            End If
        Else
        End If
        ' Cleared before jumlah_invoice writes the balance total of the loaded rows.
        ToolStripLabel3.Text = ""
        jumlah_invoice()
        autorisasi_user()
        logging("Open form of inquiry statement of account detail")
    End Sub

    ''' <summary>
    ''' Here limit_akhir equals interval, so it works as the LIMIT row count and the first page is
    ''' the same as the one Load shows.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    Private Sub refresh1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles refresh1.Click
        ' Rebuilds the list and counts, then applies the rights again.
        refreshall()
        autorisasi_user()
    End Sub

    ''' <summary>
    ''' Turns numeric text into grouped whole units. Commas are removed and Int drops the fraction,
    ''' so "1500000.75" becomes 1500000 and prints with the culture's group separator. Non-numeric
    ''' text returns "0".
    ''' </summary>
    Public Function format_currency(ByVal nilaitxt As String) As String
        Dim nilaiInt As Long
        Dim nilaiStr As String
        If Len(nilaitxt) > 0 Then
            ' A value that starts with "." has every dot removed, so ".5" becomes "5" before the
            ' numeric check.
            If nilaitxt.Substring(0, 1) = "." Then
                nilaitxt = Strings.Replace(nilaitxt, ".", "")
            End If
            If Not IsNumeric(nilaitxt) Then
                nilaitxt = "0"
            Else
                nilaiInt = Int(Strings.Replace(nilaitxt, ",", ""))
                ' The "##,#" format of zero gives an empty string, which the check below turns
                ' into "0".
                nilaiStr = nilaiInt.ToString("##,#")
                If nilaitxt <> nilaiStr Then
                    nilaitxt = nilaiStr
                End If
            End If

        End If
        If nilaitxt = "" Then
            nilaitxt = "0"
        End If
        Return nilaitxt

    End Function

    ''' <summary>
    ''' Returns to the first page, clears items and headers, rebuilds the headers, and rebuilds both
    ''' queries for the current jenis_Data. Returns False, and skips the count and total, when the
    ''' page select does not return "done"; otherwise it returns True.
    ''' </summary>
    Public Function refreshall()
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()
        If jenis_Data = "Backup" Then
            commandsql_umum = "select * from billing_detail_backup where nomor_sales_order = '" & MySqlHelper.EscapeString(no_sales_order) & "' order by installment asc"

            Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql, "select", "") = "done" Then
            Else
                Return False
            End If
            commandsql_umumqount = "select count(*)  from billing_detail_backup where nomor_sales_order = '" & MySqlHelper.EscapeString(no_sales_order) & "' order by installment asc"
            execute_commandsql(commandsql_umumqount, "navigasi", "")
            jumlah_invoice()
        Else
            commandsql_umum = "select * from billing_detail where nomor_sales_order = '" & MySqlHelper.EscapeString(no_sales_order) & "' order by installment asc"

            Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & interval
            If execute_commandsql(commandsql, "select", "") = "done" Then
            Else
                Return False
            End If
            commandsql_umumqount = "select count(*)  from billing_detail where nomor_sales_order = '" & MySqlHelper.EscapeString(no_sales_order) & "' order by installment asc"
            execute_commandsql(commandsql_umumqount, "navigasi", "")
            jumlah_invoice()

        End If
        Return True
    End Function

    Private Sub keluar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles keluar.Click
        Me.Close()
    End Sub

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        ' Totals of interval rows or fewer go back to offset 0.
        If jumlah_record - interval > 0 Then
            ' Example: 2500 rows give offset 2000, showing rows 2001 to 2500.
            limit_awal = ((jumlah_record - 1) \ interval) * interval
        Else
            limit_awal = 0
        End If
        ' Used as the LIMIT row count; MySQL returns only the rows that remain after the offset,
        ' for example 500 rows from offset 2000 out of 2500.
        limit_akhir = jumlah_record
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps back one page and stops at offset 0; from offset 2000 it moves to 1000, with
    ''' limit_akhir 2000.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click

        If (limit_awal - interval) < 0 Then
            limit_awal = 0
            limit_akhir = interval
        Else
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        End If
        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Moves forward one page. With 2500 rows, the first click takes limit_akhir from 1000 to 2000
    ''' and limit_awal to 1000. The next click would exceed 2500, so limit_akhir becomes 2500 and
    ''' limit_awal becomes 2000.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        If (limit_akhir + interval) > jumlah_record Then
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        Else
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        End If

        Dim commandsql As String = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Header that currently carries the "&gt; " or "&lt; " sort marker; Nothing until the first
    ''' column click.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' Branch code, read from the main menu status label when the form is created; ButtonX2 sets it
    ''' again before each use.
    ''' </summary>
    Dim kode_branc As String = Menu_Utama.ToolStripStatusLabel5.Tag

    ''' <summary>
    ''' Clicking the marked column again while it shows "&gt; " sorts descending; any other click
    ''' sorts ascending. The old header loses its two-character marker before the new one is added.
    ''' Rows are restriped afterwards because sorting changes their order.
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
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If


        m_SortingColumn = new_sorting_column


        If sort_order = Windows.Forms.SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If


        ListView1.ListViewItemSorter = New ListViewComparer(e.Column, _
            sort_order)
        ListView1.Sort()
        'Setelah urut lalu di tabelkan 
        ListView1.BackColor = Color.White
        Dim i As Integer

        For i = 0 To ListView1.Items.Count - 1
            If i Mod 2 = 0 Then
                ListView1.Items.Item(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items.Item(i).BackColor = Color.White
            End If
        Next
    End Sub

    Private Sub transaksi_inquiry_statement_of_account_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Rebuilds the headers so their percentage widths follow the new form size.
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Works on the first selected row, and only when it has a receipt number. A row already
    ''' flagged "true" needs generate_activate to return "1", then asks for a format. Field 4 of
    ''' hasil_interval picks kwitansi_cetak1, 2 or 3, and format 1 is kept for any other value. An
    ''' unprinted row prints with format 1, is saved as printed in billing_detail, and gets "true"
    ''' in column 10 so the next click takes the reprint path.
    ''' </summary>
    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        If jenis_Data = "Backup" Then
            MsgBox("Sorry Access Denied", MsgBoxStyle.Information, "Information")
            Exit Sub

        End If
        Dim sql, nama_report As String
        nama_report = ""
        sql = ""
        If ListView1.Items.Count <> 0 Then
            If ListView1.SelectedItems.Count <> 0 Then
                If ListView1.SelectedItems.Item(0).SubItems(1).Text <> "" Then
                    If ListView1.SelectedItems.Item(0).SubItems(10).Text = "true" Then
                        Dim generate_activate As New generate_activate
                        generate_activate.ShowDialog()
                        If generate_activate.value = "1" Then
                            ' Record selection formula in report syntax that limits the report to
                            ' this sales order, invoice and receipt number.
                            sql = "{billing_detail.nomor_sales_order} = '" & ListView1.SelectedItems.Item(0).Tag & "' and {billing_detail.invoice_number} = '" & ListView1.SelectedItems.Item(0).Text & "' and {billing_detail.kuitansi_number} = '" & ListView1.SelectedItems.Item(0).SubItems(1).Text & "' "
                            Dim pilihan_format_kwitansi As New pilihan_format_kwitansi
                            Dim jenis_format As String
                            nama_report = "kwitansi_cetak1.rpt"
                            jenis_format = "1"
                            pilihan_format_kwitansi.ShowDialog()
                            If pilihan_format_kwitansi.hasil_interval <> "" Then
                                jenis_format = Split(pilihan_format_kwitansi.hasil_interval, "|")(4)
                                If jenis_format = "1" Then
                                    nama_report = "kwitansi_cetak1.rpt"
                                ElseIf jenis_format = "2" Then
                                    nama_report = "kwitansi_cetak2.rpt"

                                ElseIf jenis_format = "3" Then
                                    nama_report = "kwitansi_cetak3.rpt"

                                End If

                            End If
                            ' form_cetak reads its Tag as "title|report path|selection formula|1".
                            form_cetak.Tag = "Print Of Kwitansi|" & connect.App_Path & nama_report & "|" & sql & "|1"
                            form_cetak.ShowDialog()
                            logging("print kwitansi [no sales code : " & ListView1.SelectedItems.Item(0).Tag & " , no inv : " & ListView1.SelectedItems.Item(0).Text & " , no kwitansi  : " & ListView1.SelectedItems.Item(0).SubItems(1).Text & "]")
                        End If
                    Else
                        sql = "{billing_detail.nomor_sales_order} = '" & ListView1.SelectedItems.Item(0).Tag & "' and {billing_detail.invoice_number} = '" & ListView1.SelectedItems.Item(0).Text & "' and {billing_detail.kuitansi_number} = '" & ListView1.SelectedItems.Item(0).SubItems(1).Text & "' "
                        form_cetak.Tag = "Print Of Kwitansi|" & connect.App_Path & "kwitansi_cetak1.rpt|" & sql & "|1"
                        form_cetak.ShowDialog()
                        Dim sqlupdate As String = "update billing_detail set cetak_kwitansi = '" & "true" & "' where invoice_number = '" & MySqlHelper.EscapeString(ListView1.SelectedItems.Item(0).Text) & "' and kuitansi_number = '" & MySqlHelper.EscapeString(ListView1.SelectedItems.Item(0).SubItems(1).Text) & "' and nomor_sales_order = '" & MySqlHelper.EscapeString(ListView1.SelectedItems.Item(0).Tag) & "'"
                        execute_commandsql(sqlupdate, "update", "")
                        ' Updated in the list as well so the row counts as printed without
                        ' reloading.
                        ListView1.SelectedItems.Item(0).SubItems(10).Text = "true"

                        logging("print kwitansi [no sales code : " & ListView1.SelectedItems.Item(0).Tag & " , no inv : " & ListView1.SelectedItems.Item(0).Text & " , no kwitansi  : " & ListView1.SelectedItems.Item(0).SubItems(1).Text & "]")

                    End If


                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Sums the Balance column (subitem 6) after removing "." characters, then shows the total
    ''' through format_currency. When dots group the digits, "1.500.000" becomes 1500000. An empty
    ''' list ends up showing "0".
    ''' </summary>
    Public Function jumlah_invoice()

        Dim total_invoice_int As Double
        Dim total_invoice_str As String
        total_invoice_int = 0
        If ListView1.Items.Count = 0 Then
            ToolStripLabel3.Text = "0"
        End If
        Dim i As Integer
        For i = 0 To ListView1.Items.Count - 1

            total_invoice_int = total_invoice_int + CDbl(Strings.Replace((ListView1.Items.Item(i).SubItems(6).Text), ".", ""))

        Next
        ToolStripLabel3.Text = format_currency(total_invoice_int)
        Return True
    End Function

    ''' <summary>
    ''' Works on the first row of the list, not the selection. It asks for confirmation (7 is the No
    ''' answer) and picks the branch code: for "ADM" users, the part of the first row's sales order
    ''' before the first "-". It then counts rows of that invoice with an empty receipt number. If
    ''' there is one, the lowest installment gets a new receipt number and is printed, and the
    ''' branch counter in master_cabang is advanced.
    ''' </summary>
    Private Sub ButtonX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX2.Click
        If jenis_Data = "Backup" Then
            MsgBox("Sorry Access Denied", MsgBoxStyle.Information, "Information")
            Exit Sub

        End If
        Dim respone_ As Integer
        Dim commandsql_select, invoice_nomor, sql_update, kuitansi_nomor As String
        Dim mysqlcommand, mysqlcommand_update, mysqlcommand_select As MySqlCommand
        Dim mysqlreader, mysqlreader_update As MySqlDataReader
        Dim nomor_random, tahun_bulan, awal_new As String
        Dim active_count_next_kui, total_next_kui As Integer
        Dim hasil_couter, no_inv_kui As String
        Dim cari_kosong As String
        Dim terbilang As String
        Dim balance As Integer
        Dim terbilang1 As New Terbilang1
        Dim list_transaksi As String = ""

        respone_ = MsgBox("Are you sure this record will be print of the next bill?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Information")
        If respone_ = 7 Then
            Exit Sub
        End If
        If ListView1.Items.Count = 0 Then
            MsgBox("No next bill , No Action !!! ", MsgBoxStyle.Information, "Information")
            Exit Sub
        End If
        tahun_bulan = ""
        nomor_random = ""
        terbilang = ""
        balance = 0
        Dim splash As New Class_splash
        splash.ShowWaitScreen("Please Wait ")
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            kode_branc = Split(ListView1.Items.Item(0).Tag, "-")(0)

        Else
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag

        End If

        ' couter_inv_kui2 returns "total|active"; field 0 seeds the receipt sequence that is
        ' incremented below.
        no_inv_kui = couter_inv_kui2(kode_branc)
        active_count_next_kui = Int(Split(no_inv_kui, "|")(1))
        total_next_kui = Int(Split(no_inv_kui, "|")(0))

        cari_kosong = "select count(*) from billing_detail where nomor_sales_order = @nomor_sales_order and invoice_number = @invoice_number and kuitansi_number = '' "
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        mysqlcommand_select = New MySqlCommand(cari_kosong, conn)
        mysqlcommand_select.Parameters.AddWithValue("@nomor_sales_order", ListView1.Items.Item(0).Tag)
        mysqlcommand_select.Parameters.AddWithValue("@invoice_number", ListView1.Items.Item(0).Text)
        If mysqlcommand_select.ExecuteScalar <> 0 Then
            mysqlcommand_select.Dispose()
            hasil_couter = ""
            If conn2.State <> ConnectionState.Open Then
                conn2.Open()
            End If
            commandsql_select = "select * from billing_detail where nomor_sales_order = @nomor_sales_order and invoice_number = @invoice_number and kuitansi_number = '' order by installment asc limit 1"
            ' Only one row is read because of "limit 1", so one receipt number is taken per click.
            mysqlcommand_select = New MySqlCommand(commandsql_select, conn)
            mysqlcommand_select.Parameters.AddWithValue("@nomor_sales_order", ListView1.Items.Item(0).Tag)
            mysqlcommand_select.Parameters.AddWithValue("@invoice_number", ListView1.Items.Item(0).Text)
            mysqlreader = mysqlcommand_select.ExecuteReader
            Dim tahun As String
            Dim hasil_string As String
            Dim installment As String
            While mysqlreader.Read
                total_next_kui = total_next_kui + 1
                ' Installments are padded to two digits, so "3" becomes "03".
                If Len(mysqlreader.GetString("installment")) = 1 Then
                    installment = "0" & mysqlreader.GetString("installment")
                Else
                    installment = mysqlreader.GetString("installment")
                End If
                ' Builds the receipt number from the invoice number minus its last 10 characters,
                ' then today's month and two-digit year, "/", the installment, "/" and the
                ' six-digit sequence. A numeric invoice of 14 characters keeps its first 4. A
                ' non-numeric invoice also drops its first two characters.
                If IsNumeric(mysqlreader.GetString("invoice_number")) Then
                    kuitansi_nomor = Mid(mysqlreader.GetString("invoice_number"), 1, Len(mysqlreader.GetString("invoice_number")) - 10) & Format(DateValue(CStr(Now)), "MM") & Format(DateValue(CStr(Now)), "yy") & "/" & installment & "/" & format_nomor_urut(total_next_kui)
                Else
                    kuitansi_nomor = Mid(mysqlreader.GetString("invoice_number"), 3, Len(mysqlreader.GetString("invoice_number")) - 12) & Format(DateValue(CStr(Now)), "MM") & Format(DateValue(CStr(Now)), "yy") & "/" & installment & "/" & format_nomor_urut(total_next_kui)

                End If

                balance = CInt(mysqlreader.GetString("balance"))
                sql_update = "update billing_detail set kuitansi_number = @kuitansi_number,no_urut_kwitansi = @no_urut_kwitansi ,terbilang = @terbilang,cetak_kwitansi = 'true',tanggal_approve = now() where nomor_sales_order = @nomor_sales_order and invoice_number = @invoice_number and due_date = @due_date "
                ' The update uses conn2 because conn still has this reader open, and one
                ' connection can serve only one open reader at a time.
                mysqlcommand_update = New MySqlCommand(sql_update, conn2)
                mysqlcommand_update.Parameters.AddWithValue("@kuitansi_number", kuitansi_nomor)
                mysqlcommand_update.Parameters.AddWithValue("@no_urut_kwitansi", total_next_kui)
                ' Stores the text that Terbilang1 produces for the balance, followed by " Rupiah".
                mysqlcommand_update.Parameters.AddWithValue("@terbilang", terbilang1.Terbilang(balance) & " Rupiah")
                mysqlcommand_update.Parameters.AddWithValue("@nomor_sales_order", mysqlreader.GetString("nomor_sales_order"))
                mysqlcommand_update.Parameters.AddWithValue("@invoice_number", mysqlreader.GetString("invoice_number"))
                mysqlcommand_update.Parameters.AddWithValue("@due_date", toSQLDate(mysqlreader.GetString("due_date")))
                mysqlreader_update = mysqlcommand_update.ExecuteReader
                mysqlreader_update.Close()
                mysqlcommand_update.Dispose()
                list_transaksi = list_transaksi & " " & kuitansi_nomor
                ' Selection formula that matches exactly the row just updated; the print step
                ' below uses it.
                hasil_couter = "({billing_detail.due_date} = CDate('" & toSQLDate(mysqlreader.GetString("due_date")) & "') and {billing_detail.installment} = " & mysqlreader.GetString("installment") & " and {billing_detail.kuitansi_number} <> '' and {billing_detail.kuitansi_number} = '" & kuitansi_nomor & "' and {billing_detail.invoice_number} = '" & mysqlreader.GetString("invoice_number") & "'  and {billing_detail.nomor_sales_order} = '" & mysqlreader.GetString("nomor_sales_order") & "')"


            End While
            mysqlreader.Close()
            mysqlcommand_select.Dispose()
            conn2.Close()
            ' Saving the last sequence used lets the next receipt number for this branch continue
            ' from it.
            sql_update = "update master_cabang set kuitansi = '" & total_next_kui & "' where kode_cabang = '" & MySqlHelper.EscapeString(kode_branc) & "'"
            execute_commandsql(sql_update, "update", "")
            logging("process approve next bill kwitansi [" & list_transaksi & "]")
            splash.CloseWaitScreen()
            splash = Nothing
            Dim pilihan_format_kwitansi As New pilihan_format_kwitansi
            Dim jenis_format As String
            Dim path_report As String
            path_report = "kwitansi_cetak1.rpt"
            jenis_format = "1"
            pilihan_format_kwitansi.ShowDialog()
            If pilihan_format_kwitansi.hasil_interval <> "" Then
                jenis_format = Split(pilihan_format_kwitansi.hasil_interval, "|")(4)
                If jenis_format = "1" Then
                    path_report = "kwitansi_cetak1.rpt"
                ElseIf jenis_format = "2" Then
                    path_report = "kwitansi_cetak2.rpt"

                ElseIf jenis_format = "3" Then
                    path_report = "kwitansi_cetak3.rpt"

                End If

            End If
            ' Same Tag layout as ButtonX1, filtered by the formula built in the loop.
            form_cetak.Tag = "Print Of Kwitansi|" & connect.App_Path & path_report & "|" & hasil_couter & "|1"
            form_cetak.ShowDialog()
            MsgBox("Done !", MsgBoxStyle.Information, "Information")
            refresh1_Click(Nothing, Nothing)

        Else
            splash.CloseWaitScreen()
            splash = Nothing
            MsgBox("No next bill , No Action !!! ", MsgBoxStyle.Information, "Information")

        End If
        conn.Close()
    End Sub

    ''' <summary>
    ''' Pads the number to six digits: for 124 the length is 3, so the loop adds three zeros and
    ''' gives "000124". Numbers of six or more digits are returned unpadded.
    ''' </summary>
    Public Function format_nomor_urut(ByVal nomor_urt As Integer)
        Dim format_nomor As String = ""
        Dim i As Integer

        For i = Len(Convert.ToString(nomor_urt)) To 5
            format_nomor = format_nomor & "0"
        Next

        Return format_nomor & Convert.ToString(nomor_urt)
    End Function

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Opens the history form with a Tag of "invoice|receipt number|installment|data type" taken
    ''' from the first selected row, provided it has an invoice number.
    ''' </summary>
    Private Sub ButtonX3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX3.Click
        If ListView1.Items.Count <> 0 Then
            If ListView1.SelectedItems.Count <> 0 Then

                If ListView1.SelectedItems.Item(0).Text <> "" Then

                    inquiry_statement_history.Tag = ListView1.SelectedItems.Item(0).Text & "|" & ListView1.SelectedItems.Item(0).SubItems(1).Text & "|" & ListView1.SelectedItems.Item(0).SubItems(3).Text & "|" & jenis_Data
                    inquiry_statement_history.ShowDialog()


                End If
            End If
        End If

    End Sub
End Class
