' Shows the branch rows of master_cabang with their invoice and receipt counters in a paged,
' checkable list, and lets the user zero either counter on the checked rows. Load builds a select
' query and a count query once: all branches when the branch code is "ADM", otherwise only the
' user's own branch. Refreshing and the four paging buttons reuse those two queries through
' execute_commandsql, which reconnects, runs a statement, and then fills the list, returns a
' count, or updates the pager. Paging state is shared in limit_awal, limit_akhir and
' jumlah_record, so each page select runs before its "navigasi" count pass.
Imports MySql.Data.MySqlClient
Public Class nomor_invoice_kwitansi_admin

    Dim username_lokal As String
    Dim password_lokal As String
    Dim server_lokal As String
    Dim port_lokal As String


    Dim item As ListViewItem
    ''' <summary>
    ''' limit_awal is the zero-based offset of the first shown row, limit_akhir the position of the
    ''' last shown row (used in the pager label), jumlah_record the total from the latest count, and
    ''' interval the page size.
    ''' </summary>
    Dim limit_awal As Integer = 0
    Dim limit_akhir As Integer = 1
    Dim jumlah_record As Integer = 0
    Dim interval As Integer = 100
    ''' <summary>
    ''' Holds the query without a limit clause; each caller appends " limit offset,count" to pick a
    ''' page.
    ''' </summary>
    Dim commandsql_umum As String
    Dim commandsql_umumqount As String
    Private m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' Read from the main menu's status label tag when this form instance is created; "ADM" widens
    ''' both queries to every branch.
    ''' </summary>
    Dim kode_branc As String = Menu_Utama.ToolStripStatusLabel5.Tag
    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function
    ''' <summary>
    ''' Returns False without a message when the connection file is absent, and False with a message
    ''' when it reads as "rusak" or the connect call fails. The file text is split on "|", and
    ''' fields 1 to 4 are server, username, password and port; field 0 is not used.
    ''' </summary>
    Public Function konek_database() As Boolean

        If cek_file_koneksi("vndlnx.dll") = True Then
            Dim server As String
            Dim username As String
            Dim password As String
            Dim port As String

            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                MsgBox("Koneksi Gagal", MsgBoxStyle.Information, "Konfirmasi Data")
                Return False
            Else
                ' The file is read again for each field, so all four values come from separate
                ' reads of the same file.
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                username_lokal = username
                password_lokal = password
                server_lokal = server
                port_lokal = port

                If connect_database1(server, username, password, port) = True Then
                    Return True
                Else
                    MsgBox("Koneksi Gagal", MsgBoxStyle.Information, "Konfirmasi Data")
                    Return False
                End If
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Disables both reset buttons when the first "|" field of ButtonItem178's Tag is "0", and
    ''' enables them otherwise. It returns True in both cases.
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem178.Tag, "|")(0) = "0" Then
            reset_inv.Enabled = False
            reset_kui.Enabled = False
            Return True
        Else
            reset_inv.Enabled = True
            reset_kui.Enabled = True
            Return True
        End If
    End Function

    ''' <summary>
    ''' Enables the reset buttons only when the list has rows. Load calls this before
    ''' autorisasi_user, so the permission check decides the final button state.
    ''' </summary>
    Function billing_Active_True() As Boolean
        If ListView1.Items.Count = 0 Then
            reset_inv.Enabled = False
            reset_kui.Enabled = False
        Else
            reset_inv.Enabled = True
            reset_kui.Enabled = True
        End If
        ToolStrip3.Enabled = True
    End Function

    ''' <summary>
    ''' Rebuilds the columns. The widths are 25, 45, 15 and 15 percent of the list width, which add
    ''' up to the full width. The checkboxes mark the rows that the reset buttons act on.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        Dim listBox1 As New ColumnHeader
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.CheckBoxes = True
        ListView1.Columns.Add("Kode Cabang", Me.pengaturan(25), HorizontalAlignment.Left)
        ListView1.Columns.Add("Nama Cabang", Me.pengaturan(45), HorizontalAlignment.Left)
        ListView1.Columns.Add("Invoice", Me.pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Kuitansi", Me.pengaturan(15), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Truncates to a whole pixel count; for example, an 800-pixel list at 25 percent gives 200.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        pengaturan = Int(ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' jenis_query picks the mode. "select" refills the list and returns "done", "count" returns
    ''' the total as text, "navigasi" updates the pager label and buttons, and any other value just
    ''' runs the statement. The result is "fail" when konek_database fails.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim cmdcounter As MySqlCommand
        Dim count As Integer
        Dim hasil_counter As String = ""
        Dim reader As MySqlDataReader
        Dim status_proses As String = ""
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            cmdcounter = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ListView1.Items.Clear()
                    reader = cmdcounter.ExecuteReader
                    count = 0
                    While reader.Read = True
                        ' Each row's Tag holds the nomor column. The reset handlers use it as the
                        ' key in their updates.
                        item = ListView1.Items.Add((reader.GetString("kode_cabang")))
                        item.SubItems.Add((reader.GetString("nama_cabang")))
                        item.SubItems.Add((reader.GetString("invoice")))
                        item.SubItems.Add((reader.GetString("kuitansi")))
                        item.Tag = (reader.GetString("nomor"))
                        ListView1.Items(count).Tag = (reader.GetString("nomor"))
                        ' count follows the row index, so even rows get the light blue shade and
                        ' odd rows get white.
                        If count Mod 2 = 0 Then
                            ListView1.Items(count).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(count).BackColor = Color.White
                        End If
                        count = count + 1
                    End While
                    reader.Close()
                    cmdcounter.Dispose()
                    status_proses = "done"
                Case "count"
                    jumlah_record = cmdcounter.ExecuteScalar
                    ' Str puts a leading space before a non-negative number, so a total of 5 comes
                    ' back as " 5".
                    status_proses = Str(jumlah_record)
                    cmdcounter.Dispose()
                ' Sets the "first - last dari total" label. With 0 rows at offset 0, the first
                ' branch shows "0 - 0 dari 0". With 42 rows, the second shows "1 - 42 dari 42" and
                ' every button is disabled. With 250 rows at offset 200 and end 250, the third
                ' shows "201 - 250 dari 250", with next and last disabled.
                Case "navigasi"
                    jumlah_record = cmdcounter.ExecuteScalar
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel4.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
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
                    ElseIf jumlah_record > limit_akhir Then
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
                    cmdcounter.Dispose()
                    status_proses = "done"
                ' Runs the statement and discards any rows it returns.
                Case Else
                    reader = cmdcounter.ExecuteReader()
                    reader.Close()
                    cmdcounter.Dispose()
                    status_proses = "done"
            End Select
            ' Both connections are closed after every successful mode, so the reset handlers must
            ' reopen conn themselves.
            conn.Close()
            conn2.Close()
        Else
            status_proses = "fail"
        End If
        Return status_proses


    End Function

    ''' <summary>
    ''' Sets the form size, builds the columns, loads the first page of up to 100 rows, and then
    ''' sets up the pager and the permission-based button state.
    ''' </summary>
    Private Sub backup_data_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'lebar form backup data
        With Me
            .Height = 660
            .Width = 962
        End With
        'akhir lebar form backup data

        Call DataGrid_datafield()
        limit_awal = 0
        limit_akhir = interval
        Dim jml_data As String


        ' For a non-"ADM" user, the branch code is escaped before it goes into the query text. The
        ' If operator turns a Nothing code into an empty string.
        If kode_branc = "ADM" Then
            commandsql_umum = "select * from master_cabang order by nomor asc"
        Else
            commandsql_umum = "select * from master_cabang where kode_cabang = '" & MySqlHelper.EscapeString(If(kode_branc, "")) & "' order by nomor asc"
        End If

        Me.Tag = ""
        Me.KeyPreview = False
        jml_data = execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")

        If jml_data = "done" Then
            Call billing_Active_True()

            ' The count query is built only when the first page loaded. Refresh and paging reuse
            ' it afterwards.
            If kode_branc = "ADM" Then
                commandsql_umumqount = "select count(*) from master_cabang order by nomor"
            Else
                commandsql_umumqount = "select count(*) from master_cabang where kode_cabang = '" & MySqlHelper.EscapeString(If(kode_branc, "")) & "' order by nomor"
            End If

            execute_commandsql(commandsql_umumqount, "navigasi", "")
            Call autorisasi_user()

        Else
        End If
        ' Logging runs whether or not the first page loaded.
        logging("Open form of number invoice kwitansi")
    End Sub


    ''' <summary>
    ''' Exits when no row is checked and asks for confirmation. It then sets the invoice counter to
    ''' 0 for each checked row, matching on the row's Tag through a parameter, and reloads from the
    ''' first page.
    ''' </summary>
    Private Sub reset_inv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reset_inv.Click
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        End If
        If ListView1.Items.Count = 0 Then

        Else
            Dim b As Integer = MsgBox("Are you sure to reset invoice number?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Information")
            If b = vbNo Then
                Exit Sub
            Else

                ' execute_commandsql leaves conn closed, so the connection is opened here only if
                ' it is not already open.
                If conn.State <> ConnectionState.Open Then
                    conn.Open()
                End If
                Dim commandsql As String
                Dim x As MySqlCommand
                Dim reader As MySqlDataReader
                For i = 0 To ListView1.Items.Count - 1
                    If ListView1.Items(i).Checked = True Then
                        commandsql = "update master_cabang set invoice = 0  where nomor = @nomor"
                        x = New MySqlCommand(commandsql, conn)
                        x.Parameters.AddWithValue("@nomor", ListView1.Items(i).Tag)
                        reader = x.ExecuteReader
                        reader.Close()
                        x.Dispose()
                    End If
                Next
                conn.Close()
                logging("reset invoice number")
                refreshall()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns to the first page. ListView1.Clear removes the columns as well as the rows, which is
    ''' why DataGrid_datafield runs again before the reload. It returns False when the page load
    ''' fails, and then the permission check and the pager update do not run.
    ''' </summary>
    Function refreshall()
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        Call DataGrid_datafield()
        Dim jml_data As String
        ' Reuses the queries Load built, so a branch user still sees only his own branch.
        jml_data = execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        If jml_data = "done" Then
        Else
            Return False
        End If
        Call autorisasi_user()
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        Return True
    End Function

    ''' <summary>
    ''' Same flow as the invoice reset, but the kuitansi counter is the column set to 0 for each
    ''' checked row.
    ''' </summary>
    Private Sub reset_kui_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reset_kui.Click
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        End If
        If ListView1.Items.Count = 0 Then

        Else
            Dim b As Integer = MsgBox("Are you sure to reset kwitansi number?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Information")
            If b = vbNo Then
                Exit Sub
            Else

                If conn.State <> ConnectionState.Open Then
                    conn.Open()
                End If
                Dim commandsql As String
                Dim x As MySqlCommand
                Dim reader As MySqlDataReader
                For i = 0 To ListView1.Items.Count - 1
                    If ListView1.Items(i).Checked = True Then
                        commandsql = "update master_cabang set kuitansi = 0 where nomor = @nomor"
                        x = New MySqlCommand(commandsql, conn)
                        x.Parameters.AddWithValue("@nomor", ListView1.Items(i).Tag)
                        reader = x.ExecuteReader
                        reader.Close()
                        x.Dispose()
                    End If
                Next
                conn.Close()
                logging("reset kwitansi number")
                refreshall()
            End If
        End If
    End Sub

    Private Sub cancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancel1.Click
        ' Closes the form and then releases its resources.
        Me.Close() : Me.Dispose()
    End Sub

    ''' <summary>
    ''' Goes back to offset 0. limit_akhir equals interval here, so the page holds up to 100 rows.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Picks the offset of the final page. For 250 rows it gives 250 - 50 = 200. For 300 rows the
    ''' remainder is 0, so the offset would equal the total, and it steps back to 200. Totals of 100
    ''' or less use offset 0. The row count passed is the whole total, and MySQL returns only the
    ''' rows that remain.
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
        limit_akhir = jumlah_record
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps back one page and clamps to the first page. For example, offset 200 becomes 100 with
    ''' end 200, and offset 50 becomes 0 with end 100.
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
    ''' Relies on jumlah_record from the last navigasi pass. For 250 rows with end 100, the end
    ''' becomes 200 and the offset 100. The next click would pass 250, so the end is capped at 250
    ''' and the offset becomes 200.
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
End Class
