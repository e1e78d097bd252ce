' Loads and drives a report form that lists sales orders from a MySQL database in a ListView, with
' paging controls and cascading region filters. On load it sets the paging window, picks the
' branch scope from the main menu's status label, fills the province list and then triggers
' Button6_Click to run the first search. execute_commandsql is the shared database entry point:
' the jenis_query argument selects whether it fills ListView1, returns a row count or updates the
' paging label and buttons. The paging state lives in the form fields limit_awal, limit_akhir,
' interval and jumlah_record.
Imports MySql.Data.MySqlClient
Partial Public Class report_populasi_product
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Zero-based offset of the first row on the current page; the label shows it plus one.
    ''' </summary>
    Dim limit_awal As Integer
    ''' <summary>
    ''' End offset of the current page, kept at limit_awal + interval.
    ''' </summary>
    Dim limit_akhir As Integer
    Dim jumlah_record As Integer
    ''' <summary>
    ''' Page size; with 100, the first page covers offsets 0 to 100.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Branch code for non-admin users, copied from the main menu's status label tag.
    ''' </summary>
    Dim kode_branc As String
    ''' <summary>
    ''' Row reused by each pass of the reader loop in execute_commandsql.
    ''' </summary>
    Dim item As ListViewItem

    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        limit_awal = 0
        limit_akhir = interval
        ' Label format is "first - last dari total", the same shape the "navigasi" branch writes.
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ToolStripComboBox1.Text = "Process"
        ' Tag "0" pairs with the text "Process", matching status code 0 in the status mapping of
        ' execute_commandsql.
        ToolStripComboBox1.Tag = "0"
        ' Items(0) throws if a combo has no items, so each of these three combos needs at least
        ' one entry.
        Me.ComboBox1.Text = Me.ComboBox1.Items(0).ToString
        Me.ComboBox2.Text = Me.ComboBox2.Items(0).ToString
        Me.ComboBox3.Text = Me.ComboBox3.Items(0).ToString

        ' Only the "ADM" tag shows the branch chooser; for any other value the tag itself becomes
        ' the branch code.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Label3.Visible = True
            ComboBox5.Visible = True
            Call cek_branc()

        Else
            Label3.Visible = False
            ComboBox5.Visible = False
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag

        End If
        Dim QUERY_PROVINSI As String
        Dim COMMAND_PROVINSI As MySqlCommand
        Dim DATA_PROVINSI As MySqlDataReader
        ComboBox8.Items.Clear()
        QUERY_PROVINSI = "select count(*) from master_provinsi"
        ' The count query runs first. Its result comes back through Str, for example " 5", and Val
        ' turns that back into 5. A failed connection returns "fail", which Val reads as 0, so the
        ' province list is just cleared.
        If Not Val(execute_commandsql(QUERY_PROVINSI, "count", "")) = 0 Then
            connect.conn.Open()
            QUERY_PROVINSI = "select *from master_provinsi order by nama_provinsi asc"
            COMMAND_PROVINSI = New MySqlCommand(QUERY_PROVINSI, conn)
            DATA_PROVINSI = COMMAND_PROVINSI.ExecuteReader
            ' A leading empty entry lets the user choose no province.
            ComboBox8.Items.Add("")
            While DATA_PROVINSI.Read
                ComboBox8.Items.Add(DATA_PROVINSI.GetString("nama_provinsi"))
            End While
            DATA_PROVINSI.Close()
            COMMAND_PROVINSI.Dispose()
            connect.conn.Close()
        Else
            ComboBox8.Items.Clear()
        End If
        ' The search handler is called with Nothing for both arguments, so it must not use sender
        ' or e.
        Call Button6_Click(Nothing, Nothing)
        Call DataGrid_datafield()
        Me.TextBox3.Text = Year(Now)
        Call autorisasi_user()

        logging("Open form of report sales analysis")
    End Sub

    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim COMMAND_SQL As MySqlCommand
        Dim message As String = ""
        Dim index1 As Integer
        Dim message_customer As String = ""
        Dim EXECUTE_SELECT As MySqlDataReader
        Dim statusbaca As String = ""
        ' Closes the connection first so the Open below does not fail when an earlier call left it
        ' open.
        conn.Close()
        If (konek_database()) Then
            conn.Open()
            COMMAND_SQL = New MySqlCommand(commandsql, conn)
            ' "select" fills ListView1, "count" returns the scalar as text, "navigasi" updates the
            ' paging label and buttons, and any other value runs the command and discards its
            ' reader.
            Select Case jenis_query
                Case "select"
                    ' Clearing first keeps index1 equal to the position of each newly added item,
                    ' which the Tag and colour lines depend on.
                    ListView1.Items.Clear()
                    EXECUTE_SELECT = COMMAND_SQL.ExecuteReader
                    index1 = 0

                    While EXECUTE_SELECT.Read

                        item = ListView1.Items.Add(EXECUTE_SELECT.GetString("no_order"))
                        ' CDate parses the stored text with the current culture before it is
                        ' reformatted as dd/MM/yyyy.
                        item.SubItems.Add(Format(CDate(EXECUTE_SELECT.GetString("deli_date")), "dd/MM/yyyy"))
                        item.SubItems.Add(Format(CDate(EXECUTE_SELECT.GetString("sp_date")), "dd/MM/yyyy"))

                        item.SubItems.Add(EXECUTE_SELECT.GetString("customer_code"))
                        message_customer = customer_detail(EXECUTE_SELECT.GetString("customer_code"))

                        ' customer_detail returns fields joined by "|". Pieces 1 to 4 are shown in
                        ' two "a / b" columns, so the string needs at least five pieces.
                        item.SubItems.Add(Split(message_customer, "|")(1) & " / " & Split(message_customer, "|")(2))
                        item.SubItems.Add(Split(message_customer, "|")(3) & " / " & Split(message_customer, "|")(4))

                        item.SubItems.Add(EXECUTE_SELECT.GetString("asm_code"))
                        item.SubItems.Add(EXECUTE_SELECT.GetString("tm_code"))

                        item.SubItems.Add(EXECUTE_SELECT.GetString("db_code"))
                        item.SubItems.Add(EXECUTE_SELECT.GetString("pd_code"))
                        item.SubItems.Add(EXECUTE_SELECT.GetString("twoinone_code"))
                        item.SubItems.Add(EXECUTE_SELECT.GetString("canvas_code"))
                        item.SubItems.Add(EXECUTE_SELECT.GetString("spv_code"))
                        item.SubItems.Add(EXECUTE_SELECT.GetString("coordinator_code"))
                        item.SubItems.Add(EXECUTE_SELECT.GetString("verificator_code"))
                        item.SubItems.Add(EXECUTE_SELECT.GetString("collector_code"))
                        ' Status codes 0 to 4 map to text. Any other value adds no sub-item, which
                        ' leaves the status column blank for that row.
                        If EXECUTE_SELECT.GetString("status_actual_of_sales") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf EXECUTE_SELECT.GetString("status_actual_of_sales") = "1" Then
                            item.SubItems.Add("Accept")
                        ElseIf EXECUTE_SELECT.GetString("status_actual_of_sales") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf EXECUTE_SELECT.GetString("status_actual_of_sales") = "3" Then
                            item.SubItems.Add("Cancel")
                        ElseIf EXECUTE_SELECT.GetString("status_actual_of_sales") = "4" Then
                            item.SubItems.Add("Posting")
                        End If
                        item.Tag = EXECUTE_SELECT.GetString("nomor_sales_order")
                        ListView1.Items(index1).Tag = EXECUTE_SELECT.GetString("nomor_sales_order")
                        ' Even rows get a light blue background and odd rows white, which gives a
                        ' striped list.
                        If index1 Mod 2 = 0 Then
                            ListView1.Items(index1).BackColor = System.Drawing.Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(index1).BackColor = System.Drawing.Color.White
                        End If
                        index1 += 1

                    End While
                    EXECUTE_SELECT.Close()
                    COMMAND_SQL.Dispose()
                    statusbaca = "done"
                Case "count"
                    ' ExecuteScalar is converted to Integer and stored in jumlah_record, so the
                    ' paging code later sees this total.
                    jumlah_record = COMMAND_SQL.ExecuteScalar
                    statusbaca = Str(jumlah_record)
                    COMMAND_SQL.Dispose()
                Case "navigasi"

                    jumlah_record = COMMAND_SQL.ExecuteScalar

                    ' An offset past the total, for example 0 records at offset 0, shows "0 - 0
                    ' dari 0" and disables every paging button.
                    If jumlah_record <= limit_awal Then

                        ToolStripLabel1.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    Else
                        ' A total that fits in one page, for example 80, shows "1 - 80 dari 80"
                        ' with all buttons disabled.
                        If jumlah_record <= interval Then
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
                            Else
                                If jumlah_record = limit_akhir Then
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
                            End If
                        ElseIf jumlah_record > limit_akhir Then
                            ToolStripLabel1.Text = (limit_awal + 1) & " - " & limit_akhir & " dari " & jumlah_record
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
                    COMMAND_SQL.Dispose()
                    statusbaca = "done"
                Case Else
                    EXECUTE_SELECT = COMMAND_SQL.ExecuteReader
                    EXECUTE_SELECT.Close()
                    COMMAND_SQL.Dispose()
                    statusbaca = "done"
            End Select

            conn.Close()
            conn2.Close()
        Else

            ' Returned when konek_database reports no connection. Nothing is opened or closed in
            ' that case.
            statusbaca = "fail"

        End If
        Return statusbaca
    End Function

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Filter levels run Provinsi, Kabupaten, Kecamatan, Desa. Each deeper level enables one
        ' more combo and button pair (8/1, 7/3, 6/4, 4/5), and choosing a level clears the text
        ' and items of the combos below it.
        Select Case Me.ComboBox1.Text
            Case "Provinsi"
                ComboBox8.Enabled = True
                Button1.Enabled = True
                ComboBox7.Enabled = False
                Button3.Enabled = False
                ComboBox6.Enabled = False
                Button4.Enabled = False
                ComboBox4.Enabled = False
                Button5.Enabled = False
                ComboBox7.Text = ""
                ComboBox7.Items.Clear()
                ComboBox6.Text = ""
                ComboBox6.Items.Clear()
                ComboBox4.Text = ""
                ComboBox4.Items.Clear()
            Case "Kabupaten"
                ComboBox8.Enabled = True
                Button1.Enabled = True
                ComboBox7.Enabled = True
                Button3.Enabled = True
                ComboBox6.Enabled = False
                Button4.Enabled = False
                ComboBox4.Enabled = False
                Button5.Enabled = False
                ComboBox6.Text = ""
                ComboBox6.Items.Clear()
                ComboBox4.Text = ""
                ComboBox4.Items.Clear()
            Case "Kecamatan"
                ComboBox8.Enabled = True
                Button1.Enabled = True
                ComboBox7.Enabled = True
                Button3.Enabled = True
                ComboBox6.Enabled = True
                Button4.Enabled = True
                ComboBox4.Enabled = False
                Button5.Enabled = False
                ComboBox4.Text = ""
                ComboBox4.Items.Clear()
            ' At the deepest level every filter is enabled and nothing is cleared.
            Case "Desa"
                ComboBox8.Enabled = True
                Button1.Enabled = True
                ComboBox7.Enabled = True
                Button3.Enabled = True
                ComboBox6.Enabled = True
                Button4.Enabled = True
                ComboBox4.Enabled = True
                Button5.Enabled = True
        End Select
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        ' Errors inside this handler are ignored and execution moves on to the next statement.
        On Error Resume Next

        ' Leaves the handler when the list is empty or no row is selected.
        If ListView1.Items.Count = 0 Then Exit Sub
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
    End Sub
End Class
