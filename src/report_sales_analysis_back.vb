' Builds a paged sales-order report in a ListView, reading rows from MySQL through a connection
' whose settings come from a pipe-separated file. On load, the form sets the first page window,
' picks the first item of each filter combo, builds the 17 report columns and enables Button2 from
' the user's authorisation flag. execute_commandsql is the single entry point for SQL: one mode
' fills the grid, one returns a row count, one updates the pager label and buttons, and any other
' mode only executes. The paging window in limit_awal and limit_akhir, together with
' jumlah_record, is form-level state shared between the load handler and the navigasi mode.
Imports MySql.Data.MySqlClient
Partial Public Class report_sales_analysis_back
    Inherits System.Windows.Forms.Form

    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents first1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents previous1 As System.Windows.Forms.ToolStripButton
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

    ''' <summary>
    ''' limit_awal is the zero-based start of the current page and limit_akhir is its end.
    ''' jumlah_record holds the most recent total returned by the count or navigasi modes.
    ''' </summary>
    Dim limit_awal, limit_akhir, jumlah_record As Integer
    ''' <summary>
    ''' Page size. At load, limit_akhir starts at this value, giving a first window of 0 to 100.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' The row being built by the select mode. It lives at form level but is only written inside
    ''' the read loop.
    ''' </summary>
    Dim item As ListViewItem

    ''' <summary>
    ''' Returns True only when the file check passes, its text is not "rusak", and
    ''' connect.connect_database1 accepts the four extracted fields. Every other path returns False
    ''' without touching the grid.
    ''' </summary>
    Function konek_database() As Boolean
        Dim server, username, password, port As String
        ' The connection file must exist and must not read back as "rusak". Fields 1 to 4 of
        ' its pipe-separated text give server, user, password and port, and field 0 is
        ' skipped.
        If connect.cek_file_koneksi("vndlnx.dll") = True Then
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
    ''' Clears and rebuilds the grid's columns. It must run before the select mode fills rows,
    ''' because each row adds exactly one cell per column here, in this order.
    ''' </summary>
    Function DataGrid_datafield() As Boolean

        Dim header As New ColumnHeader

        ListView1.Columns.Clear()

        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True

        ' Widths are percentages of the grid's current width, so resizing the grid after this call
        ' leaves the columns at their old pixel widths.
        ListView1.Columns.Add("No Order", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("Delivery Date", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("Order Date", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Name", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Address", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("ASM Code", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("TM Code", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("DB Code", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("PD Code", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("Twoinone Code", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("Canvas Code", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("SPV Name", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("Coordinator Code", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("Verificator Name", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collector Name", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("Status Sales Order", pengaturan(5), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function

    ''' <summary>
    ''' Turns a percentage into a pixel width, truncated by Int. For example, a 950-pixel grid at 6
    ''' percent gives 950 * 6 / 100 = 57.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        pengaturan = Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Reads the first pipe field of Menu_Utama.ButtonItem84.Tag. "0" disables Button2, and any
    ''' other value, including an empty field, enables it.
    ''' </summary>
    Function autorisasi_user() As Boolean

        Dim otorisasi As String
        otorisasi = Split(Menu_Utama.ButtonItem84.Tag, "|")(0)
        If otorisasi = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If

    End Function

    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Starts paging on the first window, 0 to interval. The pager label shows the empty state
        ' until a navigasi query updates it.
        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ToolStripComboBox1.Text = "Process"
        ' The tag "0" matches status code 0, which the select mode shows as "Process", so text and
        ' tag describe the same status.
        ToolStripComboBox1.Tag = "0"
        ' Items(0) requires each combo to hold at least one item already; an empty list throws
        ' here.
        ComboBox1.Text = ComboBox1.Items(0).ToString
        ComboBox2.Text = ComboBox2.Items(0).ToString
        ComboBox3.Text = ComboBox3.Items(0).ToString
        ' Columns are built before any row can be loaded.
        Call DataGrid_datafield()
        TextBox3.Text = Year(Now)
        Call autorisasi_user()
        logging("Open form of report closing sales")
    End Sub

    ''' <summary>
    ''' Runs commandsql in the mode named by jenis_query and returns "done", the count as text, or
    ''' "fail" when no connection could be made. nama_tabel and customercode are not read.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String

        Dim query_sql As MySqlCommand
        Dim reader As MySqlDataReader
        Dim x As Integer
        Dim keterangan As String

        Dim sal As String = ""
        Dim details, customercode As String
        details = ""
        customercode = ""

        ' Closes the shared connection first, so the Open call below starts from a closed
        ' connection; MySqlConnection.Open throws if the connection is already open.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            query_sql = New MySqlCommand(commandsql, conn)

            Select Case jenis_query

                Case "select"
                    ' The grid is cleared before reading, so x stays equal to the index of the row
                    ' just added.
                    Me.ListView1.Items.Clear()
                    reader = query_sql.ExecuteReader
                    x = 0

                    Do While reader.Read

                        item = ListView1.Items.Add(reader.GetString("no_order"))
                        ' The date columns are read as strings and converted implicitly to Date,
                        ' so their text must parse under the current culture. The dates are then
                        ' shown as day/month/year.
                        Dim date1 As Date = reader.GetString("deli_date")
                        item.SubItems.Add(Format(date1, "dd/MM/yyyy"))

                        date1 = reader.GetString("sp_date")
                        item.SubItems.Add(Format(date1, "dd/MM/yyyy"))
                        item.SubItems.Add(reader.GetString("customer_code"))

                        ' customer_detail's result is treated as pipe-separated. Fields 1 and 2
                        ' are joined into the name cell and fields 3 and 4 into the address cell,
                        ' so it must yield at least five fields.
                        details = customer_detail(reader.GetString("customer_code"))

                        item.SubItems.Add(Split(details, "|")(1) + " / " + Split(details, "|")(2)) 'name customer
                        item.SubItems.Add(Split(details, "|")(3) + " / " + Split(details, "|")(4)) 'address customer
                        item.SubItems.Add(reader.GetString("asm_code"))
                        item.SubItems.Add(reader.GetString("tm_code"))
                        item.SubItems.Add(reader.GetString("db_code"))
                        item.SubItems.Add(reader.GetString("pd_code"))
                        item.SubItems.Add(reader.GetString("twoinone_code"))
                        item.SubItems.Add(reader.GetString("canvas_code"))
                        item.SubItems.Add(reader.GetString("spv_code"))
                        item.SubItems.Add(reader.GetString("coordinator_code"))
                        item.SubItems.Add(reader.GetString("verificator_code"))
                        item.SubItems.Add(reader.GetString("collector_code"))

                        ' Status codes 0 to 4 map to text. Any other code adds no cell, leaving
                        ' the last column blank for that row.
                        If reader.GetString("status_actual_of_sales") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf reader.GetString("status_actual_of_sales") = "1" Then
                            item.SubItems.Add("Accept")
                        ElseIf reader.GetString("status_actual_of_sales") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf reader.GetString("status_actual_of_sales") = "3" Then
                            item.SubItems.Add("Cancel")
                        ElseIf reader.GetString("status_actual_of_sales") = "4" Then
                            item.SubItems.Add("Posting")
                        End If

                        item.Tag = reader.GetString("nomor_sales_order")
                        ' Writes the same tag a second time, since Items(x) is the item just
                        ' added.
                        ListView1.Items(x).Tag = reader.GetString("nomor_sales_order")

                        ' Rows alternate colours: even indexes get light blue and odd indexes get
                        ' white.
                        If x Mod 2 = 0 Then
                            ListView1.Items(x).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(x).BackColor = Color.White
                        End If

                        x = x + 1
                    Loop

                    reader.Close()
                    query_sql.Dispose()
                    keterangan = "done"

                Case "count"

                    ' Str puts a leading space before non-negative numbers, so a count of 250 is
                    ' returned as " 250".
                    jumlah_record = query_sql.ExecuteScalar
                    keterangan = Str(jumlah_record)
                    query_sql.Dispose()

                Case "navigasi"
                    ' Sets the pager from the total and the current window. For example, 250
                    ' records with window 100 to 200 gives "101 - 200 dari 250" with all four
                    ' buttons enabled. 80 records on the first page gives "1 - 80 dari 80" with
                    ' all four disabled.
                    jumlah_record = query_sql.ExecuteScalar
                    ' When the window starts at or past the total, including the 0-record case,
                    ' the label shows the total three times and every button is disabled.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel1.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record <= interval Then
                        ToolStripLabel1.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
                        ToolStripLabel1.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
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
                        ToolStripLabel1.Text = (limit_awal + 1) & " - " & limit_akhir & " dari " & jumlah_record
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
                    query_sql.Dispose()
                    keterangan = "done"

                ' Any other mode runs the statement through a reader, closes it at once without
                ' reading rows, and reports "done".
                Case Else
                    reader = query_sql.ExecuteReader
                    reader.Close()
                    query_sql.Dispose()
                    keterangan = "done"
            End Select

            ' Both shared connections are closed after every mode that reached the database.
            conn.Close()
            conn2.Close()

        Else
            keterangan = "fail"
        End If

        Return keterangan

    End Function

    ''' <summary>
    ''' Changing the analysis type always clears TextBox1. Each type except "Product" refills
    ''' ComboBox4 with its sub-types, selects the first one, and shows TextBox1 and Label4.
    ''' "Product" hides all three, and any other text leaves their visibility as it was.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        TextBox1.Text = ""
        Select Case ComboBox1.Text
            Case "Product"
                ComboBox4.Visible = False
                TextBox1.Visible = False
                Label4.Visible = False
            Case "Salesperson"
                ComboBox4.Visible = True
                ComboBox4.Items.Clear()
                ComboBox4.Items.Add("ASM")
                ComboBox4.Items.Add("TM")
                ComboBox4.Items.Add("DB")
                ComboBox4.Items.Add("TwoinOne")
                ComboBox4.Items.Add("PD")
                ComboBox4.Items.Add("Canvas")
                ComboBox4.Text = "ASM"
                TextBox1.Visible = True
                Label4.Visible = True
            Case "Area"
                ComboBox4.Visible = True
                ComboBox4.Items.Clear()
                ComboBox4.Items.Add("Provinsi")
                ComboBox4.Items.Add("Kabupaten")
                ComboBox4.Text = "Provinsi"
                TextBox1.Visible = True
                Label4.Visible = True
            Case "Customer"
                ComboBox4.Visible = True
                ComboBox4.Items.Clear()
                ComboBox4.Items.Add("Customer")
                ComboBox4.Text = "Customer"
                TextBox1.Visible = True
                Label4.Visible = True
        End Select
    End Sub

End Class
