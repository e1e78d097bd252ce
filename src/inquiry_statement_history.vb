' Shows the collection and credit-note history of one invoice installment in two list views. The
' form's Tag carries the invoice number, kwitansi number and installment, separated by pipes. Load
' first counts matching rows in the live tables, then fills each list from the live tables plus
' the backup tables, or from the backup tables alone. execute_commandsql and execute_commandsql3
' clear and fill ListView1 and ListView2, while execute_commandsql2 and execute_commandsql4 append
' to them. Every query reopens the connection through konek_database and closes it afterwards, and
' column widths are percentages of each list's width, rebuilt whenever the form is resized.
Imports MySql.Data.MySqlClient
Public Class inquiry_statement_history
    Dim item As ListViewItem
    Dim button, button_foto As Byte
    Dim id As Integer
    Dim cek_valid As Boolean
    ''' <summary>
    ''' Row offset for every LIMIT clause built in Load; together with interval it gives " limit
    ''' 0,1000", so each select returns at most 1000 rows.
    ''' </summary>
    Dim limit_awal As Integer = 0
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Written by the "count" branch of all four execute functions, so it holds whichever count ran
    ''' last.
    ''' </summary>
    Private jumlah_record As Integer = 0
    ''' <summary>
    ''' Row count used in every LIMIT clause; because live and backup rows are fetched by separate
    ''' queries, a list can end up with up to twice this many rows.
    ''' </summary>
    Dim interval As Integer = 1000
    Dim commandsql_umum, commandsql_umumqount As String
    Private m_SortingColumn As ColumnHeader

    Dim kode_branc As String

    ''' <summary>
    ''' Builds both grids, then loads collection rows into ListView1 and credit-note rows into
    ''' ListView2. The collection filter uses all three Tag fields, while the credit-note filter
    ''' uses only the invoice number and the installment. Tag must contain at least three
    ''' pipe-separated parts, or the Split indexing throws.
    ''' </summary>
    Private Sub inquiry_statement_history_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting the size here can raise SizeChanged, which also builds the columns; the explicit
        ' DataGrid_datafield calls below make sure the columns exist either way.
        With Me
            .Height = 525
            .Width = 850
        End With
        button = 10

        ' Clearing here matters for the path where neither the live nor the backup count is
        ' positive: no select runs in that case, so the list must already be empty.
        ListView1.Items.Clear()
        ListView2.Items.Clear()

        DataGrid_datafield()
        DataGrid_datafield2()

        ' Puts the three Tag parts into the title, in the same order they are used in the queries
        ' below.
        Me.Text = ".: History Of Invoice " & Split(Me.Tag, "|")(0) & " * Kwitansi " & Split(Me.Tag, "|")(1) & " [Installment : " & Split(Me.Tag, "|")(2) & "] :."


        commandsql_umumqount = "select count(*) from entry_collection a, entry_collection_item b " & _
                               "where a.nomor = b.nomor and b.invoice_number = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(0)) & "' and b.kwitansi_number = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(1)) & "' and b.installment = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(2)) & "'"
        ' The count comes back through Str, so a count of 3 arrives as " 3", and Val turns it back
        ' into 3. If the connection fails, the function returns "fail", Val gives 0, and control
        ' falls through to the backup-only branch.
        If Val(execute_commandsql(commandsql_umumqount, "count", "")) > 0 Then

            ' When live rows exist, both sources are shown: execute_commandsql clears ListView1
            ' and loads the live rows, then execute_commandsql2 appends the backup rows after
            ' them. Swapping the two calls would wipe the backup rows.
            commandsql_umum = "select * from entry_collection a, entry_collection_item b " & _
                              "where a.nomor = b.nomor and b.invoice_number = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(0)) & "' and b.kwitansi_number = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(1)) & "' and b.installment = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(2)) & "'"
            Dim sql_command As String = commandsql_umum & " limit " & limit_awal & "," & interval
            execute_commandsql(sql_command, "select", "")

            commandsql_umum = "select * from entry_collection_backup a, entry_collection_item_backup b " & _
                                  "where a.nomor = b.nomor and b.invoice_number = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(0)) & "' and b.kwitansi_number = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(1)) & "' and b.installment = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(2)) & "'"
            sql_command = commandsql_umum & " limit " & limit_awal & "," & interval
            execute_commandsql2(sql_command, "select", "")

        Else
            ' With no live rows, only the backup tables are checked. Their rows go through
            ' execute_commandsql, which clears the list first.
            commandsql_umumqount = "select count(*) from entry_collection_backup a, entry_collection_item_backup b " & _
                               "where a.nomor = b.nomor and b.invoice_number = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(0)) & "' and b.kwitansi_number = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(1)) & "' and b.installment = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(2)) & "'"

            If Val(execute_commandsql(commandsql_umumqount, "count", "")) > 0 Then
                commandsql_umum = "select * from entry_collection_backup a, entry_collection_item_backup b " & _
                                   "where a.nomor = b.nomor and b.invoice_number = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(0)) & "' and b.kwitansi_number = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(1)) & "' and b.installment = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(2)) & "'"
                Dim sql_command As String = commandsql_umum & " limit " & limit_awal & "," & interval
                execute_commandsql(sql_command, "select", "")
            End If
        End If

        ' Pre-selects the first row so the list always opens with a highlighted item when it has
        ' data.
        If ListView1.Items.Count <> 0 Then
            ListView1.Items.Item(0).Selected = True
        End If


        ' The credit-note lookup repeats the same count-then-load pattern on ListView2, without
        ' the kwitansi filter. The count goes through execute_commandsql3, whose "count" branch
        ' leaves ListView2 untouched.
        commandsql_umumqount = "select count(*) from entry_credit_notes a, entry_credit_notes_detail b " & _
                              "where a.nomor = b.nomor and b.invoice_number = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(0)) & "'  and b.installment = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(2)) & "'"

        If Val(execute_commandsql3(commandsql_umumqount, "count", "")) > 0 Then

            ' Live credit notes are loaded first with clearing (execute_commandsql3), then backup
            ' credit notes are appended (execute_commandsql4).
            commandsql_umum = "select * from entry_credit_notes a, entry_credit_notes_detail b " & _
                              "where a.nomor = b.nomor and b.invoice_number = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(0)) & "' and b.installment = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(2)) & "'"
            Dim sql_command As String = commandsql_umum & " limit " & limit_awal & "," & interval
            execute_commandsql3(sql_command, "select", "")

            commandsql_umum = "select * from entry_credit_notes_backup a, entry_credit_notes_detail_backup b " & _
                              "where a.nomor = b.nomor and b.invoice_number = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(0)) & "' and b.installment = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(2)) & "'"
            sql_command = commandsql_umum & " limit " & limit_awal & "," & interval
            execute_commandsql4(sql_command, "select", "")

        Else
            commandsql_umumqount = "select count(*) from entry_credit_notes_backup a, entry_credit_notes_detail_backup b " & _
                              "where a.nomor = b.nomor and b.invoice_number = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(0)) & "' and b.installment = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(2)) & "'"
            ' Backup-only path for credit notes. It loads through execute_commandsql3, so
            ' ListView2 is cleared before the rows are added.
            If Val(execute_commandsql3(commandsql_umumqount, "count", "")) > 0 Then

                commandsql_umum = "select * from entry_credit_notes_backup a, entry_credit_notes_detail_backup b " & _
                                  "where a.nomor = b.nomor and b.invoice_number = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(0)) & "'  and b.installment = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(2)) & "'"
                Dim sql_command As String = commandsql_umum & " limit " & limit_awal & "," & interval
                execute_commandsql3(sql_command, "select", "")
            End If

        End If

        If ListView1.Items.Count <> 0 Then
            ListView1.Items.Item(0).Selected = True 'seleksi default item ke 1

        End If

    End Sub


    ''' <summary>
    ''' Reads the connection file each time it is called and connects with pipe-separated fields 1
    ''' to 4 as server, username, password and port; field 0 is not read here. Returns False when
    ''' cek_file_koneksi fails, when baca_file_koneksi returns the literal "rusak", or when
    ''' connect_database1 fails.
    ''' </summary>
    Public Function konek_database() As Boolean
        Dim username, server, password, port As String

        If cek_file_koneksi("vndlnx.dll") Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                konek_database = False
            Else
                ' baca_file_koneksi is called once for each field, so the file is read four times
                ' per connection. The content needs at least five pipe-separated parts, or the
                ' Split indexing throws.
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                If connect_database1(server, username, password, port) Then
                    konek_database = True
                Else
                    konek_database = False
                End If
            End If

        Else
            konek_database = False
        End If
    End Function

    Public Function autorisasi_user() As Boolean


    End Function

    ''' <summary>
    ''' Returns "text|Tag" for a selected ListView1 row, or just "|" when the list is empty.
    ''' </summary>
    Function product_selectitem() As String
        Dim i As Integer

        product_selectitem = "|"
        If ListView1.Items.Count <> 0 Then
            ' Each pass overwrites the result, so with several rows selected, the last one in
            ' SelectedItems wins.
            For i = 0 To ListView1.SelectedItems.Count - 1

                product_selectitem = ListView1.SelectedItems(i).Text & "|" & ListView1.SelectedItems(i).Tag

            Next

            ' When nothing is selected, the first row is selected, focused and returned, so a
            ' non-empty list never yields the bare "|".
            If ListView1.SelectedItems.Count = 0 Then
                ListView1.Items.Item(0).Selected = True
                ListView1.Items.Item(0).Focused = True
                ListView1.Select()
                product_selectitem = ListView1.Items.Item(0).Text & "|" & ListView1.Items.Item(0).Tag
            End If
        End If
    End Function


    ''' <summary>
    ''' Rebuilds the ListView1 headers from scratch. The percentages passed to pengaturan add up to
    ''' 100 (10+10+10+9+8+8+15+10+10+10), so the columns span the list width, apart from truncation
    ''' losses.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True


        ' Column order must match the SubItems order used in execute_commandsql and
        ' execute_commandsql2.
        ListView1.Columns.Add("LHI Number", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("LHI Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("SPV Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Coord. Code", pengaturan(9), HorizontalAlignment.Left)
        ListView1.Columns.Add("Verif. Code", pengaturan(8), HorizontalAlignment.Left)
        ListView1.Columns.Add("Coll. Code", pengaturan(8), HorizontalAlignment.Left)
        ListView1.Columns.Add("Bank Number", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Bank Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Outstanding", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add("Pay", pengaturan(10), HorizontalAlignment.Right)
        ' Clickable headers raise ColumnClick when pressed.
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function

    ''' <summary>
    ''' Same idea for ListView2: the percentages add up to 100 (seven tens, two fives and two tens),
    ''' and the order must match the SubItems order in execute_commandsql3 and execute_commandsql4.
    ''' </summary>
    Public Function DataGrid_datafield2() As Boolean
        Dim columnHeader1 As New ColumnHeader
        ListView2.Columns.Clear()
        ListView2.View = View.Details
        ListView2.GridLines = True
        ListView2.Scrollable = True
        ListView2.FullRowSelect = True

        ListView2.Columns.Add("Credit Notes Number", pengaturan2(10), HorizontalAlignment.Left)
        ListView2.Columns.Add("Credit Note Date", pengaturan2(10), HorizontalAlignment.Left)
        ListView2.Columns.Add("Received No", pengaturan2(10), HorizontalAlignment.Left)
        ListView2.Columns.Add("Ware. Code", pengaturan2(10), HorizontalAlignment.Left)
        ListView2.Columns.Add("Deli. Code", pengaturan2(10), HorizontalAlignment.Left)
        ListView2.Columns.Add("SPV Code", pengaturan2(10), HorizontalAlignment.Left)
        ListView2.Columns.Add("Coord. Code", pengaturan2(10), HorizontalAlignment.Left)
        ListView2.Columns.Add("Veri. Code", pengaturan2(5), HorizontalAlignment.Left)
        ListView2.Columns.Add("Coll. Code", pengaturan2(5), HorizontalAlignment.Left)
        ListView2.Columns.Add("Total CN", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("CN pay", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function

    ''' <summary>
    ''' Turns a percentage into pixels of ListView1's width, truncating with Int. For example, width
    ''' 805 at 15% gives 120.75, which becomes 120.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function

    Function pengaturan2(ByVal persen As Integer) As Integer
        Return Int(ListView2.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Runs one statement on a fresh connection and returns a status string. It returns "done"
    ''' after a select, navigasi or other statement, the count as a Str string for "count", and
    ''' "fail" when konek_database fails. A "select" clears ListView1 and refills it from collection
    ''' rows.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim command As MySqlCommand
        Dim reader As MySqlDataReader
        Dim commandsql1 As String
        Dim z As Integer
        commandsql1 = ""

        execute_commandsql = "" 'default pesan eksekusi
        ' Closing first means the Open below starts from a closed state, even if an earlier call
        ' left the connection open.
        conn.Close()
        If konek_database() Then
            conn.Open()
            command = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ' Clearing makes this the "replace" loader; execute_commandsql2 is its
                    ' appending counterpart.
                    ListView1.Items.Clear()
                    reader = command.ExecuteReader
                    ' z tracks the index of the row just added, used for striping; it starts at 0
                    ' because the list was just cleared.
                    z = 0 ' jumlah record

                    While reader.Read()
                        Dim d As Date
                        item = ListView1.Items.Add(reader.GetString("nomor_lhi")) 'untuk kolom pertama
                        ' Assigning the string to a Date relies on VB's implicit conversion, which
                        ' follows the current culture. A value it cannot parse throws before the
                        ' row is finished.
                        d = reader.GetString("lhi_date")
                        item.SubItems.Add(Format(d, "dd/MM/yyyy"))
                        item.SubItems.Add(reader.GetString("spv_code"))
                        item.SubItems.Add(reader.GetString("coordinator_code"))
                        item.SubItems.Add(reader.GetString("verificator_code"))
                        item.SubItems.Add(reader.GetString("collector_code"))
                        item.SubItems.Add(reader.GetString("bank_number"))
                        d = reader.GetString("bank_date")
                        item.SubItems.Add(Format(d, "dd/MM/yyyy"))
                        item.SubItems.Add(format_currency(reader.GetString("outstanding")))
                        item.SubItems.Add(format_currency(reader.GetString("pay")))
                        ' Alternates row colours by index: even rows are light blue and odd rows
                        ' are white.
                        If z Mod 2 = 0 Then ' untuk baries ganjil
                            ListView1.Items(z).BackColor = Color.FromArgb(223, 237, 254)
                        Else ' untuk baries genap
                            ListView1.Items(z).BackColor = Color.White
                        End If
                        z = z + 1
                    End While
                    reader.Close()
                    command.Dispose()
                    execute_commandsql = "done"

                Case "count"
                    'untuk mengisi filed
                    jumlah_record = command.ExecuteScalar
                    execute_commandsql = Str(jumlah_record)
                    command.Dispose()

                Case "navigasi"
                    command.Dispose()
                    execute_commandsql = "done"

                Case Else
                    ' Any other kind is run through a reader that is closed at once, so the
                    ' statement executes and its results are discarded.
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()
                    execute_commandsql = "done"
            End Select
            ' The connection is closed after every call, which is why each call begins by
            ' reconnecting.
            conn.Close()
            conn2.Close()

        Else
            execute_commandsql = "fail"
        End If
    End Function
    ''' <summary>
    ''' Same as execute_commandsql, except that "select" appends to ListView1 instead of clearing
    ''' it. Load uses it to add backup rows after the live ones.
    ''' </summary>
    Function execute_commandsql2(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim command As MySqlCommand
        Dim reader As MySqlDataReader
        Dim commandsql1 As String
        Dim z As Integer
        commandsql1 = ""

        execute_commandsql2 = "" 'default pesan eksekusi
        conn.Close()
        If konek_database() Then
            conn.Open()
            command = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    reader = command.ExecuteReader
                    ' Starting z at the current item count keeps both the Items(z) index and the
                    ' striping continuous. With 3 live rows at indexes 0, 1 and 2 (blue, white,
                    ' blue), the first backup row lands at index 3 and is white.
                    z = ListView1.Items.Count ' jumlah record

                    While reader.Read()
                        Dim d As Date
                        item = ListView1.Items.Add(reader.GetString("nomor_lhi")) 'untuk kolom pertama
                        d = reader.GetString("lhi_date")
                        item.SubItems.Add(Format(d, "dd/MM/yyyy"))
                        item.SubItems.Add(reader.GetString("spv_code"))
                        item.SubItems.Add(reader.GetString("coordinator_code"))
                        item.SubItems.Add(reader.GetString("verificator_code"))
                        item.SubItems.Add(reader.GetString("collector_code"))
                        item.SubItems.Add(reader.GetString("bank_number"))
                        d = reader.GetString("bank_date")
                        item.SubItems.Add(Format(d, "dd/MM/yyyy"))
                        item.SubItems.Add(format_currency(reader.GetString("outstanding")))
                        item.SubItems.Add(format_currency(reader.GetString("pay")))
                        If z Mod 2 = 0 Then ' untuk baries ganjil
                            ListView1.Items(z).BackColor = Color.FromArgb(223, 237, 254)
                        Else ' untuk baries genap
                            ListView1.Items(z).BackColor = Color.White
                        End If
                        z = z + 1
                    End While
                    reader.Close()
                    command.Dispose()
                    execute_commandsql2 = "done"

                Case "count"
                    'untuk mengisi filed
                    jumlah_record = command.ExecuteScalar
                    execute_commandsql2 = Str(jumlah_record)
                    command.Dispose()

                Case "navigasi"
                    command.Dispose()
                    execute_commandsql2 = "done"

                Case Else
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()
                    execute_commandsql2 = "done"
            End Select
            conn.Close()
            conn2.Close()

        Else
            execute_commandsql2 = "fail"
        End If
    End Function


    ''' <summary>
    ''' Counterpart of execute_commandsql for ListView2: "select" clears it and refills it from
    ''' credit-note rows, mapping eleven fields to the eleven ListView2 columns.
    ''' </summary>
    Function execute_commandsql3(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim command As MySqlCommand
        Dim reader As MySqlDataReader
        Dim commandsql1 As String
        Dim z As Integer
        commandsql1 = ""

        execute_commandsql3 = "" 'default pesan eksekusi
        conn.Close()
        If konek_database() Then
            conn.Open()
            command = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ' Only the "select" branch clears ListView2, so using this function for counts
                    ' in Load leaves the list alone.
                    ListView2.Items.Clear()

                    reader = command.ExecuteReader
                    z = 0 ' jumlah record

                    While reader.Read()
                        Dim d As Date
                        item = ListView2.Items.Add(reader.GetString("credit_note_number")) 'untuk kolom pertama
                        d = reader.GetString("credit_note_date")
                        item.SubItems.Add(Format(d, "dd/MM/yyyy"))
                        item.SubItems.Add(reader.GetString("received_no"))
                        item.SubItems.Add(reader.GetString("warehouse_code"))
                        item.SubItems.Add(reader.GetString("deliveryman_code"))
                        item.SubItems.Add(reader.GetString("spv_code"))
                        item.SubItems.Add(reader.GetString("coordinator_code"))
                        item.SubItems.Add(reader.GetString("verificator_code"))
                        item.SubItems.Add(reader.GetString("collector_code"))
                        ' The total and cn_pay strings pass through format_currency before
                        ' display, just as outstanding and pay do in ListView1.
                        item.SubItems.Add(format_currency(reader.GetString("total")))
                        item.SubItems.Add(format_currency(reader.GetString("cn_pay")))

                        If z Mod 2 = 0 Then ' untuk baries ganjil
                            ListView2.Items(z).BackColor = Color.FromArgb(223, 237, 254)
                        Else ' untuk baries genap
                            ListView2.Items(z).BackColor = Color.White
                        End If
                        z = z + 1
                    End While
                    reader.Close()
                    command.Dispose()
                    execute_commandsql3 = "done"

                Case "count"
                    'untuk mengisi filed
                    jumlah_record = command.ExecuteScalar
                    execute_commandsql3 = Str(jumlah_record)
                    command.Dispose()

                Case "navigasi"
                    command.Dispose()
                    execute_commandsql3 = "done"

                Case Else
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()
                    execute_commandsql3 = "done"
            End Select
            conn.Close()
            conn2.Close()

        Else
            execute_commandsql3 = "fail"
        End If
    End Function

    ''' <summary>
    ''' Appending variant for ListView2, used after execute_commandsql3 to add backup credit notes
    ''' below the live ones.
    ''' </summary>
    Function execute_commandsql4(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim command As MySqlCommand
        Dim reader As MySqlDataReader
        Dim commandsql1 As String
        Dim z As Integer
        commandsql1 = ""

        execute_commandsql4 = "" 'default pesan eksekusi
        conn.Close()
        If konek_database() Then
            conn.Open()
            command = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    reader = command.ExecuteReader
                    ' Numbering continues from the existing rows, so the alternating colours carry
                    ' on without a break after the live credit notes.
                    z = ListView2.Items.Count ' jumlah record

                    While reader.Read()
                        Dim d As Date
                        item = ListView2.Items.Add(reader.GetString("credit_note_number")) 'untuk kolom pertama
                        d = reader.GetString("credit_note_date")
                        item.SubItems.Add(Format(d, "dd/MM/yyyy"))
                        item.SubItems.Add(reader.GetString("received_no"))
                        item.SubItems.Add(reader.GetString("warehouse_code"))
                        item.SubItems.Add(reader.GetString("deliveryman_code"))
                        item.SubItems.Add(reader.GetString("spv_code"))
                        item.SubItems.Add(reader.GetString("coordinator_code"))
                        item.SubItems.Add(reader.GetString("verificator_code"))
                        item.SubItems.Add(reader.GetString("collector_code"))
                        item.SubItems.Add(format_currency(reader.GetString("total")))
                        item.SubItems.Add(format_currency(reader.GetString("cn_pay")))
                        If z Mod 2 = 0 Then ' untuk baries ganjil
                            ListView2.Items(z).BackColor = Color.FromArgb(223, 237, 254)
                        Else ' untuk baries genap
                            ListView2.Items(z).BackColor = Color.White
                        End If
                        z = z + 1
                    End While
                    reader.Close()
                    command.Dispose()
                    execute_commandsql4 = "done"

                Case "count"
                    'untuk mengisi filed
                    jumlah_record = command.ExecuteScalar
                    execute_commandsql4 = Str(jumlah_record)
                    command.Dispose()

                Case "navigasi"
                    command.Dispose()
                    execute_commandsql4 = "done"

                Case Else
                    reader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()
                    execute_commandsql4 = "done"
            End Select
            conn.Close()
            conn2.Close()

        Else
            execute_commandsql4 = "fail"
        End If
    End Function


    ''' <summary>
    ''' Rebuilds the headers of both lists on every resize, so the percentage widths from pengaturan
    ''' and pengaturan2 follow the new list sizes.
    ''' </summary>
    Private Sub inquiry_statement_history_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
        DataGrid_datafield2()

    End Sub

End Class
