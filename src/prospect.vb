' Maintains prospect records (area code, RT, RW, potential households and a memo code) in a MySQL
' table through a form with a paged list, a search panel, an entry panel for add and edit, and a
' print action. Every query goes through execute_commandsql, which reconnects through
' konek_database and then, depending on its mode, fills ListView1, returns a count, updates the
' paging label and buttons, or just runs the statement. The field button holds the form's mode,
' and the entry panel setup, the save handler and the focus-loss validators all branch on it.
' Paging state lives in limit_awal, limit_akhir, jumlah_record and interval. Each page move pairs
' a select built from commandsql_umum with a navigasi count from commandsql_umumqount. Save first
' normalises and checks RT and RW through pengecekan, then writes and reloads through refreshall.
Imports MySql.Data.MySqlClient
Public Class prospect
    ''' <summary>
    ''' Holds the row most recently added while a reader fills a list; execute_commandsql and
    ''' Button3_Click both use it.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' button is the form mode: 1 while adding, 2 while editing, 10 when idle.
    ''' </summary>
    Dim button, button_foto As Byte
    ''' <summary>
    ''' nomor of the record being edited or deleted, and 0 while adding; pengecekan leaves this
    ''' nomor out of its duplicate count, so an edited record does not clash with itself.
    ''' </summary>
    Dim id As Integer
    ''' <summary>
    ''' Set by pengecekan; simpan_Click reads this field rather than the function's return value.
    ''' </summary>
    Dim cek_valid As Boolean
    ''' <summary>
    ''' Offset of the first row on the current page, used as the first LIMIT argument.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' End of the current page (offset plus rows shown); the navigasi branch compares it with the
    ''' total to choose the label text and the buttons.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total from the latest count or navigasi query; last1_Click and next1_Click page from it, so
    ''' a later count query of any table overwrites it.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size in rows.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Select for the current listing (all rows or the active search) without its LIMIT; page
    ''' handlers append one.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Count query matching commandsql_umum, run in navigasi mode after each page load.
    ''' </summary>
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' Returns True only when the connection file exists, is not reported as "rusak", and
    ''' connect_database1 accepts its fields; execute_commandsql calls it before every query.
    ''' </summary>
    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            '----baca file koneksi
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                Dim port, user, pass, server As String
                ' Fields 1 to 4 of the connection text are server, user, password and port.
                ' Field 0 is not read here.
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                user = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                pass = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                If connect_database1(server, user, pass, port) = True Then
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
    ''' Applies the permission flags in Menu_Utama.ButtonItem4.Tag, in the order add, edit, delete,
    ''' print. A "0" disables the button and any other value enables it, so "1|0|1|1" disables only
    ''' ubah. It must run after prospect_Active_False or prospect_Active_True, because the first
    ''' disables all four buttons and the second re-enables none of them.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem4.Tag, "|")(0) = "0" Then
            tambah.Enabled = False
        Else
            tambah.Enabled = True
        End If
        If Split(Menu_Utama.ButtonItem4.Tag, "|")(1) = "0" Then
            ubah.Enabled = False
        Else
            ubah.Enabled = True
        End If
        If Split(Menu_Utama.ButtonItem4.Tag, "|")(2) = "0" Then
            hapus.Enabled = False
        Else
            hapus.Enabled = True
        End If
        If Split(Menu_Utama.ButtonItem4.Tag, "|")(3) = "0" Then
            cetak.Enabled = False
        Else
            cetak.Enabled = True
        End If
        Return True
    End Function

    ''' <summary>
    ''' Puts the form in browse mode: hides the entry panel, disables cancel and save, and
    ''' re-enables search, refresh and exit. The add, edit, delete and print buttons are left as
    ''' they were, so callers follow with refreshall or autorisasi_user to restore them.
    ''' </summary>
    Public Function prospect_Active_True() As Boolean
        Me.batal.Enabled = False
        Me.simpan.Enabled = False
        Me.Cari.Enabled = True
        Me.TextBox33.Enabled = True
        Me.refresh1.Enabled = True
        ToolStrip3.Enabled = True
        Panel1.Visible = False
        ButtonX1.Enabled = True
        keluar.Enabled = True
    End Function

    ''' <summary>
    ''' Opens the entry panel for the mode in button. In edit mode (2) the area combo, its picker
    ''' and the RT and RW boxes become read-only and shaded; save builds the prospect code and rtrw
    ''' code from these fields. It then reloads the area and memo choice lists and disables every
    ''' control that would leave the entry state. In edit mode a row must be selected in ListView1.
    ''' </summary>
    Public Function prospect_Active_False() As Boolean
        If button = 2 Then
            Me.ComboBox1.Enabled = False
            Me.Button2.Enabled = False
            Me.TextBox2.ReadOnly = True
            Me.TextBox2.BackColor = System.Drawing.Color.SkyBlue
            Me.TextBox3.ReadOnly = True
            Me.TextBox3.BackColor = System.Drawing.Color.SkyBlue
        Else
            Me.ComboBox1.Enabled = True
            Me.Button2.Enabled = True
            Me.TextBox2.ReadOnly = False
            Me.TextBox2.BackColor = System.Drawing.Color.White
            Me.TextBox3.ReadOnly = False
            Me.TextBox3.BackColor = System.Drawing.Color.White
        End If
        ComboBox1.Items.Clear()
        ' The count runs through execute_commandsql, which also reconnects; conn is then opened
        ' directly for the reader. An empty area table leaves the list empty.
        Dim commandsql As String = "select count(*) from area"
        If Val(execute_commandsql(commandsql, "count", "")) <> 0 Then
            conn.Open()
            ' Only the first 100 area codes are offered; other codes can still be typed or picked
            ' with Button2, and they are checked when the combo loses focus.
            Dim commandsql1 As String = "select *from area order by area_code asc limit 100"
            Dim sqlcommand As New MySqlCommand(commandsql1, conn)
            Dim MySqlDataReader As MySqlDataReader = sqlcommand.ExecuteReader
            While MySqlDataReader.Read
                With Me.ComboBox1
                    .Items.Add(MySqlDataReader.GetString("area_code"))
                End With
            End While
            ' In edit mode the combo shows the selected row's area code from column 0.
            If button = 2 Then
                ComboBox1.Text = ListView1.SelectedItems(0).Text
            End If
            MySqlDataReader.Close()
            sqlcommand.Dispose()
            conn.Close()
        End If
        ComboBox2.Items.Clear()
        ' Only memos of type Demo Booking are offered, the same type that save writes into
        ' RIC_Type.
        commandsql = "select count(*) from memo where RIC_Type = 'Demo Booking'"
        If Val(execute_commandsql(commandsql, "count", "")) <> 0 Then
            conn.Open()
            Dim commandsql2 As String = "select *from memo where RIC_Type = 'Demo Booking' order by memo_code asc"
            Dim sqlcommand2 As New MySqlCommand(commandsql2, conn)
            Dim MySqlDataReader2 As MySqlDataReader = sqlcommand2.ExecuteReader
            While MySqlDataReader2.Read
                With Me.ComboBox2
                    .Items.Add(MySqlDataReader2.GetString("memo_code"))
                End With
            End While
            If button = 2 Then
                ' Columns 6 and 7 of the selected row hold its memo code and memo description.
                ComboBox2.Text = ListView1.SelectedItems(0).SubItems(6).Text
                TextBox5.Text = ListView1.SelectedItems(0).SubItems(7).Text
            End If
            MySqlDataReader2.Close()
            sqlcommand2.Dispose()
            conn.Close()
        Else
            Me.ComboBox2.Items.Clear()
            Me.TextBox5.Text = ""
        End If

        ' Everything that could leave the entry state, including paging and the list toolbar,
        ' stays disabled until save or cancel.
        Me.tambah.Enabled = False
        Me.ubah.Enabled = False
        Me.hapus.Enabled = False
        Me.batal.Enabled = True
        Me.simpan.Enabled = True
        Me.Cari.Enabled = False
        Me.TextBox33.Enabled = False
        Me.cetak.Enabled = False
        Me.refresh1.Enabled = False
        first1.Enabled = False
        previous1.Enabled = False
        next1.Enabled = False
        last1.Enabled = False
        ToolStrip3.Enabled = False
        Me.Panel1.Visible = True
        Me.ButtonX1.Enabled = False
        Me.keluar.Enabled = False

    End Function

    ''' <summary>
    ''' Clears the entry fields and stamps TextBox6 with today's date, which the insert writes as
    ''' last_update.
    ''' </summary>
    Public Function prospect_text_kosong() As Boolean
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = Now.Date
        ComboBox1.Text = ""
        ComboBox2.Text = ""
    End Function

    ''' <summary>
    ''' Copies the selected row into the entry fields. Columns 1 and 2 (prospect code and rtrw code)
    ''' are skipped, since save rebuilds them from area, RT and RW.
    ''' </summary>
    Public Function prospect_datafield() As Boolean
        ComboBox1.Text = ListView1.SelectedItems(0).Text
        TextBox2.Text = ListView1.SelectedItems(0).SubItems(3).Text
        TextBox3.Text = ListView1.SelectedItems(0).SubItems(4).Text
        TextBox4.Text = ListView1.SelectedItems(0).SubItems(5).Text
        ComboBox2.Text = ListView1.SelectedItems(0).SubItems(6).Text
        TextBox5.Text = ListView1.SelectedItems(0).SubItems(7).Text
        TextBox6.Text = ListView1.SelectedItems(0).SubItems(8).Text
    End Function

    ''' <summary>
    ''' Rebuilds ListView1's nine columns with widths as percentages of its current width. The
    ''' percentages add up to 100, and the rtrw Code column gets width 0 so it stays hidden while
    ''' still holding index 2. The column order must match the SubItems order written by
    ''' execute_commandsql's select branch and read by prospect_datafield.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("Area Code", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Prospect Code", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("rtrw Code", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("RT", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("RW", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Potensi/KK", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Memo Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Description", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Last Update", pengaturan(10), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Converts a percentage to pixels of ListView1's width, truncating: at width 905, a value of
    ''' 10 gives Int(90.5) = 90.
    ''' </summary>
    Public Function pengaturan(persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Validates the entry before save. Spaces are stripped from RT and RW, and an empty value is
    ''' refused with a message and focus. Both values are then padded to three digits by cekrtrw and
    ''' written back to the boxes, so the SQL built later uses the padded values. Finally it counts
    ''' other rows (nomor &lt;&gt; id) with the same area_code and rtrw_code; cek_valid is True only
    ''' when that count is 0. If the database cannot be reached, cek_valid is False and no message
    ''' is shown.
    ''' </summary>
    Public Function pengecekan() As Boolean
        Dim commandsql As String
        Dim pesan_error As String = ""
        TextBox2.Text = Replace(TextBox2.Text, " ", "")
        TextBox3.Text = Replace(TextBox3.Text, " ", "")
        If TextBox2.Text = "" Or String.IsNullOrEmpty(TextBox2.Text) = True Then
            MsgBox("Please, Fill RT value ", vbInformation, "Information")
            TextBox2.Focus()
            Me.cek_valid = False
            Return False
        ElseIf TextBox3.Text = "" Or String.IsNullOrEmpty(TextBox3.Text) = True Then
            MsgBox("Please, Fill RW value ", vbInformation, "Information")
            TextBox3.Focus()
            Me.cek_valid = False
            Return False
        End If

        ' Padding comes after the empty check, so "5" becomes "005" and "12" becomes "012".
        TextBox2.Text = cekrtrw(TextBox2.Text)
        TextBox3.Text = cekrtrw(TextBox3.Text)

        ' rtrw_code is RT followed by RW, so "005" and "012" give "005012".
        commandsql = "select count(*) from prospect where (area_code = '" & MySqlHelper.EscapeString(ComboBox1.Text) & "' and rtrw_code = '" & MySqlHelper.EscapeString(TextBox2.Text) & MySqlHelper.EscapeString(TextBox3.Text) & "') and nomor <> " & Int(id)
        ' The count query runs again in the branch below, and each run also overwrites
        ' jumlah_record.
        If execute_commandsql(commandsql, "count", "") = "fail" Then
            Me.cek_valid = False
        ElseIf Int(execute_commandsql(commandsql, "count", "")) <> 0 Then
            MsgBox("This Area already exist", vbInformation, "Information")
            TextBox2.Focus()
            Me.cek_valid = False
        Else
            Me.cek_valid = True
            Return True
        End If
    End Function

    ''' <summary>
    ''' Left-pads with zeros to three characters. The loop runs from the current length up to 2, so
    ''' length 1 gets two zeros ("7" becomes "007"), length 2 gets one, and length 3 or more gets
    ''' none. Longer values are not cut.
    ''' </summary>
    Public Function cekrtrw(nilai As String) As String
        For i = Len(nilai) To 2
            nilai = "0" + nilai
        Next
        Return nilai
    End Function

    ''' <summary>
    ''' Central database call. It closes conn and reconnects through konek_database; if that fails
    ''' it returns "fail" without running anything. Otherwise jenis_query picks the work: "select"
    ''' fills ListView1, "count" returns the scalar as text, "navigasi" updates the paging label and
    ''' buttons from a count, and any other value (insert, update, delete) just executes. nama_tabel
    ''' is not read. Both conn and conn2 are closed before returning.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim MySqlDataReader As MySqlDataReader
        Dim hasil As String
        hasil = ""
        Dim i As Integer
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            Dim SqlCommand As MySqlCommand = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    '------menampilkan data-------
                    ListView1.Items.Clear()
                    MySqlDataReader = SqlCommand.ExecuteReader
                    i = 0
                    While MySqlDataReader.Read
                        ' Sub-items are added in the same order as the columns from
                        ' DataGrid_datafield. The row Tag keeps nomor, which edit and delete read.
                        item = ListView1.Items.Add(MySqlDataReader.GetString("area_code"))
                        item.SubItems.Add(MySqlDataReader.GetString("prospect_code"))
                        item.SubItems.Add(MySqlDataReader.GetString("rtrw_code"))
                        item.SubItems.Add(MySqlDataReader.GetString("RT"))
                        item.SubItems.Add(MySqlDataReader.GetString("RW"))
                        item.SubItems.Add(MySqlDataReader.GetString("potensi_KK"))
                        item.SubItems.Add(MySqlDataReader.GetString("memo_code"))
                        ' The description column comes from memo_detail for the row's memo code,
                        ' taking field 1 of its pipe-separated result.
                        item.SubItems.Add(Split(memo_detail(MySqlDataReader.GetString("memo_code")), "|")(1))
                        item.SubItems.Add(MySqlDataReader.GetString("last_update"))
                        item.Tag = MySqlDataReader.GetString("nomor")
                        ListView1.Items(i).Tag = MySqlDataReader.GetString("nomor")
                        ' Alternate rows are shaded light blue, starting with the first.
                        If (i Mod 2) = 0 Then
                            ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(i).BackColor = Color.White
                        End If
                        i = i + 1
                    End While
                    MySqlDataReader.Close()
                    SqlCommand.Dispose()
                    hasil = "done"
                    '------akhir menampilkan data-------
                Case "count"
                    '------menghitung jumlah record-------
                    jumlah_record = SqlCommand.ExecuteScalar
                    ' Str puts a leading space before non-negative numbers (5 gives " 5"); callers
                    ' read the result with Val or Int, which accept that space.
                    hasil = Str(jumlah_record)
                    SqlCommand.Dispose()
                    '------akhir menghitung jumlah record-------
                Case "navigasi"
                    ' The label reads "first - last dari total". With interval 100 and 250 rows,
                    ' the page 0-100 reaches the last branch and shows "1 - 100 dari 250" with
                    ' only next and last enabled. The page 100-200 shows "101 - 200" with all four
                    ' buttons enabled. The page 200-250 reaches the third branch with
                    ' jumlah_record = limit_akhir and shows "201 - 250" with only first and
                    ' previous enabled.
                    jumlah_record = SqlCommand.ExecuteScalar
                    ' No rows, or an offset at or past the end: the label shows the total three
                    ' times and all paging buttons are off.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel4.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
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
                    SqlCommand.Dispose()
                    hasil = "done"
                ' Statements that return no rows; the result is "done" whenever the call returns.
                Case Else
                    MySqlDataReader = SqlCommand.ExecuteReader
                    MySqlDataReader.Close()
                    SqlCommand.Dispose()
                    hasil = "done"
            End Select
            conn.Close()
            conn2.Close()
        Else
            hasil = "fail"
        End If
        Return hasil
    End Function

    ''' <summary>
    ''' Places the form at the top-left at 962 by 660 and starts it idle (button 10). It loads the
    ''' first page of all prospects ordered by area code and, only when that load succeeds, the
    ''' paging state. Permissions are applied after prospect_Active_True, and both panels start
    ''' hidden.
    ''' </summary>
    Private Sub prospect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With Me
            .Left = 0
            .Top = 0
            .Height = 660
            .Width = 962
        End With

        ComboBox14.Text = "Area Code"
        button = 10
        prospect_text_kosong()

        DataGrid_datafield()
        limit_awal = 0
        limit_akhir = interval
        commandsql_umum = "select * from prospect order by area_code asc"

        Dim commandsql As String
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then
            commandsql_umumqount = "select count(*) from prospect order by area_code asc"
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
        End If

        prospect_Active_True()
        autorisasi_user()
        Panel3.Visible = False
        Panel1.Visible = False
        Me.Tag = ""

        logging("Open form of prospect")

    End Sub

    ''' <summary>
    ''' Back to the first page. Here limit_akhir equals interval, so the LIMIT row count is the page
    ''' size.
    ''' </summary>
    Private Sub first1_Click(sender As Object, e As EventArgs) Handles first1.Click
        Dim commandsql As String
        limit_awal = 0
        limit_akhir = interval
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Enters add mode. button must be set before prospect_Active_False, which reads it, and id 0
    ''' feeds pengecekan's nomor filter for the new record. The list is disabled so the selection
    ''' cannot change during entry.
    ''' </summary>
    Private Sub tambah_Click(sender As Object, e As EventArgs) Handles tambah.Click
        Me.button = 1
        prospect_text_kosong()
        Me.prospect_Active_False()
        id = 0
        ComboBox1.Focus()
        ListView1.Enabled = False
    End Sub

    ''' <summary>
    ''' Enters edit mode for the selected row and does nothing without a selection; with an empty
    ''' list it only disables edit and delete. The row's nomor Tag becomes id for the duplicate
    ''' check and the update.
    ''' </summary>
    Private Sub ubah_Click(sender As Object, e As EventArgs) Handles ubah.Click
        If ListView1.Items.Count <> 0 Then
            If ListView1.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            ' Set before prospect_Active_False, which locks the key fields and restores the combo
            ' values only when button is 2.
            Me.button = 2
            Me.prospect_datafield()
            Me.prospect_Active_False()
            id = ListView1.SelectedItems(0).Tag
            ListView1.Enabled = False
            TextBox4.Focus()
        Else
            hapus.Enabled = False
            ubah.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected prospect after confirmation. It refuses when any customer has a
    ''' location_code equal to the row's prospect code (column 1). After a delete it logs the row,
    ''' reloads and resets paging. The navigasi call at the end runs on every path except a missing
    ''' selection or a declined confirmation.
    ''' </summary>
    Private Sub hapus_Click(sender As Object, e As EventArgs) Handles hapus.Click
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Dim commandsql As String
        Dim cek_valid As Boolean = True
        If ListView1.Items.Count <> 0 Then
            Dim result As Integer = MsgBox("Are you sure this record will be deleted?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Information")
            If result = DialogResult.No Then
                Exit Sub
            End If

            id = ListView1.SelectedItems(0).Tag

            commandsql = "select count(*) from customer where location_code = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).SubItems(1).Text) & "'"

            If Val(execute_commandsql(commandsql, "count", "")) <> 0 Then
                MsgBox("Record can not be removed, because record still in used", vbInformation, "Information")
            Else
                commandsql = "delete from prospect where nomor = " & Int(id)
                ' The log entry reads the selected row before refreshall clears the list.
                If execute_commandsql(commandsql, "delete", "") = "done" Then
                    logging("delete data provinsi [" + ListView1.SelectedItems(0).Text + "," + ListView1.SelectedItems(0).SubItems(3).Text + "," + ListView1.SelectedItems(0).SubItems(4).Text + "]")
                    refreshall()
                    MsgBox("Done", vbInformation, "Information")
                Else
                    refreshall()
                    MsgBox("Record can not be removed", vbInformation, "Information")
                End If
            End If
        Else
            hapus.Enabled = False
            ubah.Enabled = False
            MsgBox("Sorry,Record does not exist", vbInformation, "Information ")
        End If

        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    Private Sub refresh1_Click(sender As Object, e As EventArgs) Handles refresh1.Click
        refreshall()
        autorisasi_user()
    End Sub

    ''' <summary>
    ''' Returns to the unfiltered first page. It resets the paging state, rebuilds the columns and
    ''' loads with the base query, which drops any search. Only when that load succeeds does it
    ''' reapply permissions and refresh the paging label. Returns False when the load fails.
    ''' </summary>
    Public Function refreshall()
        limit_awal = 0
        limit_akhir = interval

        conn.Close()

        ListView1.Clear()
        DataGrid_datafield()

        Dim commandsql As String

        commandsql_umum = "select * from prospect order by area_code asc "
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then
        Else
            Return False
        End If
        autorisasi_user()
        commandsql_umumqount = "select count(*) from prospect order by area_code asc"
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        Return True
    End Function

    ''' <summary>
    ''' Cancels entry: back to idle mode, fields cleared and list re-enabled. refreshall then
    ''' reapplies the permissions that prospect_Active_True leaves untouched.
    ''' </summary>
    Private Sub batal_Click(sender As Object, e As EventArgs) Handles batal.Click
        Me.button = 10
        Me.prospect_text_kosong()
        Me.prospect_Active_True()
        ListView1.Enabled = True
        refreshall()
    End Sub

    Private Sub keluar_Click(sender As Object, e As EventArgs) Handles keluar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves according to button: 1 inserts and 2 updates. Both run pengecekan first and stop when
    ''' cek_valid is False, leaving the entry panel open. The prospect code is area code + RT + RW
    ''' and rtrw_code is RT + RW, so area "A01", RT "005" and RW "012" give "A01005012" and
    ''' "005012". Any other mode goes straight to the reset at the end.
    ''' </summary>
    Private Sub simpan_Click(sender As Object, e As EventArgs) Handles simpan.Click
        Dim commandsql As String
        Dim pesan_error As String = ""
        Select Case button
            Case 1
                pengecekan()
                If cek_valid = True Then
                    ' RIC_Type is always written as Demo Booking. last_update takes TextBox6,
                    ' which was stamped with today's date when the fields were cleared.
                    commandsql = "insert into prospect (area_code,prospect_code,rtrw_code,RT,RW,potensi_KK,RIC_Type,memo_code,last_update) values ('" + MySqlHelper.EscapeString(ComboBox1.Text) + "','" + MySqlHelper.EscapeString(ComboBox1.Text) + MySqlHelper.EscapeString(TextBox2.Text) + MySqlHelper.EscapeString(TextBox3.Text) + "','" + MySqlHelper.EscapeString(TextBox2.Text) + MySqlHelper.EscapeString(TextBox3.Text) + "','" + MySqlHelper.EscapeString(TextBox2.Text) + "','" + MySqlHelper.EscapeString(TextBox3.Text) + "','" + MySqlHelper.EscapeString(TextBox4.Text) + "','Demo Booking','" & MySqlHelper.EscapeString(ComboBox2.Text) & "','" & TextBox6.Text & "')"
                    ' The result string is not read; the log and reset below run after the call
                    ' returns.
                    execute_commandsql(commandsql, "insert", "")
                    logging("add data prospect [" + ComboBox1.Text + "," + TextBox2.Text + "," + TextBox3.Text + "]")
                Else
                    Exit Sub
                End If
            Case 2
                pengecekan()
                If cek_valid = True Then
                    ' id is re-read from the selected row's Tag, which stays fixed because the
                    ' list is disabled during entry. TextBox6 is restamped so last_update becomes
                    ' today.
                    id = ListView1.SelectedItems(0).Tag
                    TextBox6.Text = Now.Date
                    commandsql = "update prospect set area_code = '" & MySqlHelper.EscapeString(ComboBox1.Text) & "',prospect_code = '" & MySqlHelper.EscapeString(ComboBox1.Text) & MySqlHelper.EscapeString(TextBox2.Text) & MySqlHelper.EscapeString(TextBox3.Text) & "',rtrw_code = '" & MySqlHelper.EscapeString(TextBox2.Text) & MySqlHelper.EscapeString(TextBox3.Text) & "',RT = '" & MySqlHelper.EscapeString(TextBox2.Text) & "',RW = '" & MySqlHelper.EscapeString(TextBox3.Text) & "',potensi_KK = '" & MySqlHelper.EscapeString(TextBox4.Text) & "',RIC_Type = '" & "Demo Booking" & "',memo_code = '" & MySqlHelper.EscapeString(ComboBox2.Text) & "',last_update = '" & TextBox6.Text & "' where nomor = " & Int(id)
                    execute_commandsql(commandsql, "update", "")
                    ' Old values come from the still-selected row, read before refreshall reloads
                    ' the list.
                    logging("edit data prospect [" + ComboBox1.Text + "," + TextBox2.Text + "," + TextBox3.Text + "] and Old data [" + ListView1.SelectedItems(0).Text + "," + ListView1.SelectedItems(0).SubItems(3).Text + "," + ListView1.SelectedItems(0).SubItems(4).Text + "]")
                Else
                    Exit Sub
                End If
        End Select
        ' Order matters: prospect_Active_True leaves add, edit, delete and print untouched, and
        ' refreshall restores them through autorisasi_user.
        prospect_text_kosong()
        prospect_Active_True()
        refreshall()
        ListView1.Enabled = True
        button = 10
    End Sub

    ''' <summary>
    ''' Jumps to the last page. The offset is the total minus the size of the final full or partial
    ''' page: 250 rows give 250 - ((249 Mod 100) + 1) = 200, and 200 rows give 100. Totals up to
    ''' interval use offset 0. The LIMIT row count is the total, which still returns only the rows
    ''' left after the offset.
    ''' </summary>
    Private Sub last1_Click(sender As Object, e As EventArgs) Handles last1.Click
        Dim commandsql As String

        If jumlah_record - interval > 0 Then
            limit_awal = jumlah_record - (((jumlah_record - 1) Mod interval) + 1)
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps back one page and clamps at offset 0; from offset 200 it loads rows 100 to 200.
    ''' </summary>
    Private Sub previous1_Click(sender As Object, e As EventArgs) Handles previous1.Click
        Dim commandsql As String

        If Not limit_awal - interval < 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps forward one page. When a full further page fits (limit_akhir + interval &lt;= total),
    ''' both bounds move by interval. Otherwise the end is set to the total and the offset still
    ''' moves by interval, so 250 rows viewed at 100-200 go to 200-250.
    ''' </summary>
    Private Sub next1_Click(sender As Object, e As EventArgs) Handles next1.Click
        Dim commandsql As String

        If Not limit_akhir + interval > jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Runs a substring search on the field chosen in ComboBox14 and resets to the first page. Both
    ''' the page query and the count query are stored, so later paging stays inside the search. Any
    ''' other ComboBox14 text leaves the list empty with its columns rebuilt.
    ''' </summary>
    Private Sub cari_Click(sender As Object, e As EventArgs) Handles Cari.Click
        limit_awal = 0
        limit_akhir = interval

        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()
        Dim commandsql As String

        Select Case Me.ComboBox14.Text
            Case "Area Code"
                commandsql_umum = "select * from prospect where area_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by area_code asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then

                End If
                ' The count uses the same filter, so the paging label reflects only the matches.
                commandsql_umumqount = "select count(*) from prospect where area_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by area_code asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case "Prospect Code"
                commandsql_umum = "select * from prospect where prospect_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by area_code asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then

                End If
                commandsql_umumqount = "select count(*) from prospect where prospect_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by area_code asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case Else
        End Select
        autorisasi_user()
    End Sub

    ''' <summary>
    ''' Repeats the search of cari_Click and then opens the report dialog. p_filter is built in the
    ''' report's selection syntax, with * wildcards and doubled single quotes. It stays empty, so
    ''' the report is unfiltered, when the load fails or the search field is neither of the two
    ''' cases.
    ''' </summary>
    Private Sub cetak_Click(sender As Object, e As EventArgs) Handles cetak.Click
        Dim commandsql As String
        Dim p_filter As String = ""

        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()

        Select Case Me.ComboBox14.Text
            Case "Area Code"
                commandsql_umum = "select * from prospect where area_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by area_code asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                    p_filter = "{prospect.area_code} like '*" & Replace(TextBox33.Text, "'", "''") & "*'"
                End If
                commandsql_umumqount = "select count(*) from prospect where area_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by area_code asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case "Prospect Code"
                commandsql_umum = "select * from prospect where prospect_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by area_code asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                    p_filter = "{prospect.prospect_code} like '*" & Replace(TextBox33.Text, "'", "''") & "*'"
                End If
                commandsql_umumqount = "select count(*) from prospect where prospect_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by area_code asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case Else
        End Select
        autorisasi_user()
        ' form_cetak receives a pipe-separated Tag: the title, the report file path under
        ' App_Path, the filter, and the value 1.
        form_cetak.Tag = "Print Of Prospect|" & App_Path() & "prospect_cetak.rpt|" & p_filter & "|1"
        form_cetak.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shows the search panel and hides its opening button; Button1 reverses this.
    ''' </summary>
    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click
        Panel3.Visible = True
        ButtonX1.Visible = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Panel3.Visible = False
        ButtonX1.Visible = True
        ' Closing the panel clears the search text, but the list keeps the last search until a
        ' refresh.
        Me.TextBox33.Text = ""
    End Sub

    ''' <summary>
    ''' Rebuilds the columns so their percentage widths follow the new form size. The rows stay, but
    ''' any sort marker in a header text is lost.
    ''' </summary>
    Private Sub master_provinsi_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Header currently marked with a sort direction, or Nothing before the first sort.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader

    ''' <summary>
    ''' Sorts once by the clicked column and shows the direction as a prefix on the header text:
    ''' "&gt; " for ascending, "&lt; " for descending. The first click on a column sorts ascending,
    ''' a repeat click on an ascending column switches to descending, and any other click sorts
    ''' ascending. Clicking RT three times gives "&gt; RT", "&lt; RT", "&gt; RT". The previous
    ''' header loses its two-character prefix before the new header gets its own.
    ''' </summary>
    Private Sub ListView1_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles ListView1.ColumnClick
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
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If
        m_SortingColumn = new_sorting_column
        If sort_order = System.Windows.Forms.SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If
        ListView1.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)
        ListView1.Sort()
        ' Sorted once: a sorter left on the list would re-sort the rows the next query adds, and their
        ' Tags are set by position.
        ListView1.ListViewItemSorter = Nothing

        ' Stripes are reapplied by new position, since sorting moves rows together with their old
        ' colours.
        ListView1.BackColor = Color.White
        For i = 0 To ListView1.Items.Count - 1
            If (i Mod 2) = 0 Then
                ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items(i).BackColor = Color.White
            End If
        Next
    End Sub

    ''' <summary>
    ''' Enter in the search box runs the search.
    ''' </summary>
    Private Sub TextBox33_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        If e.KeyChar = Chr(13) Then
            cari_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' When the area combo loses focus in add or edit mode, a typed code not found in the area
    ''' table is cleared; empty text is not checked. In edit mode the check runs only when the text
    ''' differs from column 2 of the selected row. Otherwise the row's area code is stored in the
    ''' combo's Tag.
    ''' </summary>
    Private Sub ComboBox1_LostFocus(sender As Object, e As EventArgs) Handles ComboBox1.LostFocus
        Dim commandsql As String
        If ComboBox1.Text = "" Then
            Exit Sub
        End If
        If Me.button = 2 Then
            If ComboBox1.Text <> ListView1.SelectedItems(0).SubItems(2).Text Then
                commandsql = "select count(*) from area where area_code = '" & MySqlHelper.EscapeString(ComboBox1.Text) & "'"
                If Val(execute_commandsql(commandsql, "count", "")) <> 0 Then
                Else
                    ComboBox1.Text = ""
                End If
            Else
                ComboBox1.Tag = ListView1.SelectedItems(0).Text
            End If
        ElseIf Me.button = 1 Then
            commandsql = "select count(*) from area where area_code = '" & MySqlHelper.EscapeString(ComboBox1.Text) & "'"
            If Val(execute_commandsql(commandsql, "count", "")) <> 0 Then
            Else
                ComboBox1.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the memo combo loses focus, a code found in the memo table fills TextBox5 with its
    ''' description, and an unknown code clears both fields. In edit mode an unchanged code
    ''' (matching column 6) restores the row's own description from column 7.
    ''' </summary>
    Private Sub ComboBox2_LostFocus(sender As Object, e As EventArgs) Handles ComboBox2.LostFocus
        Dim commandsql As String
        If ComboBox2.Text = "" Then
            Exit Sub
        End If
        If Me.button = 2 Then
            If ComboBox2.Text <> ListView1.SelectedItems(0).SubItems(6).Text Then
                commandsql = "select count(*) from memo where memo_code = '" & MySqlHelper.EscapeString(ComboBox2.Text) & "'"
                If Val(execute_commandsql(commandsql, "count", "")) <> 0 Then
                    ' conn is opened directly here; execute_commandsql has just reconnected and
                    ' closed it.
                    conn.Open()
                    Dim commandsql1 As String
                    Dim sqlcommand As MySqlCommand
                    commandsql1 = "select *from memo where memo_code = '" & MySqlHelper.EscapeString(ComboBox2.Text) & "' limit 1"
                    sqlcommand = New MySqlCommand(commandsql1, conn)
                    Dim MySqlDataReader As MySqlDataReader = sqlcommand.ExecuteReader
                    While MySqlDataReader.Read
                        TextBox5.Text = MySqlDataReader.GetString("description")
                    End While
                    MySqlDataReader.Close()
                    sqlcommand.Dispose()
                    conn.Close()
                Else
                    ComboBox2.Text = ""
                    TextBox5.Text = ""
                End If
            Else
                TextBox5.Text = ListView1.SelectedItems(0).SubItems(7).Text
            End If
        ElseIf Me.button = 1 Then
            commandsql = "select count(*) from memo where memo_code = '" & MySqlHelper.EscapeString(ComboBox2.Text) & "'"
            If Val(execute_commandsql(commandsql, "count", "")) <> 0 Then
                conn.Open()
                Dim commandsql1 As String
                Dim sqlcommand As MySqlCommand
                commandsql1 = "select *from memo where memo_code = '" & MySqlHelper.EscapeString(ComboBox2.Text) & "' limit 1"
                sqlcommand = New MySqlCommand(commandsql1, conn)
                Dim MySqlDataReader As MySqlDataReader = sqlcommand.ExecuteReader
                While MySqlDataReader.Read
                    TextBox5.Text = MySqlDataReader.GetString("description")
                End While
                MySqlDataReader.Close()
                sqlcommand.Dispose()
                conn.Close()
            Else
                ComboBox2.Text = ""
                TextBox5.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picking a memo from the list fills its description; a code not in the table changes nothing.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        Dim commandsql As String
        commandsql = "select count(*) from memo where memo_code = '" & MySqlHelper.EscapeString(ComboBox2.Text) & "'"
        If Val(execute_commandsql(commandsql, "count", "")) <> 0 Then
            conn.Open()
            Dim commandsql1 As String
            Dim sqlcommand As MySqlCommand
            commandsql1 = "select *from memo where memo_code = '" & MySqlHelper.EscapeString(ComboBox2.Text) & "'"
            sqlcommand = New MySqlCommand(commandsql1, conn)
            Dim MySqlDataReader As MySqlDataReader = sqlcommand.ExecuteReader
            While MySqlDataReader.Read
                TextBox5.Text = MySqlDataReader.GetString("description")
            End While
            MySqlDataReader.Close()
            sqlcommand.Dispose()
            conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the area picker with conn closed. A non-empty pipe-separated value puts its field 0
    ''' into the area combo, and an empty value leaves the combo unchanged.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        conn.Close()
        Dim area As New area_list
        area.Text = "Master Area"
        area.ShowDialog()
        If area.value <> "" Then
            ComboBox1.Text = Split(area.value, "|")(0)
        End If
    End Sub

    ''' <summary>
    ''' ? opens the area picker and is swallowed, Enter moves to RT, and a single quote is refused
    ''' with a beep. Setting KeyChar to Chr(0) discards the key.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        If e.KeyChar = Chr(63) Then
            Button2_Click(Nothing, Nothing)
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            TextBox2.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Same percentage rule as pengaturan, but against list_data.ListView1's width.
    ''' </summary>
    Public Function pengaturan1(persen As Integer) As Integer
        Return Int(list_data.ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Builds the memo picker here: three columns at 15, 15 and 60 percent, filled with Demo
    ''' Booking memos in reader order and striped like the main list. The first row is preselected,
    ''' and the list's Tag repeats the percentages. After the dialog closes, a non-empty value is
    ''' split on "|": field 1 gives the memo code and field 2 its description.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        conn.Close()
        Dim memo As New list_data
        Dim commandsql As String
        Dim MySqlDataReader As MySqlDataReader
        Dim i As Integer
        memo.Text = "Master Memo"
        memo.Label155.Text = "List Of Data"
        memo.ListView1.Columns.Clear()
        memo.ListView1.View = View.Details
        memo.ListView1.GridLines = True
        memo.ListView1.Scrollable = True
        memo.ListView1.FullRowSelect = True
        memo.ListView1.Columns.Add("RIC/Type", pengaturan1(15), HorizontalAlignment.Left)
        memo.ListView1.Columns.Add("Memo Code", pengaturan1(15), HorizontalAlignment.Left)
        memo.ListView1.Columns.Add("Description", pengaturan1(60), HorizontalAlignment.Left)
        memo.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        memo.ListView1.Items.Clear()
        memo.ListView1.Tag = "15|15|60"

        conn.Open()
        commandsql = "select *from memo where RIC_Type = 'Demo Booking'"
        Dim SqlCommand As MySqlCommand = New MySqlCommand(commandsql, conn)
        MySqlDataReader = SqlCommand.ExecuteReader
        i = 0
        While MySqlDataReader.Read
            item = memo.ListView1.Items.Add(MySqlDataReader.GetString("RIC_Type"))
            item.SubItems.Add(MySqlDataReader.GetString("memo_code"))
            item.SubItems.Add(MySqlDataReader.GetString("description"))
            item.Tag = MySqlDataReader.GetString("nomor")
            memo.ListView1.Items(i).Tag = MySqlDataReader.GetString("nomor")
            If (i Mod 2) = 0 Then
                memo.ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                memo.ListView1.Items(i).BackColor = Color.White
            End If
            i = i + 1
        End While
        MySqlDataReader.Close()
        SqlCommand.Dispose()
        conn.Close()

        If memo.ListView1.Items.Count <> 0 Then
            memo.ListView1.Items(0).Selected = True
        End If
        memo.ShowDialog()
        If memo.value <> "" Then
            ComboBox2.Text = Split(memo.value, "|")(1)
            TextBox5.Text = Split(memo.value, "|")(2)
        End If
    End Sub

    ''' <summary>
    ''' ? opens the memo picker, Enter moves focus to the save button, and a single quote is
    ''' refused.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        If e.KeyChar = Chr(63) Then
            Button3_Click(Nothing, Nothing)
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            simpan.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Enter moves on to RW. The Enter chain runs area, RT, RW, potential, memo, save, and single
    ''' quotes are refused at each step.
    ''' </summary>
    Private Sub TextBox2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = Chr(13) Then
            TextBox3.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub TextBox2_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves to the potential field.
    ''' </summary>
    Private Sub TextBox3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If e.KeyChar = Chr(13) Then
            TextBox4.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub TextBox3_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves to the memo combo.
    ''' </summary>
    Private Sub TextBox4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        If e.KeyChar = Chr(13) Then
            ComboBox2.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub TextBox4_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox33_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox33.TextChanged

    End Sub


End Class
