' Maintains the scheme_incentive_canvas_extra_target table through a Windows form. Rows are listed
' in ListView1 in pages of 100, and the user can add, edit and delete a target tied to an
' incentive number taken from scheme_incentive_canvas, and can search and print by incentive
' number. Every database action goes through execute_commandsql, which reconnects using the
' connection file and then fills the list, returns a count, or updates the pager. Paging state
' lives in the shared fields limit_awal, limit_akhir and jumlah_record, so each page move runs a
' "select" and then a "navigasi" count. The button field holds the entry mode that simpan_Click
' branches on.
Imports MySql.Data.MySqlClient
Public Class scheme_incentive_canvas_extra_target
    Dim item As ListViewItem
    ''' <summary>
    ''' Form mode read by simpan_Click and the Active_False method: 1 means a new record is being
    ''' entered, 2 means the selected row is being edited, and 10 is set while browsing.
    ''' </summary>
    Dim button As Byte
    Dim button_foto As Byte
    ''' <summary>
    ''' Key (nomor) of the row being edited or deleted. It is 0 while adding and comes from the
    ''' selected item's Tag otherwise. pengecekan excludes this key from its duplicate count so that
    ''' an edited row is not counted against itself.
    ''' </summary>
    Dim id As Integer
    ''' <summary>
    ''' Result of pengecekan, which simpan_Click reads instead of the function's return value.
    ''' </summary>
    Dim cek_valid As Boolean
    ''' <summary>
    ''' Paging window: limit_awal is the zero-based offset of the first row shown, limit_akhir is
    ''' the end of the window, jumlah_record is the last total read by a "count" or "navigasi"
    ''' query, and interval is the page size used in every LIMIT clause.
    ''' </summary>
    Dim limit_awal As Integer = 0
    Dim limit_akhir As Integer = 1
    Dim jumlah_record As Integer = 0
    Dim interval As Integer = 100
    ''' <summary>
    ''' Base SELECT for the current view, either all rows or the search filter. Paging appends "
    ''' limit offset,count" to it, so a search stays in effect while paging.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Count query that matches commandsql_umum; every "navigasi" call reruns it to update
    ''' jumlah_record and the pager.
    ''' </summary>
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' Header that currently carries the "&gt; " or "&lt; " sort marker; it is Nothing until the
    ''' first header click.
    ''' </summary>
    Dim m_SortingColumn As ColumnHeader

