' Lists inventory transaction documents still at status 0, one page of up to 100 rows at a time,
' and lets the user accept, reject or cancel them. Every list and count query goes through
' execute_commandsql, which reconnects and then fills ListView1, stores the total in
' jumlah_record, or sets the page label and the four navigation buttons from limit_awal,
' limit_akhir and interval. Accepting a document sets its status to 1 and adds each item line's
' quantity to the stock column chosen by the document type, with product sets expanded into their
' parts. All of this runs in one transaction per document on conn2. After any action, refreshall
' reloads the current page and recomputes its navigation state.
Imports MySql.Data.MySqlClient

Public Class process_inventory_transactions_posting

    ''' <summary>
    ''' Holds the row being built in the select branch of execute_commandsql, so after a load it
    ''' refers to the last row added.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' Set to 10 when the form loads and to 2 just before the detail form opens.
    ''' </summary>
    Dim button As Byte
    Dim button_foto As Byte
    ''' <summary>
    ''' Receives the Tag of the selected row, which is its no_document, when the detail form is
    ''' opened.
    ''' </summary>
    Dim id As String
    ''' <summary>
    ''' limit_awal is the zero-based row offset used in the LIMIT clause. limit_akhir is the index
    ''' just past the page's last row and feeds the page label and button states. jumlah_record is
    ''' the total from the last count or navigasi query.
    ''' </summary>
    Dim limit_awal As Integer = 0
    Dim limit_akhir As Integer = 1
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size: next and previous move by this many rows, and most page loads ask for this many.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' commandsql_umum is the list query without its LIMIT, and commandsql_umumqount counts the
    ''' same rows. Load and refreshall rebuild both from kode_branc, and the paging handlers reuse
    ''' them unchanged.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String

    ''' <summary>
    ''' Returns True only when the connection file exists, the read of it is not the marker "rusak",
    ''' and connect.connect_database1 returns True for the fields of that read.
    ''' </summary>
    Public Function konek_database() As Boolean
        If connect.cek_file_koneksi("vndlnx.dll") Then
            If connect.baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else

                Dim server(), password(), port(), username() As String

                server = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")
                username = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")
                password = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")
                port = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")
                ' Fields 1 to 4 of the split line are passed as server, user, password and
                ' port, and field 0 is not passed. The four arrays hold the same split, so
                ' each one only supplies its own index.
                If connect.connect_database1(server(1), username(2), password(3), port(4)) = True Then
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
    ''' The first pipe-separated field of Menu_Utama.ButtonItem91.Tag decides access: "0" disables
    ''' Yes, Yes to all, Reject and Cancel, and any other value enables them. Load calls this after
    ''' inventory_transactions_Active_True, so this result replaces the row-count setting in either
    ''' direction.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem91.Tag, "|")(0) = "0" Then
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
    ''' Enables the four action buttons only when the current page has rows. ToolStrip3 is
    ''' re-enabled in every case.
    ''' </summary>
    Public Function inventory_transactions_Active_True() As Boolean
        If ListView1.Items.Count() = 0 Then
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
    ''' Rebuilds the six columns and their widths. yes1_Click and yestoall1_Click read SubItems(1)
    ''' as the document type and SubItems(3) as the warehouse code, so the column order here must
    ''' stay in step with the order in which execute_commandsql adds subitems.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        Dim objListColumn As New ColumnHeader
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.CheckBoxes = True

        ' Widths are percentages of ListView1.Width and add up to 100. For a 900-pixel list,
        ' pengaturan(20) gives 180 and pengaturan(15) gives 135.
        ListView1.Columns.Add("No Documents", pengaturan(20), HorizontalAlignment.Left)
        ListView1.Columns.Add("Type Of Document", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Document Date", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Warehouse Code", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Warehouse Name", pengaturan(20), HorizontalAlignment.Left)
        ListView1.Columns.Add("Status", pengaturan(15), HorizontalAlignment.Left)

        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Converts a percentage of the current ListView1 width to pixels and drops any fraction: a
    ''' width of 901 at 15 gives 135.15, which is returned as 135.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Runs one SQL string on a fresh connection and routes it by jenis_query. "select" refills
    ''' ListView1 and returns "done". "count" stores the scalar in jumlah_record and returns it
    ''' through Str, which keeps a leading space for positive numbers, so 250 comes back as " 250".
    ''' "navigasi" stores the scalar and updates the paging controls. Any other value just executes
    ''' the statement. The result is "fail" only when konek_database returns False.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim command As MySqlCommand
        Dim reader As MySqlDataReader
        Dim i As Integer
        Dim hasil As String
        Dim date_data As Date

        hasil = ""

        ' conn is closed first so that the Open below never meets a connection that is already
        ' open, which the library refuses.
        connect.conn.Close()

        If konek_database() = True Then
            connect.conn.Open()
            command = New MySqlCommand(commandsql, connect.conn)
            Select Case jenis_query
                Case "select"
                    ' Clearing first keeps i equal to the index of the row just added, and the
                    ' striping below relies on that.
                    ListView1.Items.Clear()
                    ' The reader stays open on conn until every row has been copied, so nothing
                    ' else may run on conn inside this loop.
                    reader = command.ExecuteReader
                    i = 0
                    Dim kode_branc As String = ""
                    Dim informasi_branc As String = ""
                    While reader.Read
                        item = ListView1.Items.Add(reader.GetString("no_document"))
                        item.SubItems.Add(reader.GetString("type_of_document"))
                        ' The column text goes through Visual Basic's implicit String-to-Date
                        ' conversion and is then shown as dd/MM/yyyy.
                        date_data = reader.GetString("document_date")
                        item.SubItems.Add(Format(date_data, "dd/MM/yyyy"))
                        item.SubItems.Add(reader.GetString("warehouse_code"))
                        ' The warehouse name is the second pipe-separated field that
                        ' global1.warehouse_detail returns for this row's warehouse code.
                        informasi_branc = global1.warehouse_detail(reader.GetString("warehouse_code"))
                        item.SubItems.Add(Split(informasi_branc, "|")(1))
                        ' Status codes 0 to 4 map to display words. Any other code adds no Status
                        ' subitem, so that row has one column fewer.
                        If reader.GetString("status") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf reader.GetString("status") = "1" Then
                            item.SubItems.Add("Accept")
                        ElseIf reader.GetString("status") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf reader.GetString("status") = "3" Then
                            item.SubItems.Add("Cancel")
                        ElseIf reader.GetString("status") = "4" Then
                            item.SubItems.Add("Posting")
                        End If
                        ' Tag repeats no_document. ToolStripButton1_Click passes both Text and Tag
                        ' on to the detail form.
                        item.Tag = reader.GetString("no_document")
                        ' Even rows get a light blue background and odd rows white.
                        ' ListView1_ColumnClick repaints the same pattern after sorting.
                        If i Mod 2 = 0 Then
                            ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(i).BackColor = Color.White
                        End If
                        i = i + 1
                    End While
                    reader.Close()
                    command.Dispose()
                    hasil = "done"
                Case "count"
                    ' The count from ExecuteScalar is converted into the Integer jumlah_record,
                    ' which last1_Click and next1_Click read later.
                    jumlah_record = command.ExecuteScalar()
                    hasil = Str(jumlah_record)
                    command.Dispose()
                Case "navigasi"
                    ' navigasi only sets the label and buttons and loads no rows, so callers run
                    ' it after the select for the same page.
                    jumlah_record = command.ExecuteScalar()
                    ' Reached when the total no longer exceeds the offset. For example, with 0
                    ' rows at offset 0 the label reads "0 - 0 dari 0" and Next and Last are turned
                    ' off.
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
                    command.Dispose()
                    hasil = "done"
                ' Any other jenis_query value, such as "update" from reject_Click and
                ' cancel1_Click, runs the statement through ExecuteReader and closes the reader
                ' straight away.
                Case Else
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()
                    hasil = "done"
            End Select
            ' Both conn and conn2 are closed at the end of each successful connection, so this
            ' method leaves neither of them open between calls.
            connect.conn.Close()
            connect.conn2.Close()
        Else
            hasil = "fail"
        End If
        Return hasil
    End Function

    ''' <summary>
    ''' Restores the same Tag and KeyPreview values that Load sets.
    ''' </summary>
    Private Sub transaksi_inventory_transactions_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Tag = ""
        Me.KeyPreview = False
    End Sub

    ''' <summary>
    ''' F1, F2 and F3 are tested, but none of them triggers any action.
    ''' </summary>
    Private Sub inventory_transactions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.F1 Then
        ElseIf e.KeyCode = Keys.F2 Then
        ElseIf e.KeyCode = Keys.F3 Then
        End If
    End Sub


    ''' <summary>
    ''' Escape (character 27) closes the form.
    ''' </summary>
    Private Sub transaksi_inventory_transactions_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = Chr(27) Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Branch code read from the main menu's status label Tag when the form object is created.
    ''' "ADM" lists every document; any other code lists only the documents whose number starts with
    ''' that code and a hyphen.
    ''' </summary>
    Dim kode_branc As String = Menu_Utama.ToolStripStatusLabel5.Tag

    ''' <summary>
    ''' Sets the size and builds the columns, then resets to the first page and builds both queries
    ''' from kode_branc. It loads the page and, only if that load returns "done", the navigation
    ''' state. autorisasi_user runs last in either case.
    ''' </summary>
    Private Sub inventory_transactions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Height = 660
        Me.Width = 962

        button = 10
        DataGrid_datafield()

        limit_awal = 0
        limit_akhir = interval

        ' For a branch code such as B01, the filter becomes no_document like 'B01-%', with the
        ' code escaped before it is joined into the query.
        If kode_branc = "ADM" Then
            commandsql_umum = "select * from entry_inventory_transactions where status = '0' order by no_document asc"
        Else
            commandsql_umum = "select * from entry_inventory_transactions where no_document like '" & MySqlHelper.EscapeString(kode_branc & "") & "-%' and status = '0' order by no_document asc"
        End If

        Me.Tag = ""
        Me.KeyPreview = False

        ' The first page starts at offset 0 and asks for interval rows.
        If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") = "done" Then
            inventory_transactions_Active_True()
            If kode_branc = "ADM" Then
                commandsql_umumqount = "select count(*) from entry_inventory_transactions where status = '0' order by no_document"
            Else
                commandsql_umumqount = "select count(*) from entry_inventory_transactions where no_document like '" & MySqlHelper.EscapeString(kode_branc & "") & "-%' and status = '0' order by no_document"
            End If
            ' Runs after the select so the label and buttons describe the rows that are now shown.
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
        End If
        ' Runs after the row-count button states are set, so the user's access decides the final
        ' state of the action buttons.
        autorisasi_user()
        global1.logging("Open form of process inventory transactions posting")
    End Sub

  
    ''' <summary>
    ''' Returns to offset 0. Here the LIMIT row count is limit_akhir, which equals interval at this
    ''' point.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click

        limit_awal = 0
        limit_akhir = interval
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Posts each checked document: its status becomes 1, and each item line with a non-zero
    ''' quantity changes stock in the document's warehouse. Documents commit one at a time. An error
    ''' rolls back only the failing document and rethrows, so documents posted before it stay
    ''' posted, and no log line or refresh follows.
    ''' </summary>
    Private Sub yes1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yes1.Click
        Dim commandsql, commandsql_second, commandsql_third As String
        Dim data As String = ""
        ' With nothing checked, the handler returns without touching the database.
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        Else
            For i As Integer = 0 To ListView1.Items.Count - 1
                If ListView1.Items(i).Checked = True Then
                    ' The status and every stock change of the document are written through conn2 in
                    ' one transaction: an error in the stock updates below rolls them all back, and the
                    ' document stays at status 0 to be posted again.
                    If Not connect.conn2.State = ConnectionState.Open Then
                        connect.conn2.Open()
                    End If
                    Dim trans As MySqlTransaction = connect.conn2.BeginTransaction()
                    Try
                    commandsql = "update entry_inventory_transactions set status = '1' where no_document= '" & MySqlHelper.EscapeString(ListView1.Items(i).Text) & "' "
                    Dim command_status As New MySqlCommand(commandsql, connect.conn2, trans)
                    command_status.ExecuteNonQuery()
                    ' data collects the document numbers, separated by spaces, for the single log
                    ' line written after the loop.
                    data = data & " " & ListView1.Items(i).Text
                    ' Item lines are counted first. A document with no lines commits with only its
                    ' status change.
                    commandsql = "select count(*) from entry_inventory_transactions_item where no_document= '" & MySqlHelper.EscapeString(ListView1.Items(i).Text) & "' "

                    ' conn is opened here, when closed, to read the items.
                    If Not connect.conn.State = ConnectionState.Open Then
                        connect.conn.Open()
                    End If
                    ' The count runs on conn, outside the transaction on conn2.
                    Dim command As New MySqlCommand(commandsql, connect.conn)
                    If command.ExecuteScalar() <> 0 Then
                        ' conn is busy with the item reader, and one connection carries only one
                        ' open reader. Stock updates therefore go through conn2, and the parts of a
                        ' bundle are read through conn3.
                        If Not connect.conn2.State = ConnectionState.Open Then
                            connect.conn2.Open()
                        End If
                        command.Dispose()
                        commandsql = "select *from entry_inventory_transactions_item where no_document= '" & MySqlHelper.EscapeString(ListView1.Items(i).Text) & "' "
                        command = New MySqlCommand(commandsql, connect.conn)
                        ' This reader holds conn for the whole item loop and is closed only after
                        ' the last line.
                        Dim reader As MySqlDataReader = command.ExecuteReader
                        While reader.Read = True
                            ' The quantity text is compared with 0 as a number, so a line with
                            ' quantity 0 changes no stock.
                            If reader.GetString("quantity") <> 0 Then
                                ' The document type text in SubItems(1) picks the stock column.
                                ' Matches are exact, so any other text, including one that differs
                                ' only in letter case, posts only the status.
                                Select Case ListView1.Items(i).SubItems(1).Text
                                    Case "pembelian"
                                        ' pembelian adds the quantity to both qty_pembelian and
                                        ' qty_total of the product row for this warehouse. If no
                                        ' such row exists, the UPDATE matches nothing and changes
                                        ' nothing.
                                        commandsql = "update inventory_product set qty_pembelian = qty_pembelian + " & reader.GetString("quantity") & ",qty_total = qty_total + " & reader.GetString("quantity") & " where warehouse_code = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(3).Text) & "' and product_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                        Dim command_second As New MySqlCommand(commandsql, connect.conn2, trans)
                                        Dim reader_second As MySqlDataReader = command_second.ExecuteReader
                                        reader_second.Close()
                                        command_second.Dispose()

                                        ' When the product code also appears as a
                                        ' product_set_code, the set's component rows are read and
                                        ' each component gets its own update.
                                        commandsql = "select count(*) from product_set where product_set_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                        command_second = New MySqlCommand(commandsql, connect.conn2)
                                        If command_second.ExecuteScalar() <> 0 Then
                                            command_second.Dispose()
                                            If Not connect.conn3.State = ConnectionState.Open Then
                                                connect.conn3.Open()
                                            End If
                                            commandsql = "select * from product_set where product_set_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                            command_second = New MySqlCommand(commandsql, connect.conn3)
                                            reader_second = command_second.ExecuteReader
                                            While reader_second.Read = True
                                                ' Each component changes by the item quantity times
                                                ' its quantity in the set: 5 sets holding 2 of a
                                                ' component add 10 to that component's qty_pembelian
                                                ' and qty_total.
                                                commandsql_second = "update inventory_product set qty_pembelian = qty_pembelian + " & reader.GetString("quantity") * reader_second.GetString("quantity") & ",qty_total = qty_total + " & reader.GetString("quantity") * reader_second.GetString("quantity") & " where warehouse_code = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(3).Text) & "' and product_code = '" & MySqlHelper.EscapeString(reader_second.GetString("product_code")) & "' "

                                                Dim command_third As New MySqlCommand(commandsql_second, connect.conn2, trans)
                                                Dim reader_third As MySqlDataReader = command_third.ExecuteReader
                                                reader_third.Close()
                                                command_third.Dispose()
                                            End While
                                            reader_second.Close()
                                            command_second.Dispose()
                                            ' conn3 is closed after each set, so the next item
                                            ' line that is a set opens it again.
                                            connect.conn3.Close()
                                        Else
                                            command_second.Dispose()
                                        End If

                                    ' retur beli adds to qty_retur_beli but subtracts from
                                    ' qty_total, so a return raises its own counter while lowering
                                    ' stock.
                                    Case "retur beli"
                                        commandsql = "update inventory_product set qty_retur_beli = qty_retur_beli + " & reader.GetString("quantity") & ",qty_total = qty_total - " & reader.GetString("quantity") & " where warehouse_code = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(3).Text) & "' and product_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                        Dim command_second As New MySqlCommand(commandsql, connect.conn2, trans)
                                        Dim reader_second As MySqlDataReader = command_second.ExecuteReader
                                        reader_second.Close()
                                        command_second.Dispose()

                                        commandsql = "select count(*) from product_set where product_set_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                        command_second = New MySqlCommand(commandsql, connect.conn2)
                                        If command_second.ExecuteScalar() <> 0 Then
                                            command_second.Dispose()
                                            If Not connect.conn3.State = ConnectionState.Open Then
                                                connect.conn3.Open()
                                            End If
                                            commandsql = "select * from product_set where product_set_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                            command_second = New MySqlCommand(commandsql, connect.conn3)
                                            reader_second = command_second.ExecuteReader
                                            While reader_second.Read = True
                                                ' For example, 5 returned sets holding 2 of a
                                                ' component add 10 to that component's
                                                ' qty_retur_beli and take 10 off its qty_total.
                                                commandsql_second = "update inventory_product set qty_retur_beli = qty_retur_beli + " & reader.GetString("quantity") * reader_second.GetString("quantity") & ",qty_total = qty_total - " & reader.GetString("quantity") * reader_second.GetString("quantity") & " where warehouse_code = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(3).Text) & "' and product_code = '" & MySqlHelper.EscapeString(reader_second.GetString("product_code")) & "' "

                                                Dim command_third As New MySqlCommand(commandsql_second, connect.conn2, trans)
                                                Dim reader_third As MySqlDataReader = command_third.ExecuteReader
                                                reader_third.Close()
                                                command_third.Dispose()
                                            End While
                                            reader_second.Close()
                                            command_second.Dispose()
                                            connect.conn3.Close()
                                        Else
                                            command_second.Dispose()
                                        End If
                                    ' In lain2 raises both qty_in_lain2 and qty_total, with the
                                    ' same set expansion as pembelian.
                                    Case "In lain2"
                                        commandsql = "update inventory_product set qty_in_lain2 = qty_in_lain2 + " & reader.GetString("quantity") & ",qty_total = qty_total + " & reader.GetString("quantity") & " where warehouse_code = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(3).Text) & "' and product_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                        Dim command_second As New MySqlCommand(commandsql, connect.conn2, trans)
                                        Dim reader_second As MySqlDataReader = command_second.ExecuteReader
                                        reader_second.Close()
                                        command_second.Dispose()

                                        commandsql = "select count(*) from product_set where product_set_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                        command_second = New MySqlCommand(commandsql, connect.conn2)
                                        If command_second.ExecuteScalar() <> 0 Then
                                            command_second.Dispose()
                                            If Not connect.conn3.State = ConnectionState.Open Then
                                                connect.conn3.Open()
                                            End If
                                            commandsql = "select * from product_set where product_set_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                            command_second = New MySqlCommand(commandsql, connect.conn3)
                                            reader_second = command_second.ExecuteReader
                                            While reader_second.Read = True
                                                commandsql_second = "update inventory_product set qty_in_lain2 = qty_in_lain2 + " & reader.GetString("quantity") * reader_second.GetString("quantity") & ",qty_total = qty_total + " & reader.GetString("quantity") * reader_second.GetString("quantity") & " where warehouse_code = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(3).Text) & "' and product_code = '" & MySqlHelper.EscapeString(reader_second.GetString("product_code")) & "' "

                                                Dim command_third As New MySqlCommand(commandsql_second, connect.conn2, trans)
                                                Dim reader_third As MySqlDataReader = command_third.ExecuteReader
                                                reader_third.Close()
                                                command_third.Dispose()
                                            End While
                                            reader_second.Close()
                                            command_second.Dispose()
                                            connect.conn3.Close()
                                        Else
                                            command_second.Dispose()
                                        End If

                                    ' Out Lain2 raises qty_out_lain2 and lowers qty_total, the
                                    ' same pattern as retur beli.
                                    Case "Out Lain2"
                                        commandsql = "update inventory_product set qty_out_lain2 = qty_out_lain2 + " & reader.GetString("quantity") & ",qty_total = qty_total - " & reader.GetString("quantity") & " where warehouse_code = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(3).Text) & "' and product_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                        Dim command_second As New MySqlCommand(commandsql, connect.conn2, trans)
                                        Dim reader_second As MySqlDataReader = command_second.ExecuteReader
                                        reader_second.Close()
                                        command_second.Dispose()

                                        commandsql = "select count(*) from product_set where product_set_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                        command_second = New MySqlCommand(commandsql, connect.conn2)
                                        If command_second.ExecuteScalar() <> 0 Then
                                            command_second.Dispose()
                                            If Not connect.conn3.State = ConnectionState.Open Then
                                                connect.conn3.Open()
                                            End If
                                            commandsql = "select * from product_set where product_set_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                            command_second = New MySqlCommand(commandsql, connect.conn3)
                                            reader_second = command_second.ExecuteReader
                                            While reader_second.Read = True
                                                commandsql_second = "update inventory_product set qty_out_lain2 = qty_out_lain2 + " & reader.GetString("quantity") * reader_second.GetString("quantity") & ",qty_total = qty_total - " & reader.GetString("quantity") * reader_second.GetString("quantity") & " where warehouse_code = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(3).Text) & "' and product_code = '" & MySqlHelper.EscapeString(reader_second.GetString("product_code")) & "' "

                                                Dim command_third As New MySqlCommand(commandsql_second, connect.conn2, trans)
                                                Dim reader_third As MySqlDataReader = command_third.ExecuteReader
                                                reader_third.Close()
                                                command_third.Dispose()
                                            End While
                                            reader_second.Close()
                                            command_second.Dispose()
                                            connect.conn3.Close()
                                        Else
                                            command_second.Dispose()
                                        End If
                                    ' Any type not listed above leaves stock unchanged for this
                                    ' line.
                                    Case Else
                                End Select

                            End If
                        End While
                        ' The item reader is closed before Commit, so conn is free for the next
                        ' document's count.
                        reader.Close()
                        command.Dispose()
                    End If
                    ' Reached only when the status update and every stock update for this document
                    ' have succeeded.
                    trans.Commit()
                    Catch
                        ' The readers left open on conn and conn3 are closed with them, so the next
                        ' Yes can use both again.
                        connect.conn.Close()
                        connect.conn3.Close()
                        trans.Rollback()
                        ' Rethrowing ends the loop. Later checked documents stay at status 0 and
                        ' are not attempted.
                        Throw
                    Finally
                    ' conn2 is closed once per document, after all its lines are posted or rolled back.
                    connect.conn2.Close()
                    End Try

                End If
            Next

            ' Reached only when every checked document has been posted. refreshall then drops them
            ' from the list, since the list shows status 0 only.
            global1.logging("approve yes for data process inventory transactions posting [no document = " & data & "]")
            refreshall()
        End If
    End Sub

    ''' <summary>
    ''' Builds yyyy-MM-dd HH:mm:ss text from a date value by zero-padding each part. Day 5 of month
    ''' 3 at 9:07:03 gives the year followed by -03-05 09:07:03.
    ''' </summary>
    Function toSQLDate(ByVal dateInput As Object)
        Dim retVal As Object
        Dim yyyy As String
        Dim dd As String
        Dim MM As String
        Dim hh As String
        Dim nn As String
        Dim ss As String
        yyyy = Year(dateInput)
        MM = Month(dateInput)
        dd = Microsoft.VisualBasic.Day(dateInput)
        hh = Hour(dateInput)
        nn = Minute(dateInput)
        ss = Second(dateInput)
        If Len(hh) = 1 Then
            hh = "0" & hh
        ElseIf Len(hh) = 0 Then
            hh = "00"
        End If
        If Len(nn) = 1 Then
            nn = "0" & nn
        ElseIf Len(nn) = 0 Then
            nn = "00"
        End If
        If Len(ss) = 1 Then
            ss = "0" & ss
        ElseIf Len(ss) = 0 Then
            ss = "00"
        End If
        If Len(dd) = 1 Then
            dd = "0" & dd
        ElseIf Len(dd) = 0 Then
            dd = "00"
        End If
        If Len(MM) = 1 Then
            MM = "0" & MM
        ElseIf Len(MM) = 0 Then
            MM = "00"
        End If
        ' The year part is used exactly as Year returns it and is not padded.
        retVal = yyyy & "-" & MM & "-" & dd & " " & hh & ":" & nn & ":" & ss
        toSQLDate = retVal
    End Function

    ''' <summary>
    ''' Reloads the page at the current limit_awal, rebuilds both queries from kode_branc and
    ''' recomputes the navigation state. It returns False, and skips the count, when the select does
    ''' not return "done".
    ''' </summary>
    Public Function refreshall()
        Dim commandsql As String
        Dim hasil As String = ""
        connect.conn.Close()
        ' ListView1.Clear removes the columns as well as the items, so DataGrid_datafield must
        ' rebuild them before any rows are added.
        ListView1.Clear()
        DataGrid_datafield()

        If kode_branc = "ADM" Then
            commandsql_umum = "select * from entry_inventory_transactions where status = '0' order by no_document asc"
        Else
            commandsql_umum = "select * from entry_inventory_transactions where no_document like '" & MySqlHelper.EscapeString(kode_branc & "") & "-%' and status = '0' order by no_document asc"
        End If
        ' limit_awal is kept, so the user stays on the same page. Rows that have left status 0
        ' drop out, and later rows move up into the page.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then
        Else
            Return False
        End If
        inventory_transactions_Active_True()

        If kode_branc = "ADM" Then
            commandsql_umumqount = "select count(*)  from entry_inventory_transactions where status = '0' order by no_document asc"
        Else
            commandsql_umumqount = "select count(*)  from entry_inventory_transactions where no_document like '" & MySqlHelper.EscapeString(kode_branc & "") & "-%' and status = '0' order by no_document asc"
        End If
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        Return True
    End Function

    ''' <summary>
    ''' Posts every row on the current page, checked or not, but not every pending document:
    ''' refreshall first reloads the page at limit_awal, and the loop then takes the listed rows, at
    ''' most interval of them. Each document is handled as in yes1_Click, with the same rollback and
    ''' rethrow.
    ''' </summary>
    Private Sub yestoall1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yestoall1.Click
        Dim commandsql, commandsql_second, commandsql_third As String
        Dim data As String = ""

        ' The reload lists only status 0 rows, so a document accepted since the last load is not
        ' in this loop.
        refreshall()

        For i As Integer = 0 To ListView1.Items.Count - 1
            ' As in yes1_Click, the status and the stock changes of a document are one transaction on conn2.
            If Not connect.conn2.State = ConnectionState.Open Then
                connect.conn2.Open()
            End If
            ' The status update and all of this row's stock updates share this transaction, so a
            ' failure undoes all of them together.
            Dim trans As MySqlTransaction = connect.conn2.BeginTransaction()
            Try
            commandsql = "update entry_inventory_transactions set status = '1' where  no_document= '" & MySqlHelper.EscapeString(ListView1.Items(i).Text) & "' "
            Dim command_status As New MySqlCommand(commandsql, connect.conn2, trans)
            command_status.ExecuteNonQuery()
            ' data lists the document numbers for the log line written after the loop.
            data = data & " " & ListView1.Items(i).Text
            commandsql = "select count(*) from entry_inventory_transactions_item where no_document= '" & MySqlHelper.EscapeString(ListView1.Items(i).Text) & "' "

            If Not connect.conn.State = ConnectionState.Open Then
                connect.conn.Open()
            End If
            Dim command As New MySqlCommand(commandsql, connect.conn)
            If command.ExecuteScalar() <> 0 Then
                If Not connect.conn2.State = ConnectionState.Open Then
                    connect.conn2.Open()
                End If
                command.Dispose()
                commandsql = "select *from entry_inventory_transactions_item where no_document= '" & MySqlHelper.EscapeString(ListView1.Items(i).Text) & "' "
                command = New MySqlCommand(commandsql, connect.conn)
                ' As in yes1_Click, this reader keeps conn busy, so the stock updates go through
                ' conn2 and set lookups through conn3.
                Dim reader As MySqlDataReader = command.ExecuteReader
                While reader.Read = True
                    ' Zero quantities are skipped, and the type text in SubItems(1) chooses the
                    ' stock columns.
                    If reader.GetString("quantity") <> 0 Then
                        Select Case ListView1.Items(i).SubItems(1).Text
                            Case "pembelian"
                                commandsql = "update inventory_product set qty_pembelian = qty_pembelian + " & reader.GetString("quantity") & ",qty_total = qty_total + " & reader.GetString("quantity") & " where warehouse_code = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(3).Text) & "' and product_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                Dim command_second As New MySqlCommand(commandsql, connect.conn2, trans)
                                Dim reader_second As MySqlDataReader = command_second.ExecuteReader
                                reader_second.Close()
                                command_second.Dispose()

                                commandsql = "select count(*) from product_set where product_set_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                command_second = New MySqlCommand(commandsql, connect.conn2)
                                If command_second.ExecuteScalar() <> 0 Then
                                    command_second.Dispose()
                                    If Not connect.conn3.State = ConnectionState.Open Then
                                        connect.conn3.Open()
                                    End If
                                    commandsql = "select * from product_set where product_set_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                    command_second = New MySqlCommand(commandsql, connect.conn3)
                                    reader_second = command_second.ExecuteReader
                                    While reader_second.Read = True
                                        ' Set components change by the item quantity times the
                                        ' component quantity, for example 3 sets holding 4 each
                                        ' add 12.
                                        commandsql_second = "update inventory_product set qty_pembelian = qty_pembelian + " & reader.GetString("quantity") * reader_second.GetString("quantity") & ",qty_total = qty_total + " & reader.GetString("quantity") * reader_second.GetString("quantity") & " where warehouse_code = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(3).Text) & "' and product_code = '" & MySqlHelper.EscapeString(reader_second.GetString("product_code")) & "' "

                                        Dim command_third As New MySqlCommand(commandsql_second, connect.conn2, trans)
                                        Dim reader_third As MySqlDataReader = command_third.ExecuteReader
                                        reader_third.Close()
                                        command_third.Dispose()
                                    End While
                                    reader_second.Close()
                                    command_second.Dispose()
                                    connect.conn3.Close()
                                Else
                                    command_second.Dispose()
                                End If

                            Case "retur beli"
                                commandsql = "update inventory_product set qty_retur_beli = qty_retur_beli + " & reader.GetString("quantity") & ",qty_total = qty_total - " & reader.GetString("quantity") & " where warehouse_code = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(3).Text) & "' and product_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                Dim command_second As New MySqlCommand(commandsql, connect.conn2, trans)
                                Dim reader_second As MySqlDataReader = command_second.ExecuteReader
                                reader_second.Close()
                                command_second.Dispose()

                                commandsql = "select count(*) from product_set where product_set_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                command_second = New MySqlCommand(commandsql, connect.conn2)
                                If command_second.ExecuteScalar() <> 0 Then
                                    command_second.Dispose()
                                    If Not connect.conn3.State = ConnectionState.Open Then
                                        connect.conn3.Open()
                                    End If
                                    commandsql = "select * from product_set where product_set_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                    command_second = New MySqlCommand(commandsql, connect.conn3)
                                    reader_second = command_second.ExecuteReader
                                    While reader_second.Read = True
                                        commandsql_second = "update inventory_product set qty_retur_beli = qty_retur_beli + " & reader.GetString("quantity") * reader_second.GetString("quantity") & ",qty_total = qty_total - " & reader.GetString("quantity") * reader_second.GetString("quantity") & " where warehouse_code = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(3).Text) & "' and product_code = '" & MySqlHelper.EscapeString(reader_second.GetString("product_code")) & "' "

                                        Dim command_third As New MySqlCommand(commandsql_second, connect.conn2, trans)
                                        Dim reader_third As MySqlDataReader = command_third.ExecuteReader
                                        reader_third.Close()
                                        command_third.Dispose()
                                    End While
                                    reader_second.Close()
                                    command_second.Dispose()
                                    connect.conn3.Close()
                                Else
                                    command_second.Dispose()
                                End If
                            Case "In lain2"
                                commandsql = "update inventory_product set qty_in_lain2 = qty_in_lain2 + " & reader.GetString("quantity") & ",qty_total = qty_total + " & reader.GetString("quantity") & " where warehouse_code = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(3).Text) & "' and product_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                Dim command_second As New MySqlCommand(commandsql, connect.conn2, trans)
                                Dim reader_second As MySqlDataReader = command_second.ExecuteReader
                                reader_second.Close()
                                command_second.Dispose()

                                commandsql = "select count(*) from product_set where product_set_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                command_second = New MySqlCommand(commandsql, connect.conn2)
                                If command_second.ExecuteScalar() <> 0 Then
                                    command_second.Dispose()
                                    If Not connect.conn3.State = ConnectionState.Open Then
                                        connect.conn3.Open()
                                    End If
                                    commandsql = "select * from product_set where product_set_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                    command_second = New MySqlCommand(commandsql, connect.conn3)
                                    reader_second = command_second.ExecuteReader
                                    While reader_second.Read = True
                                        commandsql_second = "update inventory_product set qty_in_lain2 = qty_in_lain2 + " & reader.GetString("quantity") * reader_second.GetString("quantity") & ",qty_total = qty_total + " & reader.GetString("quantity") * reader_second.GetString("quantity") & " where warehouse_code = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(3).Text) & "' and product_code = '" & MySqlHelper.EscapeString(reader_second.GetString("product_code")) & "' "

                                        Dim command_third As New MySqlCommand(commandsql_second, connect.conn2, trans)
                                        Dim reader_third As MySqlDataReader = command_third.ExecuteReader
                                        reader_third.Close()
                                        command_third.Dispose()
                                    End While
                                    reader_second.Close()
                                    command_second.Dispose()
                                    connect.conn3.Close()
                                Else
                                    command_second.Dispose()
                                End If
                            Case "Out Lain2"
                                commandsql = "update inventory_product set qty_out_lain2 = qty_out_lain2 + " & reader.GetString("quantity") & ",qty_total = qty_total - " & reader.GetString("quantity") & " where warehouse_code = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(3).Text) & "' and product_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                Dim command_second As New MySqlCommand(commandsql, connect.conn2, trans)
                                Dim reader_second As MySqlDataReader = command_second.ExecuteReader
                                reader_second.Close()
                                command_second.Dispose()

                                commandsql = "select count(*) from product_set where product_set_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                command_second = New MySqlCommand(commandsql, connect.conn2)
                                If command_second.ExecuteScalar() <> 0 Then
                                    command_second.Dispose()
                                    If Not connect.conn3.State = ConnectionState.Open Then
                                        connect.conn3.Open()
                                    End If
                                    commandsql = "select * from product_set where product_set_code = '" & MySqlHelper.EscapeString(reader.GetString("product_code")) & "' "
                                    command_second = New MySqlCommand(commandsql, connect.conn3)
                                    reader_second = command_second.ExecuteReader
                                    While reader_second.Read = True
                                        commandsql_second = "update inventory_product set qty_out_lain2 = qty_out_lain2 + " & reader.GetString("quantity") * reader_second.GetString("quantity") & ",qty_total = qty_total - " & reader.GetString("quantity") * reader_second.GetString("quantity") & " where warehouse_code = '" & MySqlHelper.EscapeString(ListView1.Items(i).SubItems(3).Text) & "' and product_code = '" & MySqlHelper.EscapeString(reader_second.GetString("product_code")) & "' "

                                        Dim command_third As New MySqlCommand(commandsql_second, connect.conn2, trans)
                                        Dim reader_third As MySqlDataReader = command_third.ExecuteReader
                                        reader_third.Close()
                                        command_third.Dispose()
                                    End While
                                    reader_second.Close()
                                    command_second.Dispose()
                                    connect.conn3.Close()
                                Else
                                    command_second.Dispose()
                                End If
                            Case Else
                        End Select

                    End If
                End While
                reader.Close()
                command.Dispose()
            End If
            ' Commits this row's status and stock changes before the loop moves to the next row.
            trans.Commit()
            Catch
                connect.conn.Close()
                connect.conn3.Close()
                trans.Rollback()
                ' The rethrow stops the loop, so later rows on the page stay at status 0 and no
                ' log line is written.
                Throw
            Finally
            ' conn2 is closed after each row whether it committed or rolled back, and the next row
            ' opens it again.
            connect.conn2.Close()
            End Try

        Next
        ' Written only when every row on the page has been posted. refreshall then shows the next
        ' pending rows at the same offset.
        global1.logging("approve yes to all for data process inventory transactions posting [no document = " & data & "]")
        refreshall()
    End Sub

    Private Sub keluar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Moves to the page that holds the last rows. With 250 rows the offset is 250 - 50 = 200. With
    ''' exactly 300 the remainder is 0, so the offset 300 equals the total and drops back one page
    ''' to 200. With 100 rows or fewer it is 0.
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
        ' limit_akhir becomes the total and is also passed as the LIMIT row count. At offset 200
        ' of 250 this still returns only the 50 remaining rows.
        limit_akhir = jumlah_record
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps back one page. An offset below interval, such as 50, goes to 0 instead of going
    ''' negative, and limit_akhir resets to interval.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps forward one page. From offset 0 with 250 rows, limit_akhir goes from 100 to 200 and
    ''' the offset becomes 100. From there, 300 exceeds 250, so limit_akhir becomes 250 and the
    ''' offset becomes 200.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' The column whose header text currently carries a "&gt; " or "&lt; " prefix. It is Nothing
    ''' until the first header click.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader

    ''' <summary>
    ''' Clicking the marked column again switches between ascending and descending, and clicking any
    ''' other column starts ascending. The old column loses its prefix before the new one gets its
    ''' own, and the stripes are repainted after the sort because rows change position.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        Dim new_sorting_column As ColumnHeader = ListView1.Columns(e.Column)

        Dim sort_order As System.Windows.Forms.SortOrder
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
            ' Substring(2) expects the stored header to still carry its two-character prefix.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If

        m_SortingColumn = new_sorting_column

        If sort_order = System.Windows.Forms.SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        ' ListViewComparer receives the column index and the order, and ListView1.Sort reorders
        ' the rows in place with it.
        ListView1.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)
        ListView1.Sort()
        ListView1.BackColor = Color.White
        For i As Integer = 0 To ListView1.Items.Count - 1
            If i Mod 2 = 0 Then
                ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items(i).BackColor = Color.White
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilding on every resize keeps the column widths at their percentages of the list width.
    ''' The rows stay in place and only the headers are recreated.
    ''' </summary>
    Private Sub transaksi_inventory_transactions_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Sets status 2 on each checked document through its own execute_commandsql call, each on a
    ''' new connection and without a transaction, so documents handled before a failure stay
    ''' rejected. Stock is not touched.
    ''' </summary>
    Private Sub reject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reject.Click
        Dim commandsql As String
        Dim data As String = ""
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        Else
            For i As Integer = 0 To ListView1.Items.Count - 1
                If ListView1.Items(i).Checked = True Then
                    ' no_document is escaped before it is joined into the UPDATE text.
                    commandsql = "update entry_inventory_transactions set status = '2' where no_document = '" & MySqlHelper.EscapeString(ListView1.Items(i).Text) & "'"
                    execute_commandsql(commandsql, "update", "")
                    data = data & " " & ListView1.Items(i).Text
                End If
            Next
            ' Logs the rejected numbers, then refreshes. The rejected rows leave the list because
            ' it shows status 0 only.
            global1.logging("reject for data process inventory transactions posting [" & data & "]")
            refreshall()
        End If
    End Sub

    ''' <summary>
    ''' Works like reject_Click but sets status 3, one call per checked document, with no stock
    ''' change.
    ''' </summary>
    Private Sub cancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancel1.Click
        Dim commandsql As String
        Dim data As String = ""
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        Else
            For i As Integer = 0 To ListView1.Items.Count - 1
                If ListView1.Items(i).Checked = True Then
                    commandsql = "update entry_inventory_transactions set status = '3' where no_document = '" & MySqlHelper.EscapeString(ListView1.Items(i).Text) & "'"
                    execute_commandsql(commandsql, "update", "")
                    data = data & " " & ListView1.Items(i).Text
                End If
            Next
            global1.logging("cancel for data process inventory transactions posting [" & data & "]")
            refreshall()
        End If
    End Sub

    ''' <summary>
    ''' Opens the detail form as a modal dialog for the first selected row. It does nothing when the
    ''' list is empty or no row is selected; checked boxes do not count as a selection.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If ListView1.Items.Count = 0 Then
        Else

            If ListView1.SelectedItems.Count = 0 Then
                Exit Sub
            End If

            button = 2
            id = ListView1.SelectedItems.Item(0).Tag
            ' The detail form receives "edit|", the document number and the row Tag, which also
            ' holds the document number, through its Tag. conn is closed before the dialog opens.
            entry_inventory_transactions_detail.Tag = "edit|" & ListView1.SelectedItems.Item(0).Text & "|" & ListView1.SelectedItems.Item(0).Tag
            connect.conn.Close()
            entry_inventory_transactions_detail.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Formats a whole number with group separators: "1234567" becomes "1,234,567" where the
    ''' culture groups with commas. Empty text is returned unchanged, non-numeric text becomes "0",
    ''' and "0" stays "0".
    ''' </summary>
    Function format_currency(ByVal nilaitxt As String) As String

        If Len(nilaitxt) > 0 Then
            Dim nilaitxt2 As String
            Dim nilai As Integer
            ' With a leading dot, every dot in the text is removed, so ".5" becomes "5".
            If nilaitxt.Substring(0, 1) = "." Then
                nilaitxt = Replace(nilaitxt, ".", "")
            End If
            If Not IsNumeric(nilaitxt) Then
                nilaitxt = "0"
            Else
                If Not nilaitxt = "0" Then
                    ' Commas are removed before the conversion. Int rounds any fraction down, and
                    ' a value beyond the Integer range raises an overflow error.
                    nilai = Int(Replace(nilaitxt, ",", ""))
                    nilaitxt2 = nilai.ToString("##,#")
                    ' The text is replaced only when the formatted form differs, so "1,234"
                    ' already in that form comes back as it was.
                    If Not nilaitxt = nilaitxt2 Then
                        nilaitxt = nilaitxt2
                    End If
                End If
            End If
        End If

        Return nilaitxt

    End Function
End Class
