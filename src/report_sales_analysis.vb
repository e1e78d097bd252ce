' A sales-order report form that shows orders in a ListView and pages through them with toolbar
' buttons. On load it resets the paging window, selects the first entry of each filter combo box,
' sets the branch code, builds the list columns and sets Button2 from the user's permission flag.
' Every query goes through execute_commandsql. It reconnects through konek_database using settings
' read from a connection file, then runs in one of three modes: it fills the list from a reader,
' returns a row count, or sets the paging label and buttons by comparing a count with limit_awal,
' limit_akhir and interval. Those paging values, along with conn, conn2, item and jumlah_record,
' are state held outside these methods and carried between calls.
Imports MySql.Data.MySqlClient
Partial Public Class report_sales_analysis
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents first1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents previous1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents next1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents last1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Returns False if the connection file is absent or the reader reports "rusak". Otherwise it
    ''' splits the file content on "|" and passes fields 1 to 4 as server, username, password and
    ''' port to connect_database1, returning that call's result; field 0 is not used here.
    ''' </summary>
    Public Function konek_database() As Boolean
        Dim server, username, password, port As String
        If cek_file_koneksi("vndlnx.dll") = True Then

            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            End If

            ' The file is read and split once per field, and content with fewer than five "|"
            ' fields throws an index error instead of returning False.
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
    ''' Rebuilds the 17 columns from scratch, and that count must match the item text plus 16
    ''' subitems added in the select branch of execute_commandsql. The widths add up to 113 percent
    ''' of the list width (thirteen at 6, three at 10, one at 5), so the list scrolls horizontally.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        Dim column As New ColumnHeader()
        With ListView1
            .Columns.Clear()
            .View = View.Details 'Setting tampilan menjadi Detail
            .GridLines = True 'Pemberian garis pada ListView
            .Scrollable = True 'Ketika ditambahkan item melebihi jumlah banyaknya data yang ditampilkan, maka listview dapat discroll
            .FullRowSelect = True 'Ketika di klik maka full row akan terselect
            .Columns.Add("No Order", pengaturan(6), HorizontalAlignment.Left)
            .Columns.Add("Delivery Date", pengaturan(6), HorizontalAlignment.Left)
            .Columns.Add("Order Date", pengaturan(6), HorizontalAlignment.Left)
            .Columns.Add("Customer Code", pengaturan(10), HorizontalAlignment.Left)
            .Columns.Add("Customer Name", pengaturan(10), HorizontalAlignment.Left)
            .Columns.Add("Address", pengaturan(10), HorizontalAlignment.Left)
            .Columns.Add("ASM Code", pengaturan(6), HorizontalAlignment.Left)
            .Columns.Add("TM Code", pengaturan(6), HorizontalAlignment.Left)
            .Columns.Add("DB Code", pengaturan(6), HorizontalAlignment.Left)
            .Columns.Add("PD Code", pengaturan(6), HorizontalAlignment.Left)
            .Columns.Add("Twoinone Code", pengaturan(6), HorizontalAlignment.Left)
            .Columns.Add("Canvas Code", pengaturan(6), HorizontalAlignment.Left)
            .Columns.Add("SPV Name", pengaturan(6), HorizontalAlignment.Left)
            .Columns.Add("Coordinator Code", pengaturan(6), HorizontalAlignment.Left)
            .Columns.Add("Verificator Name", pengaturan(6), HorizontalAlignment.Left)
            .Columns.Add("Collector Name", pengaturan(6), HorizontalAlignment.Left)
            .Columns.Add("Status Sales Order", pengaturan(5), HorizontalAlignment.Left)
            .HeaderStyle = ColumnHeaderStyle.Clickable

        End With
    End Function

    ''' <summary>
    ''' Converts a percentage into a pixel width of ListView1, truncated by Int; for a width of 845
    ''' and persen 6, 845*6/100 = 50.7, which becomes 50.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        pengaturan = Int(ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' Reads the first "|" field of the main menu item's Tag: "0" disables Button2, and any other
    ''' value enables it.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem87.Tag, "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If
    End Function
    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The paging window starts at the first page, spanning 0 to interval, before any
        ' navigation query reads it.
        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ToolStripComboBox1.Text = "Process"
        ' Tag "0" matches the status code that the select branch shows as "Process", keeping the
        ' combo's text and code in step.
        ToolStripComboBox1.Tag = "0"
        ' Each of these combo boxes must already hold at least one item, otherwise Items(0) throws
        ' during load.
        ComboBox1.Text = ComboBox1.Items(0).ToString
        ComboBox2.Text = ComboBox2.Items(0).ToString
        ComboBox3.Text = ComboBox3.Items(0).ToString
        ' An "ADM" tag shows the branch chooser and fills branches through cek_branc; any other
        ' tag is used directly as the branch code.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Label3.Visible = True
            ComboBox5.Visible = True
            cek_branc()
        Else
            Label3.Visible = False
            ComboBox5.Visible = False
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If
        DataGrid_datafield()
        ' Year(Now) is an integer, so the filter box starts with the current year as text, for
        ' example "2024".
        TextBox3.Text = Year(Now)
        autorisasi_user()
        logging("Open form of report sales analysis")
    End Sub
    ''' <summary>
    ''' jenis_query selects the mode: "select" refills the list, "count" stores the scalar in
    ''' jumlah_record and returns it through Str, and "navigasi" updates the paging controls. Any
    ''' other value runs the statement as a reader and closes it. The result is "done", the count
    ''' text, or "fail" when no connection can be made. Str puts a leading space before non-negative
    ''' numbers, so a count of 25 returns " 25".
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String

        Dim my_command As MySqlCommand
        execute_commandsql = ""
        Dim datarow As Integer
        Dim detail_customer As String = ""
        Dim my_read As MySqlDataReader
        Dim status As String = ""
        Dim tanggal As Date
        ' Closing first means conn.Open below always starts from a closed connection, whatever an
        ' earlier call left behind.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            my_command = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ' datarow counts rows from zero after the clear, so it is also each new item's
                    ' index in ListView1.Items.
                    ListView1.Items.Clear()
                    my_read = my_command.ExecuteReader
                    datarow = 0
                    While my_read.Read = True
                        item = ListView1.Items.Add(my_read.GetString("no_order"))
                        ' tanggal is a Date, so the text is converted implicitly using the current
                        ' culture before being reformatted as dd/MM/yyyy.
                        tanggal = my_read.GetString("deli_date")
                        item.SubItems.Add(Format(tanggal, "dd/MM/yyyy"))
                        tanggal = my_read.GetString("sp_date")
                        item.SubItems.Add(Format(tanggal, "dd/MM/yyyy"))
                        item.SubItems.Add(my_read.GetString("customer_code"))
                        ' customer_detail returns a "|"-separated string: fields 1 and 2 form the
                        ' name column, fields 3 and 4 form the address column, and field 0 is
                        ' skipped.
                        detail_customer = customer_detail(my_read.GetString("customer_code"))
                        item.SubItems.Add(Split(detail_customer, "|")(1) & " / " & Split(detail_customer, "|")(2))
                        item.SubItems.Add(Split(detail_customer, "|")(3) & " / " & Split(detail_customer, "|")(4))
                        item.SubItems.Add(my_read.GetString("asm_code"))
                        item.SubItems.Add(my_read.GetString("tm_code"))
                        item.SubItems.Add(my_read.GetString("db_code"))
                        item.SubItems.Add(my_read.GetString("pd_code"))
                        item.SubItems.Add(my_read.GetString("twoinone_code"))
                        item.SubItems.Add(my_read.GetString("canvas_code"))
                        item.SubItems.Add(my_read.GetString("spv_code"))
                        item.SubItems.Add(my_read.GetString("coordinator_code"))
                        item.SubItems.Add(my_read.GetString("verificator_code"))
                        item.SubItems.Add(my_read.GetString("collector_code"))
                        ' Codes 0 to 4 map to status words; any other value adds no subitem,
                        ' leaving that row's status column empty.
                        If my_read.GetString("status_actual_of_sales") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf my_read.GetString("status_actual_of_sales") = "1" Then
                            item.SubItems.Add("Accept")
                        ElseIf my_read.GetString("status_actual_of_sales") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf my_read.GetString("status_actual_of_sales") = "3" Then
                            item.SubItems.Add("Cancel")
                        ElseIf my_read.GetString("status_actual_of_sales") = "4" Then
                            item.SubItems.Add("Posting")
                        End If
                        ' The order number is kept in the row's Tag for later lookups; the next
                        ' line sets the same row again by index.
                        item.Tag = my_read.GetString("nomor_sales_order")
                        ListView1.Items.Item(datarow).Tag = my_read.GetString("nomor_sales_order")
                        ' Even rows get a light blue background and odd rows white, producing
                        ' alternating stripes.
                        If datarow Mod 2 = 0 Then
                            ListView1.Items.Item(datarow).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items.Item(datarow).BackColor = Color.White
                        End If
                        datarow = datarow + 1
                    End While
                    my_read.Close()
                    my_command.Dispose()
                    status = "done"
                Case "count"
                    jumlah_record = my_command.ExecuteScalar
                    status = Str(jumlah_record)
                    my_command.Dispose()
                ' Example with interval 50: 0 rows at limit_awal 0 hits the first branch, showing
                ' "0 - 0 dari 0" with all buttons off. 30 rows hits the second branch, showing "1
                ' - 30 dari 30". With limit_awal 50, limit_akhir 100 and 120 rows, the last branch
                ' shows "51 - 100 dari 120" and enables every button. With 80 rows, the third
                ' branch shows "51 - 80 dari 80", enabling first and previous only.
                Case "navigasi"
                    jumlah_record = my_command.ExecuteScalar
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
                    my_command.Dispose()
                    status = "done"
                Case Else
                    ' Statements such as updates are run through a reader and closed at once, and
                    ' their affected-row count is not returned.
                    my_read = my_command.ExecuteReader
                    my_read.Close()
                    my_command.Dispose()
                    status = "done"
            End Select
            ' Both connections are closed after every mode, so later calls must reopen them
            ' through the same path.
            conn.Close()
            conn2.Close()
        Else
            ' On a failed connection nothing in the form changes, and the list keeps whatever rows
            ' it showed before.
            status = "fail"
        End If
        execute_commandsql = status
    End Function
End Class