''' <summary>
''' Reads the connection file and opens the connection through connect_database1. Returns False if
''' the file is missing, reads back as "rusak", or the connection fails. The content is split on
''' '|', fields 1 to 4 are taken as server, user name, password and port, and field 0 is ignored.
''' </summary>
Public Function konek_database() As Boolean
        Dim username, password, port, server As String

        If cek_file_koneksi("vndlnx.dll") = True Then

            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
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
    ''' Enables add, edit, delete and print from the permission string in the main menu item's Tag.
    ''' The string is split on '|', and fields 0 to 3 map to tambah, ubah, hapus and cetak: "0"
    ''' disables a button and any other value enables it. For example, "1|0|0|1" leaves only add and
    ''' print enabled. The Tag must have at least four fields, or the Split index throws.
    ''' </summary>
    Public Function autorisasi_user() As Boolean

        If Split(Menu_Utama.ButtonItem131.Tag, "|")(0) = "0" Then

            tambah.Enabled = False

        Else

                tambah.Enabled = True

            End If

            If Split(Menu_Utama.ButtonItem131.Tag, "|")(1) = "0" Then

                ubah.Enabled = False

            Else

                    ubah.Enabled = True

                End If

                If Split(Menu_Utama.ButtonItem131.Tag, "|")(2) = "0" Then

                    hapus.Enabled = False

                Else

                        hapus.Enabled = True

                    End If

                    If Split(Menu_Utama.ButtonItem131.Tag, "|")(3) = "0" Then

                        cetak.Enabled = False

                    Else

                            cetak.Enabled = True

                        End If

                        Return True

    End Function

    ''' <summary>
    ''' Puts the form into browse mode by hiding the entry panel and re-enabling search, refresh,
    ''' exit and the search box. It does not touch add, edit, delete, print or the pager buttons;
    ''' refreshall sets those through autorisasi_user and a "navigasi" query when its select
    ''' succeeds.
    ''' </summary>
    Public Function scheme_incentive_canvas_extra_target_Active_True() As Boolean
        'kondisi aktif pada saat berada direcord
        batal.Enabled = False
        simpan.Enabled = False
        Cari.Enabled = True
        refresh1.Enabled = True
        ToolStrip3.Enabled = True
        Panel1.Visible = False
        ButtonX1.Enabled = True
        keluar.Enabled = True
        TextBox33.Enabled = True

    End Function

    ''' <summary>
    ''' Switches to entry mode. It fills ComboBox2 with the distinct incentive numbers from
    ''' scheme_incentive_canvas, then disables every toolbar and pager button except save and
    ''' cancel, and shows Panel1. If the count is 0, or execute_commandsql returns "fail" (which Val
    ''' turns into 0), the combo is left empty.
    ''' </summary>
    Public Function scheme_incentive_canvas_extra_target_Active_False() As Boolean
        'kondisi pada saat berada pada edit dan entry data

        Dim commandsql As String
        Dim cmd As MySqlCommand
        Dim rd As MySqlDataReader

        ComboBox2.Items.Clear()


        'query sql
        commandsql = "select count(*) from scheme_incentive_canvas "

        If Not Val(execute_commandsql(commandsql, "count", "")) = 0 Then
            ' The count call above has just rerun konek_database and closed conn, so the
            ' connection is reopened here for the reader.
            conn.Open()
            commandsql = "select distinct(incentive_number) from scheme_incentive_canvas order by incentive_number asc"
            cmd = New MySqlCommand(commandsql, conn)
            ComboBox2.Items.Clear()
            rd = cmd.ExecuteReader
            Do While rd.Read
                ComboBox2.Items.Add(rd.GetString("incentive_number"))
            Loop

            ' Relies on ubah_Click setting button to 2 before calling this method, so the combo
            ' text and Tag take the selected row's incentive number.
            If button = 2 Then
                ComboBox2.Text = ListView1.SelectedItems.Item(0).Text
                ComboBox2.Tag = ListView1.SelectedItems.Item(0).Text
            End If

            rd.Close()
            cmd.Dispose()

        Else
            ComboBox2.Items.Clear()
        End If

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

    End Function

    ''' <summary>
    ''' Clears both entry fields. An empty TextBox4 makes TextBox4_TextChanged skip its formatting.
    ''' </summary>
    Public Function scheme_incentive_canvas_extra_target_text_kosong() As Boolean
        'mengosongkan text box
        TextBox4.Text = ""
        ComboBox2.Text = ""

    End Function

    ''' <summary>
    ''' Copies the selected row into the entry fields: column 0 holds the incentive number and
    ''' subitem 1 holds the target, already formatted. The caller must make sure a row is selected.
    ''' </summary>
    Public Function scheme_incentive_canvas_extra_target_datafield() As Boolean
        'mengambil data dari listview ke textbox

        ComboBox2.Text = ListView1.SelectedItems.Item(0).Text
        TextBox4.Text = ListView1.SelectedItems.Item(0).SubItems(1).Text

    End Function

    ''' <summary>
    ''' Rebuilds the two list columns at 20% and 80% of the list width. It runs on load, on every
    ''' resize, and before each reload that has cleared the list.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        'membuat header datagrid dari listview
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("Incentive Number", pengaturan(20), HorizontalAlignment.Left)
        ListView1.Columns.Add("Target Achievement for Extra", pengaturan(80), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable


    End Function

    ''' <summary>
    ''' Converts a percentage into pixels of the list width, truncating the result. For a width of
    ''' 900, pengaturan(20) gives 180 and pengaturan(80) gives 720.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        'fungsi untuk setting persen
        Return Int(ListView1.Width * persen / 100)


    End Function

    ''' <summary>
    ''' Checks that the target and incentive number are filled in, and that no other row already
    ''' uses the chosen incentive number. It reports through cek_valid, and returns True only on
    ''' success. The count query runs twice: once to detect "fail" and once to read the number.
    ''' </summary>
    Public Function pengecekan() As Boolean
        Dim commandsql As String
        Dim record As String = ""

        ' A target that is empty or made only of spaces is rejected first; an empty incentive
        ' number is checked next.
        If TextBox4.Text = "" Or String.IsNullOrEmpty(TextBox4.Text) Or Len(Replace(TextBox4.Text, " ", "")) = 0 Then
            MsgBox("Please fill target of achievement", 64, "Information")
            TextBox4.Focus()
            cek_valid = False
            Return False
        ElseIf ComboBox2.Text = "" Or String.IsNullOrEmpty(ComboBox2.Text) Then
            MsgBox("Please fill scheme incentive canvas ", 64, "Information")
            ComboBox2.Focus()
            cek_valid = False
            Return False
        End If


        ' Example: editing row 7 with incentive number A1 counts the rows that have A1 and nomor
        ' <> 7. When adding, id is 0.
        commandsql = "select count(*) from scheme_incentive_canvas_extra_target where (incentive_number = '" & MySqlHelper.EscapeString(ComboBox2.Text) & "' ) and nomor <> " & Int(id)

        If execute_commandsql(commandsql, "count", "") = "fail" Then
            cek_valid = False
            Exit Function
        Else
            ' The count comes back through Str, which puts a leading space before non-negative
            ' numbers (5 becomes " 5"); Int turns it back into a number.
            If Int(execute_commandsql(commandsql, "count", "")) <> 0 Then
                MsgBox("This Rule, already exist", 64, "Information")
                TextBox4.Focus()
                cek_valid = False
            Else
                cek_valid = True
                Return True
            End If
        End If


    End Function

    ''' <summary>
    ''' Runs one SQL statement and returns "done", a count string, or "fail" when konek_database
    ''' cannot connect. jenis_query picks the handling: "select" refills ListView1, "count" returns
    ''' the scalar, "navigasi" stores the total and updates the pager, and any other value (insert,
    ''' update, delete) simply executes the statement.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim cmd As MySqlCommand
        Dim rd As MySqlDataReader
        Dim hasil As String = ""

        ' conn is closed and konek_database is run again on every call, so callers may leave the
        ' connection open or closed beforehand.
        conn.Close()


        If Not konek_database() = True Then
            Return "fail"
        End If

        conn.Open()
        cmd = New MySqlCommand(commandsql, conn)
        Select Case jenis_query
            Case "select"
                ' Select mode replaces the list contents. Each row's nomor goes into the item Tag,
                ' which edit and delete later use as id.
                ListView1.Items.Clear()

                rd = cmd.ExecuteReader
                Dim a As Integer = 0

                While (rd.Read)

                    item = ListView1.Items.Add(rd.GetString("incentive_number"))
                    ' The target is shown through format_currency, so TextBox4 later receives the
                    ' formatted text.
                    item.SubItems.Add(format_currency(rd.GetString("target_achievement")))
                    item.Tag = rd.GetString("nomor")

                    ' Rows alternate light blue and white. Because the list was just cleared, a
                    ' matches each item's index.
                    If a Mod 2 = 0 Then
                        ListView1.Items.Item(a).BackColor = Color.FromArgb(223, 237, 254)
                    Else
                        ListView1.Items.Item(a).BackColor = Color.White
                    End If


                    a = a + 1
                End While
                rd.Close()
                cmd.Dispose()
                hasil = "done"
            Case "count"
                ' Count mode also writes jumlah_record, which the pager buttons share.
                jumlah_record = cmd.ExecuteScalar
                hasil = Str(jumlah_record)
                cmd.Dispose()
            ' Sets the label to "first - last dari total" and enables the pager buttons from the
            ' total and the window. With interval 100: a total of 0 hits the first branch and
            ' shows "0 - 0 dari 0"; a total of 80 shows "1 - 80 dari 80" with all buttons off; a
            ' total of 250 on the first page reaches the last branch, shows "1 - 100 dari 250",
            ' and enables only next and last.
            Case "navigasi"
                jumlah_record = cmd.ExecuteScalar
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
                    ToolStripLabel4.Text = (limit_awal + 1) & " - " & limit_akhir & " dari " & jumlah_record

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

                cmd.Dispose()
                hasil = "done"
            ' Insert, update and delete run through ExecuteReader, and the reader is closed at
            ' once. A database error here is raised as an exception instead of returning "fail".
            Case Else
                rd = cmd.ExecuteReader
                rd.Close()
                cmd.Dispose()
                hasil = "done"
        End Select
        ' conn and conn2 are both closed before returning, whichever branch ran.
        conn.Close()
        conn2.Close()
        Return hasil

    End Function

    ''' <summary>
    ''' Sizes the form, sets the only search choice, loads the first page with its pager, applies
    ''' browse mode and permissions, and selects the first row.
    ''' </summary>
    Private Sub scheme_incentive_canvas_extra_target_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim commandsql As String

        With Me
            .Left = 0
            .Top = 0
            .Height = 660
            .Width = 962
        End With

        ComboBox14.Text = "Incentive Number #"

        button = 10

        scheme_incentive_canvas_extra_target_text_kosong()
        DataGrid_datafield()

        limit_awal = 0
        limit_akhir = interval

        commandsql_umum = "select * from scheme_incentive_canvas_extra_target order by incentive_number asc"
        ' LIMIT offset,count: the first page is rows 0 to 99.
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then
            ' The count runs only if the page loaded, so after a failed connection the pager label
            ' keeps its design-time text.
            commandsql_umumqount = "select count(*) from scheme_incentive_canvas_extra_target order by incentive_number asc"
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else
        End If

        scheme_incentive_canvas_extra_target_Active_True()
        autorisasi_user()

        Panel3.Visible = False
        Panel1.Visible = False

        Me.Tag = ""

        ' Selecting the first row lets edit and delete work without a click.
        If Not ListView1.Items.Count = 0 Then
            ListView1.Items(0).Selected = True
        End If

        logging("Open form of master incentive canvas")



    End Sub

    ''' <summary>
    ''' Returns to offset 0. Here limit_akhir, which equals interval, is passed as the row count, so
    ''' the first 100 rows are shown again.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        Dim commandsql As String

        limit_awal = 0
        limit_akhir = interval
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Enters add mode. id is set to 0 for the duplicate check, and the list is disabled so the
    ''' selection cannot change during entry.
    ''' </summary>
    Private Sub tambah_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tambah.Click
        button = 1
        scheme_incentive_canvas_extra_target_text_kosong()
        scheme_incentive_canvas_extra_target_Active_False()
        id = 0
        TextBox4.Focus()
        ListView1.Enabled = False
    End Sub

    ''' <summary>
    ''' Enters edit mode for the selected row. id is converted implicitly from the item Tag, which
    ''' holds the row's nomor.
    ''' </summary>
    Private Sub ubah_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ubah.Click
        If Not ListView1.Items.Count = 0 Then
            If ListView1.SelectedItems.Count = 0 Then
                Exit Sub
            End If

            button = 2
            scheme_incentive_canvas_extra_target_datafield()
            scheme_incentive_canvas_extra_target_Active_False()
            id = ListView1.SelectedItems.Item(0).Tag
            ListView1.Enabled = False
            TextBox4.Focus()
        Else
            hapus.Enabled = False
            ubah.Enabled = False
        End If

    End Sub

''' <summary>
''' Deletes the selected row, keyed by its Tag, after a Yes/No prompt. The log line reads the
''' selection after the delete but before refreshall clears the list, so it still names the removed
''' row. Either outcome reloads the first page, and the pager is refreshed again at the end.
''' </summary>
Private Sub hapus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hapus.Click
        Dim commandsql As String
Dim s As Boolean = True
Dim z As Integer


        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub

        End If

        If Not ListView1.Items.Count = 0 Then

            z = MsgBox("Are you sure this record will be deleted?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Information")
            If z = vbNo Then Exit Sub

            id = ListView1.SelectedItems.Item(0).Tag
            commandsql = "delete from scheme_incentive_canvas_extra_target where nomor = " & Int(id)

            If execute_commandsql(commandsql, "delete", "") = "done" Then
                logging("delete data incentive canvas target [" & ListView1.SelectedItems.Item(0).Text & "," & ListView1.SelectedItems.Item(0).SubItems(1).Text & "]")

                refreshall()
                MsgBox("Done", 64, "Information")
            Else
                refreshall()
                MsgBox("Record can not be removed", 64, "Information")
            End If

         
        Else
            hapus.Enabled = False
            ubah.Enabled = False
            MsgBox("Sorry,Record does not exist", 64, "Information ")
        End If

        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    Private Sub refresh1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refresh1.Click


        refreshall()
        autorisasi_user()
    End Sub

    ''' <summary>
    ''' Resets to the first page of all rows and drops any search filter held in commandsql_umum. It
    ''' then reapplies permissions and the pager, or returns False without doing either if the
    ''' select fails.
    ''' </summary>
    Public Function refreshall()
        Dim commandsql As String

        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ' ListView.Clear removes the columns as well as the items, so DataGrid_datafield has to
        ' rebuild them before the select.
        ListView1.Clear()
        DataGrid_datafield()

        commandsql_umum = "select * from scheme_incentive_canvas_extra_target order by incentive_number asc "
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then
        Else
            Return False
        End If

        autorisasi_user()
        commandsql_umumqount = "select count(*) from scheme_incentive_canvas_extra_target order by incentive_number asc"
        execute_commandsql(commandsql_umumqount, "navigasi", "")

        Return True
    End Function

    ''' <summary>
    ''' Cancels entry: clears the typed values, returns to browse mode, and reloads the first page.
    ''' </summary>
    Private Sub batal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles batal.Click
        button = 10
        scheme_incentive_canvas_extra_target_text_kosong()
        scheme_incentive_canvas_extra_target_Active_True()
        ListView1.Enabled = True
        refreshall()
    End Sub

    Private Sub keluar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles keluar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves according to button: 1 inserts a new row and 2 updates row id. Both run pengecekan
    ''' first and stop when cek_valid is False, leaving the form in entry mode so the user can
    ''' correct it.
    ''' </summary>
    Private Sub simpan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles simpan.Click
        Dim commandsql As String
        Dim Store_To_Table As String = ""
        Dim Store_Value_Filed As String = ""
        Dim Store_Value_Field As String = ""

        '1=tambah
        '2=edit
        Select Case (button)
        Case 1
            pengecekan()
            If cek_valid = True Then
                ' Every '.' is removed from the target before it is stored, so a display of
                ' "1.500.000" is stored as "1500000".
                commandsql = "insert into scheme_incentive_canvas_extra_target (incentive_number,target_achievement) values ('" & MySqlHelper.EscapeString(ComboBox2.Text) & "','" & Replace(TextBox4.Text, ".", "") & "')"
                execute_commandsql(commandsql, "insert", "")
                logging("add data incentive canvas [" & ComboBox2.Text & "," & TextBox4.Text & "]")
            Else
                Exit Sub
            End If

        Case 2
            pengecekan()
            If cek_valid = True Then
                commandsql = "update scheme_incentive_canvas_extra_target set incentive_number = '" & MySqlHelper.EscapeString(ComboBox2.Text) & "',target_achievement = '" & Replace(TextBox4.Text, ".", "") & "' where nomor = " & Int(id)
                execute_commandsql(commandsql, "update", "")
                ' The old values are read from the list row that is still selected, because the
                ' list is reloaded only afterwards.
                logging("edit data incentive canvas [" & ComboBox2.Text & "," & TextBox4.Text & "] and Old data [" & ListView1.SelectedItems.Item(0).Text & "," & ListView1.SelectedItems.Item(0).SubItems(1).Text & "]")
            Else
                Exit Sub
            End If


        End Select

        ' After a successful save the fields are cleared and the first page is reloaded, so the
        ' saved row appears in sort order.
        scheme_incentive_canvas_extra_target_text_kosong()
        scheme_incentive_canvas_extra_target_Active_True()
        refreshall()
        ListView1.Enabled = True
        button = 10

    End Sub

    ''' <summary>
    ''' Jumps to the last page, whose offset is the largest multiple of interval below the total.
    ''' For a total of 200, the offset is 199 - 99 = 100.
    ''' </summary>
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        Dim commandsql As String

        ' Worked example for a total of 250: the offset becomes 249 - 49 = 200, and the page shows
        ' rows 201 to 250. A total of 100 or less goes back to offset 0.
        If (jumlah_record - interval) > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If

        ' The total is used both as the window's end and as the LIMIT count, which is at least the
        ' number of rows left. The whole tail is therefore returned, and navigasi sees the end
        ' equal to the total.
        limit_akhir = jumlah_record

        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql, "select", "")

        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' Moves back one page and clamps at offset 0. For example, from offset 200 (end 250) it goes
    ''' to offset 100 with end 200.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        Dim commandsql As String

        If (limit_awal - interval) >= 0 Then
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
    ''' Moves forward one page. While a full page still fits, the end advances by interval;
    ''' otherwise the end is clamped to the total and the offset still moves by interval. With 250
    ''' rows, the end goes from 100 to 200 (offset 100), then from 200 to 250 (offset 200).
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        Dim commandsql As String

        If (limit_akhir + interval) <= jumlah_record Then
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
    ''' Matches the text in TextBox33 as a substring of incentive_number. That filter becomes the
    ''' new commandsql_umum and count query, so later paging stays within the results. Only the
    ''' "Incentive Number #" choice runs a search; for any other choice the list is left empty with
    ''' its columns rebuilt.
    ''' </summary>
    Private Sub cari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cari.Click
        Dim commandsql As String

        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()


        Dim selected_combo As String = ComboBox14.Text
        Select Case selected_combo

            Case "Incentive Number #"
                commandsql_umum = "select * from scheme_incentive_canvas_extra_target where incentive_number like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by incentive_number asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                End If
                commandsql_umumqount = "select count(*) from scheme_incentive_canvas_extra_target where incentive_number like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by incentive_number asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case Else
        End Select
        autorisasi_user()
    End Sub

    ''' <summary>
    ''' Reruns the current search the same way cari_Click does, then opens form_cetak. Its Tag
    ''' receives a '|'-separated string: the title, the report file path, a record selection formula
    ''' and "1". The formula uses {table.field} syntax with '*' wildcards and doubled quotes to
    ''' mirror the SQL LIKE filter, and it stays empty if the select fails.
    ''' </summary>
    Private Sub cetak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cetak.Click
        Dim commandsql As String
        Dim commandsql_cetak As String = ""
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()

        Dim selected_combo As String = ComboBox14.Text
        Select Case selected_combo

            Case "Incentive Number #"
                commandsql_umum = "select * from scheme_incentive_canvas_extra_target where incentive_number like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by incentive_number asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                    commandsql_cetak = "{scheme_incentive_canvas_extra_target.incentive_number} like '*" & Replace(TextBox33.Text, "'", "''") & "*'"
                End If
                commandsql_umumqount = "select count(*) from scheme_incentive_canvas_extra_target where incentive_number like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by incentive_number asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            Case Else
        End Select
        autorisasi_user()

        form_cetak.Tag = "Print Of incentive canvas target|" & App_Path() & "scheme_incentive_canvas_cetak.rpt|" & commandsql_cetak & "|1"
        form_cetak.ShowDialog()

    End Sub

    ''' <summary>
    ''' Shows the search panel and hides the button that opened it. Button1 reverses this.
    ''' </summary>
    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        Panel3.Visible = True
        ButtonX1.Visible = False
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Panel3.Visible = False
        ButtonX1.Visible = True
        ' Closing the panel clears the search text but does not rerun the list, so the filtered
        ' view stays until the next refresh or search.
        TextBox33.Text = ""
    End Sub

    ''' <summary>
    ''' Any resize rebuilds the columns so that their 20/80 split follows the new width. Only
    ''' Columns is cleared, so the items stay.
    ''' </summary>
    Private Sub product_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Sorts by the clicked column and marks its header "&gt; " for ascending or "&lt; " for
    ''' descending. Clicking the same column again flips the order by reading that marker, while a
    ''' different column starts ascending. The previous header's two-character marker is stripped
    ''' first, and rows are recoloured afterwards because sorting moves them out of their
    ''' alternating colours.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles ListView1.ColumnClick
        Dim clickedCol As ColumnHeader = Me.ListView1.Columns(e.Column)
        Dim mySort As SortOrder

        If m_SortingColumn Is Nothing Then
            mySort = SortOrder.Ascending
        Else
            If clickedCol.Equals(m_SortingColumn) Then

                If m_SortingColumn.Text.StartsWith("> ") Then
                    mySort = SortOrder.Descending
                Else
                    mySort = SortOrder.Ascending
                End If
            Else
                mySort = SortOrder.Ascending
            End If
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If

        m_SortingColumn = clickedCol

        If mySort = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        ListView1.ListViewItemSorter = New ListViewComparer(e.Column, mySort)

        Me.ListView1.Sort()
        ListView1.BackColor = Color.White

        For i = 0 To ListView1.Items.Count - 1


            If i Mod 2 = 0 Then
                ListView1.Items.Item(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items.Item(i).BackColor = Color.White
            End If

        Next
    End Sub

    ''' <summary>
    ''' Pressing Enter in the search box runs the search.
    ''' </summary>
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        If e.KeyChar = Chr(13) Then
            cari_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Opens a list_data picker that lists the distinct incentive numbers from
    ''' scheme_incentive_canvas. After the modal dialog closes, the first '|' field of its value, if
    ''' not empty, becomes the combo text.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim cmd As MySqlCommand
        Dim rd As MySqlDataReader

        Dim commandsql As String

        conn.Close()

        Dim list_data_form As New list_data

        list_data_form.Text = "Master scheme incentive target"
        list_data_form.Label155.Text = "List Of Data"

        list_data_form.ListView1.Columns.Clear()
        list_data_form.ListView1.View = View.Details
        list_data_form.ListView1.GridLines = True
        list_data_form.ListView1.Scrollable = True
        list_data_form.ListView1.FullRowSelect = True
        list_data_form.ListView1.Columns.Add("Incentive Number #", pengaturan1(100), HorizontalAlignment.Left)
        list_data_form.ListView1.Items.Clear()
        list_data_form.ListView1.Tag = "100"

        conn.Open()
        commandsql = "select distinct(incentive_number) from scheme_incentive_canvas "
        cmd = New MySqlCommand(commandsql, conn)

        rd = cmd.ExecuteReader

        Dim a As Integer = 0
        While (rd.Read)

            item = list_data_form.ListView1.Items.Add(rd.GetString("incentive_number"))
            item.Tag = rd.GetString(0)
            list_data_form.ListView1.Items.Item(a).Tag = rd.GetString("incentive_number")

            If a Mod 2 = 0 Then
                list_data_form.ListView1.Items.Item(a).BackColor = Color.FromArgb(223, 237, 254)
            Else
                list_data_form.ListView1.Items.Item(a).BackColor = Color.White
            End If
            a = a + 1
        End While
        rd.Close()
        cmd.Dispose()

        If Not list_data_form.ListView1.Items.Count = 0 Then
            list_data_form.ListView1.Items(0).Selected = True
        End If

        list_data_form.ShowDialog()
        If Not list_data_form.value = "" Then
            ComboBox2.Text = Split(list_data_form.value, "|")(0)
        End If
    End Sub

    ''' <summary>
    ''' Like pengaturan, but based on the width of the ListView in list_data's default instance,
    ''' truncated.
    ''' </summary>
    Public Function pengaturan1(ByVal persen As Integer) As Integer
        'fungsi untuk setting persen

        Return Int(list_data.ListView1.Width * persen / 100)

    End Function

    ''' <summary>
    ''' '?' opens the picker instead of being typed, Enter moves to the target box, and a single
    ''' quote is refused with a beep. Setting KeyChar to Chr(0) discards the key.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        If e.KeyChar = Chr(63) Then ' ?
            Button3_Click(Nothing, Nothing)
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then '<Enter>
            TextBox4.Focus()

        ElseIf e.KeyChar = Chr(39) Then ''
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Lets only digits, Backspace and Enter through, and Enter moves focus to the save button.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        If (e.KeyChar < Chr(48) Or e.KeyChar > Chr(57)) And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            simpan.Focus()
        ElseIf e.KeyChar = Chr(39) Then ''
            Beep()
            e.KeyChar = Chr(0)
        End If

    End Sub

    ''' <summary>
    ''' Reformats the target as a grouped whole number while typing and keeps the caret the same
    ''' distance from the end. Text that is not numeric is reset to "0", and a leading '.' first
    ''' causes every '.' to be removed.
    ''' </summary>
    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        Dim panjang As Integer
        Dim tx As String
        Dim double_value As Double
        If Len(TextBox4.Text) > 0 Then
            If TextBox4.Text.Substring(0, 1) = "." Then
                TextBox4.Text = Replace(TextBox4.Text, ".", "")
            End If
            If Not IsNumeric(TextBox4.Text) Then
                TextBox4.Text = "0"
                Exit Sub
            End If
            double_value = Int(Replace(TextBox4.Text, ",", ""))
            tx = double_value.ToString("#,0")
            If TextBox4.Text <> tx Then
                ' panjang is the caret's distance from the end. For example, with the caret at the
                ' end of "1234" it is 0, so after regrouping the caret goes back to the end. If
                ' the new text is shorter than that distance, the caret moves to 0.
                panjang = TextBox4.Text.Length - TextBox4.SelectionStart
                TextBox4.Text = tx

                If TextBox4.Text.Length - panjang < 0 Then
                    TextBox4.SelectionStart = 0
                Else
                    TextBox4.SelectionStart = TextBox4.Text.Length - panjang
                End If

            End If
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

    End Sub
End Class
