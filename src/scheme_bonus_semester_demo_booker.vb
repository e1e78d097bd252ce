' Maintains a MySQL table of semester bonus schemes through a form that lists rows a page at a
' time, searches them, and adds, edits, deletes and prints them. Every database call goes through
' execute_commandsql, which reconnects through konek_database and then, depending on the query
' kind it is given, fills ListView1, returns a count, or updates the paging label and buttons. The
' form switches between a browse mode and an edit mode; the button field records whether simpan
' inserts (1) or updates (2), and id carries the nomor of the row being edited. Paging state lives
' in limit_awal, limit_akhir and jumlah_record, while commandsql_umum and commandsql_umumqount
' hold the current listing and count queries so the paging buttons can re-run them at a new
' offset. Each listing refresh is followed by a 'navigasi' count so the paging controls match the
' rows shown.
Imports MySql.Data.MySqlClient
Imports System.Data.Odbc

Public Class scheme_bonus_semester_demo_booker
    ''' <summary>
    ''' Holds the row currently being built by the 'select' branch of execute_commandsql while its
    ''' subitems are appended.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' button is the form mode: 1 while adding, 2 while editing, 10 when browsing. simpan_Click
    ''' chooses insert or update from it, and Active_False locks the bonus number only when it is 2.
    ''' </summary>
    Dim button, button_foto As Byte
    ''' <summary>
    ''' nomor of the record being edited, taken from the selected row's Tag. tambah sets it to 0, so
    ''' the duplicate check in pengecekan compares against every row, while update and delete target
    ''' the row by this key.
    ''' </summary>
    Dim id As Integer
    ''' <summary>
    ''' Result of the last pengecekan run; simpan_Click reads this flag rather than the function's
    ''' return value.
    ''' </summary>
    Dim cek_valid As Boolean
    ''' <summary>
    ''' Zero-based offset of the first row on the current page, used as the first LIMIT argument.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' End position of the current page window. The navigasi branch compares it with jumlah_record
    ''' to choose the label text and which paging buttons are enabled.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total rows matched by the last count query. Both the 'count' and 'navigasi' branches write
    ''' it, so next1 and last1 depend on a navigasi call having run after any duplicate check.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size: at most this many rows are fetched for one page.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Current listing query (table, filter and order, without LIMIT) and its matching count query.
    ''' Search and refresh replace them; the paging buttons reuse them.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    ''' <summary>
    ''' Reads the connection file and connects through connect_database1. Returns False when the
    ''' file is absent, when baca_file_koneksi reports it as 'rusak', or when the connect fails.
    ''' </summary>
    Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") Then
            Dim password As String
            Dim server As String
            Dim username As String
            Dim port As String
            ' baca_file_koneksi signals an unreadable file with the text 'rusak'; any other text
            ' is treated as a pipe-separated record.
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' Fields 1 to 4 of the record are server, username, password and port; field 0 is
                ' not read here. The file is read again for each field, and a record with fewer
                ' than five fields raises an index error instead of returning False.
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                If connect_database1(server, username, password, port) Then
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
    ''' Applies the user's rights from Menu_Utama.ButtonItem111.Tag, a pipe-separated list whose
    ''' positions 0 to 3 govern add, edit, delete and print; '0' disables the button. Example: a Tag
    ''' of 1|1|0|1 leaves hapus disabled and the other three enabled. It runs after refreshes
    ''' because Active_False disables these buttons and Active_True does not turn them back on.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem111.Tag, "|")(0) = "0" Then
            tambah.Enabled = False
        Else
            tambah.Enabled = True
        End If
        If Split(Menu_Utama.ButtonItem111.Tag, "|")(1) = "0" Then
            ubah.Enabled = False
        Else
            ubah.Enabled = True
        End If
        If Split(Menu_Utama.ButtonItem111.Tag, "|")(2) = "0" Then
            hapus.Enabled = False
        Else
            hapus.Enabled = True
        End If
        If Split(Menu_Utama.ButtonItem111.Tag, "|")(3) = "0" Then
            cetak.Enabled = False
        Else
            cetak.Enabled = True
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns the form to browse mode. tambah, ubah, hapus, cetak and the paging buttons are left
    ''' as they are; autorisasi_user and the navigasi branch of execute_commandsql restore those,
    ''' which is why callers follow this with refreshall or autorisasi_user.
    ''' </summary>
    Function scheme_bonus_semester_demo_booker_Active_True() As Boolean
        batal.Enabled = False
        simpan.Enabled = False
        Cari.Enabled = True
        refresh1.Enabled = True
        ToolStrip3.Enabled = True
        Panel1.Visible = False
        ButtonX1.Enabled = True
        keluar.Enabled = True
        TextBox33.Enabled = True
        Return Nothing
    End Function

    Function scheme_bonus_semester_demo_booker_Active_False() As Boolean
        ' In edit mode the bonus number is shown in a blue read-only box, so an edit keeps the
        ' row's bonus number text; when adding, the box is editable.
        If button = 2 Then
            TextBox7.ReadOnly = True
            TextBox7.BackColor = Color.SkyBlue
        Else
            TextBox7.ReadOnly = False
            TextBox7.BackColor = Color.White
        End If
        ' While the input panel (Panel1) is shown, everything that could start another action or
        ' change the list is disabled, so only simpan or batal can end edit mode.
        tambah.Enabled = False
        ubah.Enabled = False
        hapus.Enabled = False
        batal.Enabled = True
        simpan.Enabled = True
        Cari.Enabled = False
        cetak.Enabled = False
        refresh1.Enabled = False
        first1.Enabled = False
        previous1.Enabled = False
        next1.Enabled = False
        last1.Enabled = False
        ToolStrip3.Enabled = False
        Panel1.Visible = True
        ButtonX1.Enabled = False
        keluar.Enabled = False
        TextBox33.Enabled = False
        Return Nothing
    End Function

    ''' <summary>
    ''' Clears the input panel. The four month combos fall back to January and the cumulative box to
    ''' unchecked, which are the values a new record starts with.
    ''' </summary>
    Function scheme_bonus_semester_demo_booker_text_kosong() As Boolean
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        CheckBox1.Checked = False
        ComboBox1.Text = "January"
        ComboBox2.Text = "January"
        ComboBox3.Text = "January"
        ComboBox4.Text = "January"
        Return Nothing
    End Function

    ''' <summary>
    ''' Copies the selected row into the input panel by subitem position, so these indexes must
    ''' match the order in which the 'select' branch of execute_commandsql adds subitems. It needs a
    ''' selected item, which ubah_Click checks first. The Yes/No text in subitem 10 is turned back
    ''' into the check box state.
    ''' </summary>
    Function scheme_bonus_semester_demo_booker_datafield() As Boolean
        TextBox7.Text = ListView1.SelectedItems(0).Text
        TextBox1.Text = ListView1.SelectedItems(0).SubItems(1).Text
        ComboBox1.Text = ListView1.SelectedItems(0).SubItems(2).Text
        TextBox4.Text = ListView1.SelectedItems(0).SubItems(3).Text
        ComboBox2.Text = ListView1.SelectedItems(0).SubItems(4).Text
        TextBox5.Text = ListView1.SelectedItems(0).SubItems(5).Text
        ComboBox3.Text = ListView1.SelectedItems(0).SubItems(6).Text
        TextBox6.Text = ListView1.SelectedItems(0).SubItems(7).Text
        ComboBox4.Text = ListView1.SelectedItems(0).SubItems(8).Text
        TextBox2.Text = ListView1.SelectedItems(0).SubItems(9).Text
        If ListView1.SelectedItems(0).SubItems(10).Text = "Yes" Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
        TextBox3.Text = ListView1.SelectedItems(0).SubItems(11).Text
        Return Nothing
    End Function

    Function DataGrid_datafield() As Boolean
        ' Rebuilds the twelve column headers, each width a percentage of the list width. The
        ' percentages add up to 100, so the columns fill the control. It is called on load, on
        ' refresh, on search and on every resize.
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True

        ListView1.Columns.Add("Nomor Bonus", pengaturan(5), HorizontalAlignment.Center)
        ListView1.Columns.Add("Semester I starting Year", pengaturan(5), HorizontalAlignment.Center)
        ListView1.Columns.Add("Semester I starting Month", pengaturan(10), HorizontalAlignment.Center)
        ListView1.Columns.Add("Semester I Ending Year", pengaturan(5), HorizontalAlignment.Center)
        ListView1.Columns.Add("Semester I Ending Year", pengaturan(10), HorizontalAlignment.Center)
        ListView1.Columns.Add("Semester II starting Year", pengaturan(5), HorizontalAlignment.Center)
        ListView1.Columns.Add("Semester II starting Month", pengaturan(10), HorizontalAlignment.Center)
        ListView1.Columns.Add("Semester II Ending Year", pengaturan(5), HorizontalAlignment.Center)
        ListView1.Columns.Add("Semester II Ending Year", pengaturan(10), HorizontalAlignment.Center)
        ListView1.Columns.Add("Target (100%)", pengaturan(15), HorizontalAlignment.Right)
        ListView1.Columns.Add("Value Cummulative", pengaturan(10), HorizontalAlignment.Center)
        ListView1.Columns.Add("Bonus", pengaturan(10), HorizontalAlignment.Right)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        Return Nothing
    End Function

    ''' <summary>
    ''' Converts a percentage into a pixel width of ListView1, truncating any fraction. Example: for
    ''' a 900-pixel list, 15 gives 135 and 5 gives 45.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Validates the input panel before a save. Each required text box is checked in order, and the
    ''' first blank one gets a message and the focus. Only when all boxes are filled does it query
    ''' for another row with the same bonus number. Every path sets cek_valid; the duplicate and
    ''' failure paths reach End Function and return the default False.
    ''' </summary>
    Function pengecekan() As Boolean
        Dim commandsql As String
        Dim pesan As Boolean
        Dim pesan_final As String = ""
        ' The third test catches input made only of spaces: for example, three spaces become an
        ' empty string once the spaces are removed.
        If TextBox7.Text = "" Or String.IsNullOrEmpty(TextBox7.Text) Or Len(Replace(TextBox7.Text, " ", "")) = 0 Then
            MsgBox("Please fill bonus number #", MsgBoxStyle.Information, "Information")
            TextBox7.Focus()
            cek_valid = False
            Return False
        ElseIf TextBox1.Text = "" Or String.IsNullOrEmpty(TextBox1.Text) Or Len(Replace(TextBox1.Text, " ", "")) = 0 Then
            MsgBox("Please fill Year", MsgBoxStyle.Information, "Information")
            TextBox1.Focus()
            cek_valid = False
            Return False
        ElseIf TextBox4.Text = "" Or String.IsNullOrEmpty(TextBox4.Text) Or Len(Replace(TextBox4.Text, " ", "")) = 0 Then
            MsgBox("Please fill Year", MsgBoxStyle.Information, "Information")
            TextBox4.Focus()
            cek_valid = False
            Return False
        ElseIf TextBox5.Text = "" Or String.IsNullOrEmpty(TextBox5.Text) Or Len(Replace(TextBox5.Text, " ", "")) = 0 Then
            MsgBox("Please fill Year", MsgBoxStyle.Information, "Information")
            TextBox5.Focus()
            cek_valid = False
            Return False
        ElseIf TextBox6.Text = "" Or String.IsNullOrEmpty(TextBox6.Text) Or Len(Replace(TextBox6.Text, " ", "")) = 0 Then
            MsgBox("Please fill Year", MsgBoxStyle.Information, "Information")
            TextBox6.Focus()
            cek_valid = False
            Return False
        ElseIf TextBox2.Text = "" Or String.IsNullOrEmpty(TextBox2.Text) Or Len(Replace(TextBox2.Text, " ", "")) = 0 Then
            MsgBox("Please fill Target", MsgBoxStyle.Information, "Information")
            TextBox2.Focus()
            cek_valid = False
            Return False
        ElseIf TextBox3.Text = "" Or String.IsNullOrEmpty(TextBox3.Text) Or Len(Replace(TextBox3.Text, " ", "")) = 0 Then
            MsgBox("Please fill Bonus", MsgBoxStyle.Information, "Information")
            TextBox3.Focus()
            cek_valid = False
            Return False
        Else
            ' Excluding nomor = id lets an edited row keep its own bonus number. When adding, id
            ' is 0, so every existing row counts. Example: editing row 7 with bonus number B1
            ' counts only the other rows that carry B1.
            commandsql = "select count(*) from scheme_bonus_semester_demo_booker where bonus_number = '" & MySqlHelper.EscapeString(TextBox7.Text) & "' and nomor <> " & Int(id)
            ' The count query runs twice, once to detect 'fail' and once to read the number. A
            ' connection failure leaves cek_valid False without showing a message.
            If execute_commandsql(commandsql, "count", "") = "fail" Then
                cek_valid = False
            ElseIf Int(execute_commandsql(commandsql, "count", "")) <> 0 Then
                MsgBox("This Rule, already exist", MsgBoxStyle.Information, "Information")
                TextBox1.Focus()
                cek_valid = False
            Else
                cek_valid = True
                Return True
            End If

        End If
    End Function

    ''' <summary>
    ''' Runs one SQL statement on a fresh connection and returns 'done', a count as text, or 'fail'
    ''' when konek_database cannot connect. jenis_query chooses the handling: 'select' replaces the
    ''' list contents, 'count' returns the scalar, 'navigasi' updates the paging label and buttons,
    ''' and any other value (insert, update, delete) only executes. nama_tabel is not read.
    ''' Exceptions from the statement itself are not caught here and reach the caller.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim command As MySqlCommand
        Dim dataread As MySqlDataReader
        Dim pesan As String = ""
        ' The shared connection is closed first so that each call starts from a closed state
        ' before konek_database reconnects and conn.Open runs.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            command = New MySqlCommand(commandsql, conn)

            Select Case jenis_query
                Case "select"
                    ' The list is cleared only after a successful connect. A failed connect
                    ' therefore keeps the old rows, while a query that returns no rows leaves the
                    ' list empty.
                    ListView1.Items.Clear()
                    dataread = command.ExecuteReader
                    Dim baris As Integer = 0
                    While dataread.Read = True
                        ' Columns are added in display order, and
                        ' scheme_bonus_semester_demo_booker_datafield reads them back by these
                        ' same positions.
                        item = ListView1.Items.Add(dataread.GetString("bonus_number"))
                        item.SubItems.Add(dataread.GetString("year_awal_semester1"))
                        item.SubItems.Add(dataread.GetString("bulan_awal_semester1"))
                        item.SubItems.Add(dataread.GetString("year_akhir_semester1"))
                        item.SubItems.Add(dataread.GetString("bulan_akhir_semester1"))
                        item.SubItems.Add(dataread.GetString("year_awal_semester2"))
                        item.SubItems.Add(dataread.GetString("bulan_awal_semester2"))
                        item.SubItems.Add(dataread.GetString("year_akhir_semester2"))
                        item.SubItems.Add(dataread.GetString("bulan_akhir_semester2"))
                        ' Target and bonus are shown grouped by format_currency; simpan removes
                        ' '.' from them again before storing.
                        item.SubItems.Add(format_currency(dataread.GetString("target_per_bulan")))
                        ' value_cummulative is stored as '1' or '0' and shown as Yes or No.
                        If dataread.GetString("value_cummulative") = "1" Then
                            item.SubItems.Add("Yes")
                        Else
                            item.SubItems.Add("No")
                        End If
                        item.SubItems.Add(format_currency(dataread.GetString("bonus")))
                        ' The row key nomor is kept in Tag, where ubah_Click and hapus_Click read
                        ' the id they update or delete.
                        item.Tag = dataread.GetString("nomor")
                        ' Alternate rows are tinted. baris equals the item index because the list
                        ' was cleared before the loop.
                        If baris Mod 2 = 0 Then
                            ListView1.Items(baris).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(baris).BackColor = Color.White
                        End If
                        baris = baris + 1
                    End While
                    dataread.Close()
                    command.Dispose()
                    pesan = "done"
                Case "count"
                    ' Stores the count in jumlah_record as well as returning it. Str gives the
                    ' text form with a leading space for non-negative values, and the caller
                    ' converts it back with Int.
                    jumlah_record = command.ExecuteScalar
                    pesan = Str(jumlah_record)
                    command.Dispose()
                ' Uses the count to describe the current page as 'first - last dari total' and to
                ' enable the paging buttons. The branches are tested in order. With interval 100,
                ' 0 rows gives '0 - 0 dari 0', and 40 rows gives '1 - 40 dari 40' with all four
                ' buttons off.
                Case "navigasi"
                    jumlah_record = command.ExecuteScalar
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
                    pesan = "done"
                Case Else
                    ' Insert, update and delete arrive here. The reader is opened only to run the
                    ' statement and is closed at once, so 'done' means the statement ran, not that
                    ' a row changed.
                    dataread = command.ExecuteReader
                    dataread.Close()
                    command.Dispose()
                    pesan = "done"
            End Select
            ' Both connections are closed after each call, so no reader or connection stays open
            ' between calls.
            conn.Close()
            conn2.Close()
        Else
            pesan = "fail"
        End If
        Return pesan
    End Function

    ''' <summary>
    ''' Positions and sizes the form, builds the columns and loads the first page of up to interval
    ''' rows, then sets browse mode, applies user rights and selects the first row. The count query
    ''' runs only when the first listing succeeded, so after a connection failure the paging
    ''' controls keep their designed state.
    ''' </summary>
    Private Sub scheme_bonus_semester_demo_booker_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Left = 0
            .Top = 0
            .Height = 660
            .Width = 962
        End With

        Dim commandsql As String
        ' Year is the default search field for cari_Click and cetak_Click.
        ComboBox14.Text = "Year"
        button = 10
        scheme_bonus_semester_demo_booker_text_kosong()
        DataGrid_datafield()
        limit_awal = 0
        ' Starts on the first page: offset 0, with the window ending at interval.
        limit_akhir = interval
        commandsql_umum = "select * from scheme_bonus_semester_demo_booker order by bonus_number,nomor asc"
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

        If execute_commandsql(commandsql, "select", "") = "done" Then
            commandsql_umumqount = "select count(*) from scheme_bonus_semester_demo_booker order by bonus_number,nomor asc"
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else

        End If
        scheme_bonus_semester_demo_booker_Active_True()
        ' autorisasi_user runs after Active_True because Active_True does not touch the add, edit,
        ' delete and print buttons.
        autorisasi_user()
        Panel3.Visible = False
        Panel1.Visible = False
        Me.Tag = ""
        ' Selecting the first row gives ubah and hapus something to act on without a click.
        If ListView1.Items.Count <> 0 Then
            ListView1.Items(0).Selected = True
        End If
        logging("Open form of master scheme bonus semester demo_booker")
    End Sub

    ''' <summary>
    ''' Returns to offset 0. limit_akhir equals interval here, so the LIMIT count is the same page
    ''' size the other handlers use.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles first1.Click
        Dim commandsql As String
        limit_awal = 0
        limit_akhir = interval
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Enters add mode. id 0 marks a new record for the duplicate check, and the list is disabled
    ''' so the selection cannot change until simpan or batal.
    ''' </summary>
    Private Sub tambah_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tambah.Click
        button = 1
        scheme_bonus_semester_demo_booker_text_kosong()
        scheme_bonus_semester_demo_booker_Active_False()
        id = 0
        TextBox7.Focus()
        ListView1.Enabled = False
    End Sub

    ''' <summary>
    ''' Enters edit mode for the selected row. An empty list disables edit and delete; when no row
    ''' is selected, nothing happens.
    ''' </summary>
    Private Sub ubah_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ubah.Click
        If ListView1.Items.Count = 0 Then
            hapus.Enabled = False
            ubah.Enabled = False
            Return
        ElseIf ListView1.SelectedItems.Count = 0 Then
            Return
        End If
        button = 2
        scheme_bonus_semester_demo_booker_datafield()
        scheme_bonus_semester_demo_booker_Active_False()
        ' Tag holds nomor as text. Assigning it to the Integer id converts it, and simpan uses
        ' that value in the update's WHERE clause.
        id = ListView1.SelectedItems(0).Tag
        ListView1.Enabled = False
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the selected row by its nomor after a Yes/No confirmation, logs it, reloads the
    ''' first page and then updates the paging label.
    ''' </summary>
    Private Sub hapus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles hapus.Click
        Dim commandsql As String
        Dim pesan As Boolean = True
        Dim jawaban As Integer
        If ListView1.SelectedItems.Count = 0 Then
            Return
        ElseIf ListView1.Items.Count <> 0 Then
            jawaban = MsgBox("Are you sure this record will be deleted?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Information")
            If jawaban = MsgBoxResult.No Then
                Return
            Else
                id = ListView1.SelectedItems(0).Tag
                commandsql = "delete from scheme_bonus_semester_demo_booker where nomor = " & Int(id)
                If execute_commandsql(commandsql, "delete", "") = "done" Then
                    ' Logging runs before refreshall because refreshall clears the list, and with
                    ' it the selected item whose text is logged here.
                    logging("delete data scheme bonus semester 2in 1 [" & ListView1.SelectedItems(0).Text & "," & ListView1.SelectedItems(0).SubItems(1).Text & "," & ListView1.SelectedItems(0).SubItems(2).Text & "]," & ListView1.SelectedItems(0).SubItems(3).Text & "]")
                    refreshall()
                    MsgBox("Done", MsgBoxStyle.Information, "Information")
                Else
                    refreshall()
                    MsgBox("Record can not be removed", MsgBoxStyle.Information, "Information")
                End If
            End If
        Else
            hapus.Enabled = False
            ubah.Enabled = False
            MsgBox("Sorry,Record does not exist", MsgBoxStyle.Information, "Information ")
        End If
        ' The stored count query runs again in every path so the paging label reflects the removed
        ' row.
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Reloads the first page of the unfiltered listing, dropping any search, and then reapplies
    ''' user rights.
    ''' </summary>
    Private Sub refresh1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles refresh1.Click
        refreshall()
        autorisasi_user()
    End Sub

    ''' <summary>
    ''' Resets to the first page of the whole table and replaces any search query in
    ''' commandsql_umum. ListView1.Clear removes both rows and columns, so the headers are rebuilt
    ''' before loading. Returns False when the listing fails, which skips the rights and paging
    ''' updates; otherwise it returns True.
    ''' </summary>
    Function refreshall()
        Dim commandsql As String
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()
        commandsql_umum = "select * from scheme_bonus_semester_demo_booker order by bonus_number,nomor asc "
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then
        Else
            Return False
        End If
        autorisasi_user()
        commandsql_umumqount = "select count(*) from scheme_bonus_semester_demo_booker order by bonus_number,nomor asc"
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        Return True
    End Function

    ''' <summary>
    ''' Cancels add or edit without saving. It clears the panel, returns to browse mode and reloads,
    ''' which also restores the buttons that Active_False disabled.
    ''' </summary>
    Private Sub batal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles batal.Click
        button = 10
        scheme_bonus_semester_demo_booker_text_kosong()
        scheme_bonus_semester_demo_booker_Active_True()
        ListView1.Enabled = True
        refreshall()
    End Sub

    Private Sub keluar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles keluar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the input panel: button 1 inserts a row, and button 2 updates the row whose nomor is
    ''' id. Invalid input returns early and keeps edit mode open for correction. After a save, the
    ''' form returns to browse mode and reloads the first page.
    ''' </summary>
    Private Sub simpan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles simpan.Click
        Dim pesan, commandsql As String
        Dim untuk_cumma As String = "0"
        pesan = ""
        Select Case button
            Case 1
                pengecekan()
                If cek_valid = True Then
                    ' The check box is stored as '1' or '0' in value_cummulative.
                    If CheckBox1.Checked = True Then
                        untuk_cumma = "1"
                    Else
                        untuk_cumma = "0"
                    End If
                    ' Text fields are escaped with MySqlHelper.EscapeString. Target and bonus
                    ' instead have '.' removed, so a value shown as 1.500.000 is stored as
                    ' 1500000; their KeyPress handlers let only digits be typed.
                    commandsql = "insert into scheme_bonus_semester_demo_booker " & _
                            "(bonus_number," & _
                            "year_awal_semester1," & _
                            "bulan_awal_semester1," & _
                            "year_akhir_semester1," & _
                            "bulan_akhir_semester1," & _
                            "year_awal_semester2," & _
                            "bulan_awal_semester2," & _
                            "year_akhir_semester2," & _
                            "bulan_akhir_semester2," & _
                            "target_per_bulan," & _
                            "value_cummulative," & _
                            "bonus" & _
                            ") values ('" & _
                            MySqlHelper.EscapeString(TextBox7.Text) & "','" & _
                            MySqlHelper.EscapeString(TextBox1.Text) & "','" & _
                            MySqlHelper.EscapeString(ComboBox1.Text) & "','" & _
                            MySqlHelper.EscapeString(TextBox4.Text) & "','" & _
                            MySqlHelper.EscapeString(ComboBox2.Text) & "','" & _
                            MySqlHelper.EscapeString(TextBox5.Text) & "','" & _
                            MySqlHelper.EscapeString(ComboBox3.Text) & "','" & _
                            MySqlHelper.EscapeString(TextBox6.Text) & "','" & _
                            MySqlHelper.EscapeString(ComboBox4.Text) & "','" & _
                            Replace(TextBox2.Text, ".", "") & "','" & _
                            untuk_cumma & "','" & _
                            Replace(TextBox3.Text, ".", "") & "')"
                    execute_commandsql(commandsql, "insert", "")
                    logging("add data scheme bonus semester demo_booker [" & TextBox7.Text & TextBox1.Text & "," & ComboBox1.Text & "," & TextBox4.Text & "," & ComboBox2.Text & "]")
                Else
                    Return
                End If
            Case 2
                pengecekan()
                If cek_valid = True Then
                    If CheckBox1.Checked = True Then
                        untuk_cumma = "1"
                    Else
                        untuk_cumma = "0"
                    End If
                    ' Updates every column of the row that was selected when editing began,
                    ' matched by nomor = id.
                    commandsql = "update scheme_bonus_semester_demo_booker " & _
                            "set bonus_number = '" & MySqlHelper.EscapeString(TextBox7.Text) & "', " & _
                            "year_awal_semester1 = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'," & _
                            "bulan_awal_semester1 = '" & MySqlHelper.EscapeString(ComboBox1.Text) & "'," & _
                            "year_akhir_semester1 = '" & MySqlHelper.EscapeString(TextBox4.Text) & "'," & _
                            "bulan_akhir_semester1 = '" & MySqlHelper.EscapeString(ComboBox2.Text) & "'," & _
                            "year_awal_semester2 = '" & MySqlHelper.EscapeString(TextBox5.Text) & "'," & _
                            "bulan_awal_semester2 = '" & MySqlHelper.EscapeString(ComboBox3.Text) & "'," & _
                            "year_akhir_semester2 = '" & MySqlHelper.EscapeString(TextBox6.Text) & "'," & _
                            "bulan_akhir_semester2 = '" & MySqlHelper.EscapeString(ComboBox4.Text) & "', " & _
                            "target_per_bulan = '" & Replace(TextBox2.Text, ".", "") & "'," & _
                            "value_cummulative = '" & untuk_cumma & "', " & _
                            "bonus = '" & Replace(TextBox3.Text, ".", "") & "' " & _
                            "where nomor = " & Int(id)
                    execute_commandsql(commandsql, "update", "")
                    ' The list stays disabled while editing, so its selected item still holds the
                    ' old values logged here.
                    logging("edit data scheme bonus semester demo_booker [" & TextBox7.Text & TextBox1.Text & "," & ComboBox1.Text & "," & TextBox4.Text & "," & ComboBox2.Text & "] and Old data [" & ListView1.SelectedItems(0).Text & "," & ListView1.SelectedItems(0).SubItems(1).Text & "," & ListView1.SelectedItems(0).SubItems(2).Text & "," & ListView1.SelectedItems(0).SubItems(3).Text & "]")
                Else
                    Return
                End If
        End Select
        ' Common exit after a save; both cases reach this point only when cek_valid was True.
        scheme_bonus_semester_demo_booker_text_kosong()
        scheme_bonus_semester_demo_booker_Active_True()
        refreshall()
        ListView1.Enabled = True
        button = 10
    End Sub

    ''' <summary>
    ''' Jumps to the final page; with no more than interval rows, the offset stays 0. limit_akhir
    ''' becomes the total and is also passed as the LIMIT count, which only caps the result because
    ''' fewer rows remain after the offset.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles last1.Click
        Dim commandsql As String
        If jumlah_record - interval > 0 Then
            ' Jumps to the last partial page. Example: 250 rows gives 249 - (249 Mod 100) = 200,
            ' showing rows 201 to 250.
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Moves back one page and stops at offset 0. Example: offset 200 becomes 100 with the window
    ''' ending at 200, and offset 50 becomes 0 with the window ending at interval.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles previous1.Click
        Dim commandsql As String
        If limit_awal - interval >= 0 Then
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
    ''' Moves forward one page. While a full page fits, both bounds move by interval; otherwise the
    ''' window ends at the total. Example with 250 rows: 0 to 100 becomes 100 to 200, then 200 to
    ''' 250. The count query that follows refreshes jumlah_record and the buttons.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles next1.Click
        Dim commandsql As String
        If limit_akhir + interval <= jumlah_record Then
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
    ''' Searches the field chosen in ComboBox14 with a LIKE '%text%' match, so an empty search box
    ''' matches every row. The new queries replace commandsql_umum and commandsql_umumqount, so
    ''' paging then walks the filtered result. Any other ComboBox14 value leaves the list empty
    ''' apart from its headers.
    ''' </summary>
    Private Sub cari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cari.Click
        Dim commandsql As String
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()
        Select Case ComboBox14.Text
            Case "Bonus Number"
                commandsql_umum = "select * from scheme_bonus_semester_demo_booker where bonus_number like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%'  order by bonus_number,nomor asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                Else

                End If
                commandsql_umumqount = "select count(*) from scheme_bonus_semester_demo_booker where bonus_number like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' order by bonus_number,nomor asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            ' Year matches when any of the four start or end year columns contains the text; Month
            ' below does the same over the four month columns.
            Case "Year"
                commandsql_umum = "select * from scheme_bonus_semester_demo_booker where year_awal_semester1 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or year_akhir_semester1 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or year_awal_semester2 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or year_akhir_semester2 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' order by bonus_number,nomor asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                Else

                End If
                commandsql_umumqount = "select count(*) from scheme_bonus_semester_demo_booker where year_awal_semester1 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or year_akhir_semester1 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or year_awal_semester2 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or year_akhir_semester2 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' order by bonus_number,nomor asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Case "Month"
                commandsql_umum = "select * from scheme_bonus_semester_demo_booker where bulan_awal_semester1 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or bulan_akhir_semester1 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or bulan_awal_semester2 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or bulan_akhir_semester2 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' order by bonus_number,nomor asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                Else

                End If
                commandsql_umumqount = "select count(*) from scheme_bonus_semester_demo_booker where bulan_awal_semester1 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or bulan_akhir_semester1 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or bulan_awal_semester2 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or bulan_akhir_semester2 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' order by bonus_number,nomor asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case Else

        End Select
        autorisasi_user()
    End Sub

    ''' <summary>
    ''' Prints the current search. It re-runs the same filtered listing as cari_Click and, when that
    ''' listing succeeds, builds a matching record-selection filter for the report. The filter uses
    ''' {table.field} names, * wildcards in place of SQL's % and doubled single quotes. An empty
    ''' filter, from an unrecognised search field or a failed listing, is still passed on.
    ''' </summary>
    Private Sub cetak_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cetak.Click
        Dim commandsql As String
        Dim filter_report As String = ""
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()
        Select Case ComboBox14.Text
            Case "Bonus Number"
                commandsql_umum = "select * from scheme_bonus_semester_demo_booker where bonus_number like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%'  order by bonus_number,nomor asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                    ' Example: a search for Ja gives
                    ' {scheme_bonus_semester_demo_booker.bonus_number} like '*Ja*'.
                    filter_report = "{scheme_bonus_semester_demo_booker.bonus_number} like '*" & Replace(TextBox33.Text, "'", "''") & "*' "
                Else

                End If
                commandsql_umumqount = "select count(*) from scheme_bonus_semester_demo_booker where bonus_number like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' order by bonus_number,nomor asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case "Year"
                commandsql_umum = "select * from scheme_bonus_semester_demo_booker where year_awal_semester1 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or year_akhir_semester1 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or year_awal_semester2 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or year_akhir_semester2 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' order by bonus_number,nomor asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                    filter_report = "{scheme_bonus_semester_demo_booker.year_awal_semester1} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or " & _
                                      "{scheme_bonus_semester_demo_booker.year_akhir_semester1} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or " & _
                                      "{scheme_bonus_semester_demo_booker.year_awal_semester2} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or " & _
                                      "{scheme_bonus_semester_demo_booker.year_akhir_semester2} like '*" & Replace(TextBox33.Text, "'", "''") & "*'"
                Else

                End If
                commandsql_umumqount = "select count(*) from scheme_bonus_semester_demo_booker where year_awal_semester1 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or year_akhir_semester1 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or year_awal_semester2 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or year_akhir_semester2 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' order by bonus_number,nomor asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case "Month"
                commandsql_umum = "select * from scheme_bonus_semester_demo_booker where bulan_awal_semester1 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or bulan_akhir_semester1 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or bulan_awal_semester2 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or bulan_akhir_semester2 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' order by bonus_number,nomor asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                    filter_report = "{scheme_bonus_semester_demo_booker.bulan_awal_semester1} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or " & _
                                      "{scheme_bonus_semester_demo_booker.bulan_akhir_semester1} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or " & _
                                      "{scheme_bonus_semester_demo_booker.bulan_awal_semester2} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or " & _
                                      "{scheme_bonus_semester_demo_booker.bulan_akhir_semester2} like '*" & Replace(TextBox33.Text, "'", "''") & "*'"
                Else

                End If
                commandsql_umumqount = "select count(*) from scheme_bonus_semester_demo_booker where bulan_awal_semester1 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or bulan_akhir_semester1 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or bulan_awal_semester2 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' or bulan_akhir_semester2 like '%" & _
                                      MySqlHelper.EscapeString(TextBox33.Text) & "%' order by bonus_number,nomor asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case Else

        End Select
        autorisasi_user()
        ' form_cetak receives a pipe-separated Tag: report title, report file path under App_Path,
        ' the filter, and a trailing 1.
        form_cetak.Tag = "Print Of Month Target demo booker|" & App_Path() & "scheme_bonus_semester_demo_booker_cetak.rpt|" & filter_report & "|1"
        form_cetak.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shows the search panel (Panel3) in place of its button; Button1_Click reverses this and
    ''' empties the search text.
    ''' </summary>
    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        Panel3.Visible = True
        ButtonX1.Visible = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Panel3.Visible = False
        ButtonX1.Visible = True
        TextBox33.Text = ""
    End Sub

    ''' <summary>
    ''' Rebuilds the columns on each resize so their percentage widths follow the new list width.
    ''' </summary>
    Private Sub product_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()

    End Sub
    ''' <summary>
    ''' Column that currently carries the '&gt; ' or '&lt; ' sort marker, or Nothing before the
    ''' first header click.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader

    ''' <summary>
    ''' Sorts the list by the clicked column, toggles the direction on repeated clicks and marks the
    ''' header text. The marker records the current order: a header that starts with '&gt; ' was
    ''' sorted ascending, so clicking it again sorts descending.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        ' Get the new sorting column.
        Dim new_sorting_column As ColumnHeader = ListView1.Columns(e.Column)
        ' Figure out the new sorting order.
        Dim sort_order As System.Windows.Forms.SortOrder
        If m_SortingColumn Is Nothing Then
            ' New column. Sort ascending.
            sort_order = SortOrder.Ascending
        Else
            ' See if this is the same column.
            If (new_sorting_column.Equals(m_SortingColumn)) Then
                ' Same column. Switch the sort order.
                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                ' New column. Sort ascending.
                sort_order = SortOrder.Ascending
            End If
            ' Remove the old sort indicator.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If
        ' Display the new sort order.
        m_SortingColumn = new_sorting_column
        If (sort_order = SortOrder.Ascending) Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If
        ' Create a comparer.
        ListView1.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)
        ' Sort.
        ListView1.Sort()
        ' Sorting reorders the items, so the alternating tint is reapplied by their new positions.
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
    ''' Pressing Enter in the search box runs the search as if Cari had been clicked.
    ''' </summary>
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        If e.KeyChar = ChrW(13) Then
            cari_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Lets only digits, backspace and Enter into the target box. Other keys beep and are
    ''' discarded, and Enter moves on to the cumulative check box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And Not e.KeyChar = Chr(8) And Not e.KeyChar = ChrW(13) Then
            Beep()
            e.KeyChar = ""
        ElseIf e.KeyChar = ChrW(13) Then
            CheckBox1.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Formats a number read from the database for display. It removes commas, truncates decimals
    ''' with Int and regroups the digits with the '##,#' pattern; for example, 1500000.75 becomes
    ''' 1,500,000 where the culture's group separator is a comma. Text with a leading '.' has every
    ''' '.' removed, and non-numeric text becomes '0'. When the text changes, it also moves
    ''' TextBox2's caret by the same rule as TextBox2_TextChanged.
    ''' </summary>
    Function format_currency(ByVal nilaitxt As String) As String

        If Len(nilaitxt) > 0 Then
            If nilaitxt.Substring(0, 1) = "." Then
                nilaitxt = Replace(nilaitxt, ".", "")
            End If
            If Not IsNumeric(nilaitxt) Then
                nilaitxt = "0"
            Else
                Dim nilai As Double
                Dim nilaifinal As String
                Dim i As Integer

                nilai = Int(Replace(nilaitxt, ",", ""))
                nilaifinal = nilai.ToString("##,#")

                If Not nilaitxt = nilaifinal Then

                    i = nilaitxt.Length - TextBox2.SelectionStart
                    nilaitxt = nilaifinal

                    If nilaitxt.Length - i < 0 Then
                        TextBox2.SelectionStart = 0
                    Else
                        TextBox2.SelectionStart = nilaitxt.Length - i
                    End If
                End If
            End If
        End If

        Return nilaitxt

    End Function

    ''' <summary>
    ''' Same percentage-to-pixel sizing as pengaturan, but measured against the list on list_data.
    ''' </summary>
    Function pengaturan1(ByVal persen As Integer) As Integer
        Return Int(list_data.ListView1.Width * persen / 100)
    End Function

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And Not e.KeyChar = Chr(8) And Not e.KeyChar = ChrW(13) Then
            Beep()
            e.KeyChar = ""
        ElseIf e.KeyChar = ChrW(13) Then
            ComboBox1.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And Not e.KeyChar = Chr(8) And Not e.KeyChar = ChrW(13) Then
            Beep()
            e.KeyChar = ""
        ElseIf e.KeyChar = ChrW(13) Then
            ComboBox2.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Digits-only filter for the semester II start year; Enter moves to its month combo.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And Not e.KeyChar = Chr(8) And Not e.KeyChar = ChrW(13) Then
            Beep()
            e.KeyChar = ""
        ElseIf e.KeyChar = ChrW(13) Then
            ComboBox3.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Digits-only filter for the semester II end year; Enter moves to its month combo.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And Not e.KeyChar = Chr(8) And Not e.KeyChar = ChrW(13) Then
            Beep()
            e.KeyChar = ""
        ElseIf e.KeyChar = ChrW(13) Then
            ComboBox4.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Digits-only filter for the bonus; Enter moves the focus to simpan so the record can be
    ''' saved.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And Not e.KeyChar = Chr(8) And Not e.KeyChar = ChrW(13) Then
            Beep()
            e.KeyChar = ""
        ElseIf e.KeyChar = ChrW(13) Then
            simpan.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Reformats the bonus as the user types, dropping decimals and inserting group separators with
    ''' '#,0', which shows zero as 0. i counts the characters after the caret so the caret keeps its
    ''' distance from the end. Example: typing 5 at the end of 1234 gives 12345; i is 0, the text
    ''' becomes 12,345 and the caret goes to position 6.
    ''' </summary>
    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        If Len(TextBox3.Text) > 0 Then
            If TextBox3.Text.Substring(0, 1) = "." Then
                TextBox3.Text = Replace(TextBox3.Text, ".", "")
            End If
            If Not IsNumeric(TextBox3.Text) Then
                TextBox3.Text = "0"
            Else
                Dim nilai As Double
                Dim nilaifinal As String
                Dim i As Integer

                ' Int drops any decimals.
                nilai = Int(Replace(TextBox3.Text, ",", ""))
                nilaifinal = nilai.ToString("#,0")

                ' Setting Text raises this handler again; the second pass finds the text already
                ' formatted and stops.
                If Not TextBox3.Text = nilaifinal Then

                    i = TextBox3.Text.Length - TextBox3.SelectionStart
                    TextBox3.Text = nilaifinal

                    ' When the reformatted text is shorter than the number of characters that were
                    ' after the caret, the caret goes to the start.
                    If TextBox3.Text.Length - i < 0 Then
                        TextBox3.SelectionStart = 0
                    Else
                        TextBox3.SelectionStart = TextBox3.Text.Length - i
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Formats the target as the user types, the same way TextBox3_TextChanged formats the bonus,
    ''' with the same caret rule.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        If Len(TextBox2.Text) > 0 Then
            If TextBox2.Text.Substring(0, 1) = "." Then
                TextBox2.Text = Replace(TextBox2.Text, ".", "")
            End If
            If Not IsNumeric(TextBox2.Text) Then
                TextBox2.Text = "0"
            Else
                Dim nilai As Double
                Dim nilaifinal As String
                Dim i As Integer

                nilai = Int(Replace(TextBox2.Text, ",", ""))
                nilaifinal = nilai.ToString("#,0")

                If Not TextBox2.Text = nilaifinal Then

                    i = TextBox2.Text.Length - TextBox2.SelectionStart
                    TextBox2.Text = nilaifinal

                    If TextBox2.Text.Length - i < 0 Then
                        TextBox2.SelectionStart = 0
                    Else
                        TextBox2.SelectionStart = TextBox2.Text.Length - i
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' For the bonus number, Enter moves to the first year box and a single quote is refused with a
    ''' beep.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        If e.KeyChar = ChrW(13) Then
            TextBox1.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
