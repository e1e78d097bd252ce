' Shows a paged, checkbox list of the entry_actual_of_sales rows whose status is '0' and keeps the
' action and paging buttons in step with it. Load builds the columns and stores a base query in
' commandsql_umum. It then loads the first page with a "select" call and runs a count query
' through "navigasi" to set the page label and paging buttons. execute_commandsql does all
' database work: it closes conn, reconnects through konek_database, binds parameters, runs the
' query by kind and closes conn and conn2. Paging state is shared through limit_awal, limit_akhir,
' interval and jumlah_record, and first1 reuses both stored queries.
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient

Partial Public Class process_actual_of_sales_posting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the connection file exists, its text is not "rusak", and
    ''' connect_database1 accepts the values read from it. The text must hold at least five
    ''' "|"-separated fields, because index 4 is read for the port.
    ''' </summary>
    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") Then
            Dim password As String
            Dim port As String
            Dim server As String
            Dim username As String
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return (False)
            Else
                ' Field 0 of the connection text is not read here. Fields 1 to 4 are passed as
                ' server address, user name, password and port, and the file is read again for
                ' each field.
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                If connect_database1(server, username, password, port) Then
                    Return (True)
                Else
                    Return (False)
                End If
            End If
        Else
            Return (False)
        End If
    End Function

    Public Function autorisasi_user() As Boolean
        ' Field 0 of the "|"-separated Tag on Menu_Utama.ButtonItem49 decides the four action
        ' buttons: "0" turns them off and any other value turns them on, whether or not the list
        ' has rows. Load calls this after entry_actual_of_sales_Active_True, so this result is the
        ' one that stays.
        If Split(Menu_Utama.ButtonItem49.Tag, "|")(0) = "0" Then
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

    Public Function entry_actual_of_sales_Active_True() As Boolean
        ' The action buttons are on only when the current page has at least one row.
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

        ' ToolStrip3 is turned on in both cases.
        ToolStrip3.Enabled = True
    End Function

    ''' <summary>
    ''' Rebuilds all columns from scratch. Their order must match the order in which
    ''' execute_commandsql adds subitems, and the indexes used by pengecekan_warehouse (4 for
    ''' warehouse code, 6 for delivery date). Columns from "kode provinsi" onward get width 0, so
    ''' they hold data without being seen.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        Dim ColHead As New ColumnHeader

        ListView1.Columns.Clear()

        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.CheckBoxes = True

        ListView1.Columns.Add("Sales Order", pengaturan(8), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Code", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Deliveryman Code", pengaturan(8), HorizontalAlignment.Left)
        ListView1.Columns.Add("Helper Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Warehouse Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Truck Number", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Deli. Date", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Due. Date", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Veri. Date", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("No. SPB", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("No. RO", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("No. RPF", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Note", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Diskon", pengaturan(6), HorizontalAlignment.Right)
        ListView1.Columns.Add("Total", pengaturan(6), HorizontalAlignment.Right)
        ListView1.Columns.Add("Status", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode provinsi", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode kabupaten", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode kecamatan", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode desa", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode asm", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode tm", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode db", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode twoinone", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode pd", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode canvas", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode spv", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode coordinator", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode verificator", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("kode collector", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("sp date", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("dp", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("nomor sales order", pengaturan(0), HorizontalAlignment.Left)

        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    Function pengaturan(ByVal persen As Integer) As Integer
        ' Converts a percentage into pixels of the list's current width, with Int dropping the
        ' fraction. For example, a list 900 pixels wide with 15 gives 135.
        Return Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' colom is a row index, not a column index. Besides returning the result, this sets the shared
    ''' cek_valid flag to the same value.
    ''' </summary>
    Function pengecekan_warehouse(ByVal colom As Integer) As Boolean
        If ListView1.Items(colom).SubItems(4).Text = "" Or String.IsNullOrEmpty(ListView1.Items(colom).SubItems(4).Text) Then
            cek_valid = False
            Return False
        ElseIf ListView1.Items(colom).SubItems(6).Text = "" Or ListView1.Items(colom).SubItems(6).Text = "00/00/0000" Or String.IsNullOrEmpty(ListView1.Items(colom).SubItems(6).Text) Then
            cek_valid = False
            Return False
        Else
            cek_valid = True
            Return True
        End If
    End Function

    ''' <summary>
    ''' jenis_query selects the behaviour. "select" fills ListView1 and returns "done". "count"
    ''' returns the count as text. "navigasi" sets the page label and paging buttons and returns
    ''' "done". Any other value runs the statement and returns "done". When konek_database fails,
    ''' nothing runs and the result is "fail".
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String, ByVal ParamArray nilai() As Object) As String
        Dim createCommand As MySqlCommand
        Dim cnt As Integer
        Dim FieldHelper As String = ""
        Dim reader As MySqlDataReader
        Dim hasil As String = ""
        Dim tanggal As Date
        ' Each call begins from a closed connection. An ADO.NET connection that is already open
        ' throws when Open is called again.
        conn.Close()
        If konek_database() Then
            conn.Open()
            createCommand = New MySqlCommand(commandsql, conn)
            ' @p0, @p1 ... are the values given.
            For i As Integer = 0 To UBound(nilai)
                ' When no values are passed, nilai is empty and UBound gives -1, so no parameters
                ' are added.
                createCommand.Parameters.AddWithValue("@p" & i, nilai(i))
            Next
            Select Case jenis_query
                Case "select"
                    ' The list is cleared first, so each page replaces the previous one instead of
                    ' adding to it.
                    ListView1.Items.Clear()
                    reader = createCommand.ExecuteReader

                    cnt = 0

                    Do While reader.Read
                        item = ListView1.Items.Add(reader.GetString("no_order"))
                        item.SubItems.Add(reader.GetString("customer_code"))
                        item.SubItems.Add(reader.GetString("deliveryman_code"))
                        item.SubItems.Add(reader.GetString("helper_code"))
                        item.SubItems.Add(reader.GetString("warehouse_code"))
                        item.SubItems.Add(reader.GetString("truck_number"))

                        ' A date in year 9998 is shown as "00/00/0000" instead of a real date.
                        ' Other dates are formatted day first as dd/MM/yyyy.
                        tanggal = CDate(reader.GetString("deli_date"))
                        If tanggal.Year = 9998 Then
                            item.SubItems.Add("00/00/0000")
                        Else
                            item.SubItems.Add(Format(tanggal, "dd/MM/yyyy"))
                        End If

                        tanggal = CDate(reader.GetString("due_date"))
                        If tanggal.Year = 9998 Then
                            item.SubItems.Add("00/00/0000")
                        Else
                            item.SubItems.Add(Format(tanggal, "dd/MM/yyyy"))
                        End If

                        tanggal = CDate(reader.GetString("veri_date"))
                        If tanggal.Year = 9998 Then
                            item.SubItems.Add("00/00/0000")
                        Else
                            item.SubItems.Add(Format(tanggal, "dd/MM/yyyy"))
                        End If

                        item.SubItems.Add(reader.GetString("no_spb"))
                        item.SubItems.Add(reader.GetString("no_ro"))
                        item.SubItems.Add(reader.GetString("no_rpf"))
                        item.SubItems.Add(reader.GetString("note"))
                        item.SubItems.Add(reader.GetString("diskon"))

                        ' A total of exactly "0" is shown as is. Any other total goes through
                        ' format_currency.
                        If reader.GetString("total") = "0" Then
                            item.SubItems.Add("0")
                        Else
                            item.SubItems.Add(format_currency(reader.GetString("total")))
                        End If

                        ' Status codes 0 to 3 become Process, Accept, Reject and Cancel. Any other
                        ' code adds no subitem, so every later value moves one column to the left.
                        If reader.GetString("status_actual_of_sales") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf reader.GetString("status_actual_of_sales") = "1" Then
                            item.SubItems.Add("Accept")
                        ElseIf reader.GetString("status_actual_of_sales") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf reader.GetString("status_actual_of_sales") = "3" Then
                            item.SubItems.Add("Cancel")
                        End If

                        item.SubItems.Add(reader.GetString("kode_provinsi"))
                        item.SubItems.Add(reader.GetString("kode_kabupaten"))
                        item.SubItems.Add(reader.GetString("kode_kecamatan"))
                        item.SubItems.Add(reader.GetString("kode_desa"))
                        item.SubItems.Add(reader.GetString("asm_code"))
                        item.SubItems.Add(reader.GetString("tm_code"))
                        item.SubItems.Add(reader.GetString("db_code"))
                        item.SubItems.Add(reader.GetString("twoinone_code"))
                        item.SubItems.Add(reader.GetString("pd_code"))
                        item.SubItems.Add(reader.GetString("canvas_code"))
                        item.SubItems.Add(reader.GetString("spv_code"))
                        item.SubItems.Add(reader.GetString("coordinator_code"))
                        item.SubItems.Add(reader.GetString("verificator_code"))
                        item.SubItems.Add(reader.GetString("collector_code"))
                        item.SubItems.Add(reader.GetString("sp_date"))
                        item.SubItems.Add(reader.GetString("dp"))
                        item.SubItems.Add(reader.GetString("nomor_sales_order"))

                        ' The Tag holds the same sales order number as the last subitem, so code
                        ' holding only the item can reach it.
                        item.Tag = reader.GetString("nomor_sales_order")

                        ' cnt starts at 0 after the list is cleared, so it equals the index of the
                        ' item just added. Even rows are shaded light blue and odd rows are white.
                        If cnt Mod 2 = 0 Then
                            ListView1.Items(cnt).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(cnt).BackColor = Color.White
                        End If

                        cnt = cnt + 1
                    Loop
                    reader.Close()
                    createCommand.Dispose()
                    hasil = "done"
                Case "count"
                    ' The scalar is kept in the shared jumlah_record. Str puts a leading space
                    ' before non-negative numbers, so 55 is returned as " 55".
                    jumlah_record = createCommand.ExecuteScalar()
                    hasil = Str(jumlah_record)
                    createCommand.Dispose()
                Case "navigasi"
                    jumlah_record = createCommand.ExecuteScalar()

                    ' The label reads "first - last dari total". With interval 20, limit_awal 20,
                    ' limit_akhir 40 and 55 rows, the last branch shows "21 - 40 dari 55" with all
                    ' buttons on. With 0 rows, this branch shows "0 - 0 dari 0" and turns next and last
                    ' off; first and previous stay on while limit_awal is above 0.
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
                    ElseIf (jumlah_record >= limit_awal) And (jumlah_record <= limit_akhir) Then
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
                    createCommand.Dispose()
                    hasil = "done"
                Case Else
                    ' The statement runs through a reader that is closed at once, so any rows it
                    ' would return are discarded.
                    reader = createCommand.ExecuteReader
                    reader.Close()
                    createCommand.Dispose()
                    hasil = "done"
            End Select
            ' conn2 is closed as well, although this method never opens it.
            conn.Close()
            conn2.Close()
        Else
            hasil = "fail"
        End If
        Return hasil
    End Function

    Private Sub transaksi_entry_actual_of_sales_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Puts back the same Tag and KeyPreview values that Load sets.
        Me.Tag = ""
        Me.KeyPreview = False
    End Sub

    Private Sub entry_actual_of_sales_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then

        ElseIf e.KeyCode = Keys.F2 Then

        ElseIf e.KeyCode = Keys.F3 Then

        End If
    End Sub

    Private Sub transaksi_entry_actual_of_sales_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape closes the form. With KeyPreview False, this handler only sees keys the form
        ' itself receives, not keys typed into its child controls.
        If Asc(e.KeyChar) = Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub entry_actual_of_sales_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' The form is given a fixed size before the columns are built, because pengaturan
            ' sizes each column from the list's current width.
            .Height = 660
            .Width = 962
        End With

        button = 10
        DataGrid_datafield()
        ' Paging starts on the first page: row offset 0, with the end set one interval later.
        limit_awal = 0
        limit_akhir = interval

        Dim commandsql As String

        ' "ADM" sees every pending row. Any other branch code sees only rows whose
        ' nomor_sales_order starts with that code and a dash. For example, "B1" becomes the
        ' pattern "B1-%". Appending "" turns Nothing into an empty string before it is escaped.
        If kode_branc = "ADM" Then
            commandsql_umum = "select * from entry_actual_of_sales  where status_actual_of_sales = '0' order by due_date, no_order asc"
        Else
            commandsql_umum = "select * from entry_actual_of_sales  where nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc & "") & "-%' and status_actual_of_sales = '0' order by due_date, no_order asc"
        End If

        Me.Tag = ""
        Me.KeyPreview = False

        ' MySQL reads "limit offset,count". With limit_awal 0 and interval 20, this gives "limit
        ' 0,20", which returns rows 1 to 20 in due_date, no_order order.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

        If execute_commandsql(commandsql, "select", "") = "done" Then
            entry_actual_of_sales_Active_True()
            If kode_branc = "ADM" Then
                ' The count query uses the same filter as commandsql_umum, and its order by does
                ' not change the count. It is kept in commandsql_umumqount so the paging handlers
                ' can run it again.
                commandsql_umumqount = "select count(*) from entry_actual_of_sales where status_actual_of_sales = '0' order by no_order"
            Else
                commandsql_umumqount = "select count(*) from entry_actual_of_sales where nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc & "") & "-%' and status_actual_of_sales = '0' order by no_order"
            End If
            ' The label and paging buttons are only set after the first page loaded successfully.
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else

        End If
        ' This runs whether or not the load succeeded, so the user's permission always decides the
        ' final state of the action buttons.
        autorisasi_user()

        ' The opening is logged only after the list and buttons are set up.
        logging("Open form of process actual of sales posting")
    End Sub

    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        ' Returns to the first page. Because limit_akhir equals interval here, the limit clause
        ' below is the same one Load uses.
        limit_awal = 0
        limit_akhir = interval

        Dim commandsql As String

        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        ' The count is run again so the label and buttons match the reloaded page.
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

End Class
