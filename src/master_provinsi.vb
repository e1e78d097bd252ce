' Maintains the master_provinsi table of province codes and names through a Windows Forms screen:
' it lists rows a page of 100 at a time, and adds, edits, deletes, searches and prints them. Every
' database call goes through execute_commandsql, which reconnects using settings read by
' konek_database and, depending on a mode string, fills ListView1, returns a count, or sets the
' page label and navigation buttons. The current base query and its count query are kept in
' fields, so the first, previous, next and last handlers re-run whatever listing or search is
' active, each as a "select" call followed by a "navigasi" call. A mode field tells adding (1),
' editing (2) and browsing (10) apart, and the edited row's nomor is held in id between the edit
' click, the duplicate check and the save.
Imports MySql.Data.MySqlClient


Public Class master_provinsi

    ''' <summary>
    ''' Row most recently added by the "select" mode of execute_commandsql; it is reassigned for
    ''' each row read.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' button holds the entry mode that simpan_Click and master_provinsi_Active_False branch on: 1
    ''' while adding, 2 while editing, 10 while browsing.
    ''' </summary>
    Dim button, button_foto As Byte
    ''' <summary>
    ''' The nomor of the row being edited or deleted; set to 0 when adding, so the duplicate check
    ''' in pengecekan excludes no existing row.
    ''' </summary>
    Dim id As Integer
    ''' <summary>
    ''' Result of the last pengecekan run; simpan_Click reads this field rather than the function's
    ''' return value.
    ''' </summary>
    Dim cek_valid As Boolean
    ''' <summary>
    ''' Zero-based offset of the first row on the current page, used as the offset in each page
    ''' query's limit clause.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' Exclusive zero-based end of the current page window; navigasi compares the total with it to
    ''' decide whether more pages follow.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Row count from the latest "count" or "navigasi" call. last1_Click and next1_Click read it,
    ''' so a "count" call made for a check also overwrites it until the next "navigasi" call.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size: the number of rows each page query asks for.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' commandsql_umum is the current listing or search query without its limit clause, and
    ''' commandsql_umumqount is the matching count query. The search handlers swap both so paging
    ''' keeps the filter, and refreshall restores the unfiltered pair.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    '================================================================================================
    ' aktifkan koneksi database ditempatkan di public
    '================================================================================================
    Public Function konek_database() As Boolean
        ' Returns True only when the connection file exists, its content isn't the marker "rusak",
        ' and connect_database1 accepts the settings. The content is split on "|", and fields 1 to
        ' 4 are taken as server, user name, password and port, with field 0 left unused. The file
        ' is read once per field, and content with fewer than five fields makes the index into the
        ' split array throw.
        Dim server, port, password, username As String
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
    ''' Menu_Utama.ButtonItem43.Tag holds "|"-separated permission flags in the order add, edit,
    ''' delete, print, where "0" disables the matching button. Edit and delete also stay disabled
    ''' while the list is empty. For a tag of "1|0|1|1" and five listed rows, add, delete and print
    ''' are enabled and edit is not. It is called after reloads because the list count changes what
    ''' edit and delete may do.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem43.Tag, "|")(0) = "0" Then
            tambah.Enabled = False
        Else
            tambah.Enabled = True
        End If

        If Split(Menu_Utama.ButtonItem43.Tag, "|")(1) = "0" Then
            ubah.Enabled = False
        Else
            If ListView1.Items.Count = 0 Then
                ubah.Enabled = False
            Else
                ubah.Enabled = True
            End If
        End If

        If Split(Menu_Utama.ButtonItem43.Tag, "|")(2) = "0" Then
            hapus.Enabled = False
        Else
            If ListView1.Items.Count = 0 Then
                hapus.Enabled = False
            Else
                hapus.Enabled = True
            End If
        End If

        If Split(Menu_Utama.ButtonItem43.Tag, "|")(3) = "0" Then
            cetak.Enabled = False
        Else
            cetak.Enabled = True
        End If
        Return True
    End Function
    '============================================================================================================================================================
    ' Kondisi Visible True
    ' Pemograman Tampilan
    '============================================================================================================================================================

    Public Function master_provinsi_Active_True() As Boolean
        ' Puts the form into browse mode: the code box is read-only, save and cancel are off,
        ' search and the list toolbar are usable, and the entry panel Panel1 is hidden. Add, edit,
        ' delete, print and the page buttons are not touched here; autorisasi_user and the
        ' "navigasi" call set them.
        TextBox1.ReadOnly = True
        TextBox1.BackColor = Color.White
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
    ''' Puts the form into entry mode and reads button, so button must be set first. When editing
    ''' (2), the code box stays read-only and turns sky blue so only the name can change; otherwise
    ''' the code box is writable. Every other action, the paging buttons and the search box are
    ''' disabled and Panel1 is shown, so the selected row can't change until save or cancel.
    ''' </summary>
    Public Function master_provinsi_Active_False() As Boolean
        If button = 2 Then
            TextBox1.ReadOnly = True
            TextBox1.BackColor = Color.SkyBlue
        Else
            TextBox1.ReadOnly = False
            TextBox1.BackColor = Color.White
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
    '============================================================================================================================================================
    ' proses textbox kosong
    '============================================================================================================================================================

    Public Function master_provinsi_text_kosong() As Boolean
        ' Clears both entry boxes before adding and after saving or cancelling.
        TextBox1.Text = ""
        TextBox2.Text = ""
       
        
    End Function
    '============================================================================================================================================================
    ' proses textbox valueField
    '============================================================================================================================================================
    Public Function master_provinsi_datafield() As Boolean
    
        ' Copies the selected row's code and name into the entry boxes; it needs a selected row,
        ' which ubah_Click checks before calling.
        TextBox1.Text = ListView1.SelectedItems(0).Text
        TextBox2.Text = ListView1.SelectedItems(0).SubItems(1).Text
       
    End Function
    '============================================================================================================================================================
    ' proses datagrid field
    '============================================================================================================================================================
    Public Function DataGrid_datafield() As Boolean
        ' Rebuilds the two columns at 25% and 75% of the list width via pengaturan, in a gridded,
        ' full-row detail view. Runs on load, reload, search and resize; removing the columns
        ' leaves the rows in place.
        ListView1.Columns.Clear()
        ListView1.View = System.Windows.Forms.View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True

        ListView1.Columns.Add("Province Code", pengaturan(25), HorizontalAlignment.Left)
        ListView1.Columns.Add("Province Name", pengaturan(75), HorizontalAlignment.Left)

        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    '============================================================================================================================================================
    ' Pengaturan Besar Kecilnya Persentase 
    '============================================================================================================================================================
    Public Function pengaturan(ByVal persen As Integer) As Integer
        ' Converts a percentage of the list's current width to pixels, truncated: a 900-pixel list
        ' gives 225 for 25 and 675 for 75.
        Return Int(ListView1.Width * persen / 100)
    End Function

    '============================================================================================================================================================
    ' Pengecekan Sebelum Melakukan Proses Simpan Data
    '============================================================================================================================================================
    Public Function pengecekan() As Boolean
        ' Validates the entry boxes before a save and records the outcome in cek_valid. An empty
        ' code or name shows a message and focuses that box. Otherwise it counts rows whose code
        ' or whose name equals the entered text, excluding the row whose nomor equals id, and any
        ' match is rejected. Example: editing nomor 7 while nomor 3 already has the same name
        ' gives a count of 1 and a duplicate message, while re-saving nomor 7 unchanged counts 0
        ' because its own row is excluded.
        Dim commandsql As String
        Dim pesan As String = ""
        If TextBox1.Text = "" Or String.IsNullOrEmpty(TextBox1.Text) Then
            MsgBox("Please fill province code", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Information")
            TextBox1.Focus()
            cek_valid = False
            Return False
            Exit Function

        ElseIf TextBox2.Text = "" Or String.IsNullOrEmpty(TextBox2.Text) Then
            MsgBox("Please fill province name", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Information")
            TextBox2.Focus()
            cek_valid = False
            Return False
            Exit Function
        Else
            ' Both values pass through MySqlHelper.EscapeString and id through Int, so during an
            ' add (id 0) every existing row is compared.
            commandsql = "select count(*) from  master_provinsi where (kode_provinsi = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' or nama_provinsi = '" & MySqlHelper.EscapeString(TextBox2.Text) & "') and  nomor <> " & Int(id)
            ' The count query runs once for the failure test and again for the value; a connection
            ' failure sets cek_valid False without a message.
            If execute_commandsql(commandsql, "count", "") = "fail" Then
                cek_valid = False
                Exit Function
            ElseIf Int(execute_commandsql(commandsql, "count", "")) <> 0 Then
                MsgBox("Province code " & TextBox1.Text & " or province name " & TextBox2.Text & " already exist", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Information")
                TextBox1.Focus()
                cek_valid = False
                Exit Function
            Else

                cek_valid = True
                Return True
            End If
        End If

    End Function

    '============================================================================================================================================================
    ' eksekusi commandsql string
    '============================================================================================================================================================
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        ' Runs one SQL statement on a fresh connection and returns a status string. It returns
        ' "fail" only when konek_database returns False, "done" for "select" and for any mode it
        ' doesn't name (used for insert, update and delete), and the row count via Str for "count"
        ' and "navigasi". The nama_tabel argument isn't read. Database errors aren't caught here
        ' and reach the caller.
        Dim perintah As MySqlCommand
        Dim baca_data As MySqlDataReader
        Dim hasil As String
        Dim i As Integer
        hasil = ""
        ' Closes any connection left open so conn can be opened again after konek_database runs.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            perintah = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ' Replaces the list contents with this query's rows. Each row's nomor goes
                    ' into its Tag, which the edit, save and delete handlers convert to id.
                    ListView1.Items.Clear()
                    baca_data = perintah.ExecuteReader
                    i = 0
                    Do While (baca_data.Read())
                        item = ListView1.Items.Add(baca_data.GetString("kode_provinsi"))

                        item.SubItems.Add(baca_data.GetString("nama_provinsi"))

                        item.Tag = baca_data.GetString("nomor")

                        ' Stripes rows by position: even indexes (0, 2, ...) get the light blue
                        ' and odd ones white. ListView1_ColumnClick repaints the same pattern
                        ' after sorting.
                        If (i Mod 2 = 0) Then

                            ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)

                        Else

                            ListView1.Items(i).BackColor = Color.White

                        End If

                        i += 1
                    Loop
                    baca_data.Close()
                    perintah.Dispose()
                    hasil = "done"

                Case "count"
                    ' Also stores the count in jumlah_record, which the paging handlers share.
                    jumlah_record = perintah.ExecuteScalar
                    hasil = Str(jumlah_record)
                    perintah.Dispose()

                ' Expects a count query. It stores the total in jumlah_record, then sets the "from
                ' - to dari total" label and the four page buttons by comparing the total with
                ' limit_awal and limit_akhir.
                Case "navigasi"
                    jumlah_record = perintah.ExecuteScalar
                    ' An offset at or past the total, such as after rows were deleted from the
                    ' last page, shows the total as both ends and disables paging.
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
                    perintah.Dispose()
                    hasil = Str(jumlah_record)

                Case Else
                    ' Statements that return no rows run through a reader that is closed straight
                    ' away.
                    baca_data = perintah.ExecuteReader
                    baca_data.Close()
                    perintah.Dispose()
                    hasil = "done"
            End Select
            conn.Close()
            ' conn2 is closed along with conn on every connected call.
            conn2.Close()
        Else
            hasil = "fail"
        End If
        execute_commandsql = hasil
    End Function

    '============================================================================================================================================================
    ' kondisi visible saat pertama kali form load
    '============================================================================================================================================================
    Private Sub master_provinsi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sizes the form, defaults the search field to province name, enters browse mode and loads
        ' the first page ordered by name. The count and page buttons are set only if the page
        ' query returned "done". The first row is selected so edit and delete have a target.
        Me.Left = 0
        Me.Top = 0
        Me.Height = 660
        Me.Width = 962
        ComboBox14.Text = "Province Name"
        Dim commandsql As String

        button = 10
        master_provinsi_text_kosong()
        DataGrid_datafield()
        limit_awal = 0
        ' The first window spans offsets 0 to interval.
        limit_akhir = interval

        commandsql_umum = "select * from master_provinsi order by nama_provinsi asc"
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

        If execute_commandsql(commandsql, "select", "") = "done" Then
            commandsql_umumqount = "select count(*) from master_provinsi order by nama_provinsi asc"
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else

        End If
        master_provinsi_Active_True()
        ' Permissions are applied after browse mode and after the list is filled, since edit and
        ' delete depend on the row count.
        autorisasi_user()
        Panel3.Visible = False
        Panel1.Visible = False
        Me.Tag = ""
        If ListView1.Items.Count <> 0 Then
            ListView1.Items(0).Selected = True
        End If
        logging("Open form of master provinsi")
    End Sub

    '============================================================================================================================================================
    ' kondisi record pertama
    '============================================================================================================================================================
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        ' Returns to offset 0 on the current query and keeps any search filter. limit_akhir equals
        ' interval here, so the limit clause asks for one page.
        Dim commandsql As String
        limit_awal = 0
        limit_akhir = interval
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir


        execute_commandsql(commandsql, "select", "")

        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub


    '============================================================================================================================================================
    ' proses tambah form baru
    '============================================================================================================================================================
    Private Sub tambah_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tambah.Click

        ' Enters add mode. button must be 1 before master_provinsi_Active_False reads it so the
        ' code box is writable, and id 0 makes the duplicate check compare against every row. The
        ' list is disabled until save or cancel.
        button = 1
        master_provinsi_text_kosong()
        master_provinsi_Active_False()
        id = 0
        TextBox1.Focus()
        ListView1.Enabled = False

    End Sub

    '============================================================================================================================================================
    ' proses ubah 
    '============================================================================================================================================================
    Private Sub ubah_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ubah.Click
      ' Enters edit mode for the selected row. It does nothing without a selection and disables
      ' edit and delete when the list is empty. button is set to 2 before
      ' master_provinsi_Active_False so the code box is locked, and id takes the row's nomor from
      ' its Tag.
      If ListView1.Items.Count <> 0 Then
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        button = 2
        master_provinsi_datafield()
        master_provinsi_Active_False()
        id = ListView1.SelectedItems(0).Tag
        ListView1.Enabled = False

            TextBox2.Focus()
        Else
            hapus.Enabled = False
            ubah.Enabled = False
        End If
    End Sub
    '============================================================================================================================================================
    ' proses hapus
    '============================================================================================================================================================
    Private Sub hapus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hapus.Click
        ' Deletes the selected province after confirmation, but only when no master_kabupaten row
        ' uses its code. hasil_cek is the Str-formatted count, so comparing it with 0 converts it
        ' back to a number. The delete goes by nomor, and the page count is recalculated at the
        ' end on every path past the selection check.
        Dim commandsql As String
        Dim cek_used As Boolean = True
        Dim respond As Integer
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub

        End If
        If ListView1.Items.Count <> 0 Then

            respond = MsgBox("Are you sure this record will be deleted?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Information")
            If respond = MsgBoxResult.No Then
                Exit Sub
            Else

                id = ListView1.SelectedItems(0).Tag

                ' A province counts as in use while any master_kabupaten row carries its code; for
                ' example, a count of 3 blocks the delete.
                commandsql = "select count(*) from master_kabupaten where kode_provinsi = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).Text) & "'"
                Dim hasil_cek As String = execute_commandsql(commandsql, "count", "")
                If hasil_cek = "fail" Then
                    MsgBox("Record can not be removed", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Information")
                ElseIf hasil_cek <> 0 Then
                    MsgBox("Record can not be removed, because record still in used", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Information")
                Else

                    commandsql = "delete from master_provinsi where nomor = " & Int(id)
                    If execute_commandsql(commandsql, "delete", "") = "done" Then
                        ' Logged before refreshall, which clears the list and with it the selected
                        ' row that supplies the code and name.
                        logging("delete data provinsi [" & ListView1.SelectedItems(0).Text & "," & ListView1.SelectedItems(0).SubItems(1).Text & "]")
                        MsgBox("Done", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Information")
                        refreshall()
                    Else
                        refreshall()
                        MsgBox("Record can not be removed", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Information")
                    End If
                End If
            End If
        Else
            hapus.Enabled = False
            ubah.Enabled = False
            MsgBox("Sorry,Record does not exist", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Information")
        End If
        ' Recalculates the total, since the usage check in "count" mode left jumlah_record holding
        ' the usage count.
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub
    '============================================================================================================================================================
    ' proses membaharui data pada txt field
    '============================================================================================================================================================
    Private Sub refresh1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refresh1.Click
        ' Reloads the unfiltered first page and reapplies permissions.
        refreshall()
        autorisasi_user()
    End Sub

    ''' <summary>
    ''' Resets to the first page of the unfiltered, name-ordered listing and discards any active
    ''' search. ListView1.Clear removes the columns as well as the rows, so DataGrid_datafield
    ''' rebuilds them before the query. If the page query fails, it returns False before permissions
    ''' or counts are updated; otherwise it returns True after both.
    ''' </summary>
    Public Function refreshall()
        Dim commandsql As String
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()
        commandsql_umum = "select * from master_provinsi order by nama_provinsi asc "
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

        If execute_commandsql(commandsql, "select", "") = "done" Then

        Else
            Return False
        End If
        ' Applied after the rows are loaded so edit and delete follow the new row count.
        autorisasi_user()
        commandsql_umumqount = "select count(*) from master_provinsi order by nama_provinsi asc"

        execute_commandsql(commandsql_umumqount, "navigasi", "")
        Return True
    End Function
    '============================================================================================================================================================
    ' proses batal mengentry data dan langsung membatalkan proses tambah ubah
    '============================================================================================================================================================
    Private Sub batal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles batal.Click
        ' Abandons an add or edit: the mode goes back to 10, the boxes are cleared, browse mode is
        ' restored, and the list is re-enabled and reloaded from the database.
        button = 10
        master_provinsi_text_kosong()
        master_provinsi_Active_True()
        ListView1.Enabled = True
        refreshall()
    End Sub
    '============================================================================================================================================================
    ' proses keluar window master provinsi
    '============================================================================================================================================================
    Private Sub keluar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles keluar.Click
        Me.Close()
    End Sub

    '============================================================================================================================================================
    ' proses menyimpan data
    '============================================================================================================================================================
    Private Sub simpan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles simpan.Click
        ' Saves according to button: 1 inserts a new row and 2 updates the row with nomor id. Any
        ' other value saves nothing but still returns the form to browse mode. If pengecekan
        ' fails, the handler exits and the form stays in entry mode for correction.
        Dim commandsql As String
        Dim baris As String = ""
        Select Case button

            Case Is = 1

                pengecekan()
                If cek_valid = True Then

                    commandsql = "insert into master_provinsi (kode_provinsi,nama_provinsi) values ('" & MySqlHelper.EscapeString(TextBox1.Text) & "','" & MySqlHelper.EscapeString(TextBox2.Text) & "')"
                    execute_commandsql(commandsql, "insert", "")

                    logging("add data provinsi [" & TextBox1.Text & "," & TextBox2.Text & "]")

                Else
                    Exit Sub
                End If

            Case Is = 2

                pengecekan()
                If cek_valid = True Then

                    ' The list is disabled during an edit, so the selected row is still the one
                    ' chosen in ubah_Click.
                    id = ListView1.SelectedItems(0).Tag
                    commandsql = "update master_provinsi set kode_provinsi = '" & MySqlHelper.EscapeString(TextBox1.Text) & "',nama_provinsi = '" & MySqlHelper.EscapeString(TextBox2.Text) & "' where nomor =  " & Int(id)
                    execute_commandsql(commandsql, "update", "")

                    ' The old values come from the list row, which still holds the pre-update text
                    ' because refreshall hasn't run yet.
                    logging("edit data provinsi [" & TextBox1.Text & "," & TextBox2.Text & "] and Old data [" & ListView1.SelectedItems(0).Text & "," & ListView1.SelectedItems(0).SubItems(1).Text & "]")

                Else
                    Exit Sub
                End If

        End Select

        ' Browse mode is restored before refreshall reloads, and button returns to 10 last.
        master_provinsi_text_kosong()
        master_provinsi_Active_True()
        refreshall()
        ListView1.Enabled = True
        button = 10
    End Sub

    ' proses ke last page
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        ' Jumps to the final page using jumlah_record from the last "navigasi" call. With 80 rows
        ' the offset stays 0.
        Dim commandsql As String

        If jumlah_record - interval > 0 Then

            ' Starts the last page at the last multiple of interval below the total: 250 rows give
            ' an offset of 200 and 200 rows give 100.
            limit_awal = ((jumlah_record - 1) \ interval) * interval
        Else
            limit_awal = 0
        End If

        ' The limit clause's row count is the full total, which is at least the rows remaining:
        ' 250 rows give "limit 200,250" and return rows 201 to 250. A limit_akhir equal to the
        ' total is what navigasi reads as the last page.
        limit_akhir = jumlah_record
        commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir


        execute_commandsql(commandsql, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ' proses kembali ke previous page
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        ' Steps back one page and clamps at offset 0: from offset 200 it moves to 100, with the
        ' window ending at 200.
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

    ' proses ke next page
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        ' Advances one page. When a further full page fits, the window slides by interval: with
        ' 250 rows, 0-100 becomes 100-200. Otherwise it opens the final partial page: 100-200
        ' becomes offset 200 with the window end at the total, 250.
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


    '============================================================================================================================================================
    ' proses mencari data
    '============================================================================================================================================================
    Private Sub cari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cari.Click
        ' Searches the field chosen in ComboBox14 with a LIKE match anywhere in the text. It
        ' stores the filtered query and its count query so paging stays within the results. Any
        ' other combo text leaves the list empty, since it was cleared first, and leaves the page
        ' counts untouched.
        Dim commandsql As String
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()

        Select Case ComboBox14.Text
            Case Is = "Province Code"
                commandsql_umum = "select * from master_provinsi where kode_provinsi like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by nama_provinsi asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

                If execute_commandsql(commandsql, "select", "") = "done" Then

                End If
                commandsql_umumqount = "select count(*) from master_provinsi where kode_provinsi like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by nama_provinsi asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Case Is = "Province Name"
                commandsql_umum = "select * from master_provinsi where nama_provinsi like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by nama_provinsi asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

                If execute_commandsql(commandsql, "select", "") = "done" Then

                End If
                commandsql_umumqount = "select count(*) from master_provinsi where nama_provinsi like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by nama_provinsi asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Case Else

        End Select
        autorisasi_user()
    End Sub

    '============================================================================================================================================================
    ' proses pencetakan data
    '============================================================================================================================================================
    Private Sub cetak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cetak.Click
        ' Reruns the current search the same way cari_Click does, then opens form_cetak with its
        ' Tag set to the title, report file path, selection formula and 1, separated by "|". The
        ' formula repeats the search with * wildcards and doubled single quotes. It stays empty
        ' when the page query fails or the combo text matches neither field.
        Dim commandsql, formuladata As String
        formuladata = ""
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()

        Select Case ComboBox14.Text
            Case Is = "Province Code"
                commandsql_umum = "select * from master_provinsi where kode_provinsi like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by nama_provinsi asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

                If execute_commandsql(commandsql, "select", "") = "done" Then
                    formuladata = "{master_provinsi.kode_provinsi} like '*" & Replace(TextBox33.Text, "'", "''") & "*'"
                End If
                commandsql_umumqount = "select count(*) from master_provinsi where kode_provinsi like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by nama_provinsi asc "

                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Case Is = "Province Name"
                commandsql_umum = "select * from master_provinsi where nama_provinsi like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by nama_provinsi asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval

                If execute_commandsql(commandsql, "select", "") = "done" Then
                    formuladata = "{master_provinsi.nama_provinsi} like '*" & Replace(TextBox33.Text, "'", "''") & "*'"
                End If
                commandsql_umumqount = "select count(*) from master_provinsi where nama_provinsi like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by nama_provinsi asc "

                execute_commandsql(commandsql_umumqount, "navigasi", "")


            Case Else

        End Select

        ' autorisasi_user runs right after this, so the permission flags still apply on top of the
        ' row-count check.
        If ListView1.Items.Count <> 0 Then
            hapus.Enabled = True
            ubah.Enabled = True
        Else
            hapus.Enabled = False
            ubah.Enabled = False
        End If
        autorisasi_user()
        form_cetak.Tag = "Print Of Master Province|" & App_Path() & "master_provinsi_cetak.rpt|" & formuladata & "|1"
        form_cetak.ShowDialog()
    End Sub


    '============================================================================================================================================================
    ' proses menampilkan toolstrip search
    '============================================================================================================================================================
    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        ' Shows the search panel and hides the button that opened it.
        Panel3.Visible = True
        ButtonX1.Visible = False
    End Sub
    '============================================================================================================================================================
    ' proses membatalkan toolstrip search
    '============================================================================================================================================================
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Hides the search panel and clears its text; the listed rows stay filtered until the next
        ' reload or search.
        Panel3.Visible = False
        ButtonX1.Visible = True
        TextBox33.Text = ""
    End Sub

    ''' <summary>
    ''' Rebuilds the columns so their 25% and 75% widths follow the new list width.
    ''' </summary>
    Private Sub master_provinsi_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        DataGrid_datafield()
    End Sub


    ''' <summary>
    ''' Column currently marked with a "&gt; " or "&lt; " direction prefix; Nothing until the first
    ''' header click.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader

    ''' <summary>
    ''' Sorts the shown page by the clicked column, on the client only. Clicking the column already
    ''' marked ascending ("&gt; ") sorts descending; any other click sorts ascending. The previous
    ''' header loses its two-character prefix before the new one gets its own. Example: a first
    ''' click on Province Name gives "&gt; Province Name" ascending, a second gives "&lt; Province
    ''' Name" descending, and a third gives ascending again.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        Dim new_sorting_column As ColumnHeader = ListView1.Columns(e.Column)
        Dim sort_order As System.Windows.Forms.SortOrder

        If m_SortingColumn Is Nothing Then
            sort_order = SortOrder.Ascending
        Else

            If new_sorting_column.Equals(m_SortingColumn) Then
                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                sort_order = SortOrder.Ascending
            End If


            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If


        m_SortingColumn = new_sorting_column

        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If


        ListView1.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)
        ListView1.Sort()
        ' Sorted once: a sorter left on the list would re-sort the rows the next query adds, and their
        ' Tags are set by position.
        ListView1.ListViewItemSorter = Nothing

        ' Repaints the stripes because the rows moved and still carry the colours of their old
        ' positions.
        ListView1.BackColor = Color.White
        For i As Integer = 0 To ListView1.Items.Count - 1
            If (i Mod 2 = 0) Then
                ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items(i).BackColor = Color.White
            End If
        Next

    End Sub

    ''' <summary>
    ''' Enter in the search box runs the search.
    ''' </summary>
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        If e.KeyChar = Chr(13) Then
            cari_Click(Nothing, Nothing)
        End If
    End Sub

    
    ''' <summary>
    ''' Enter moves on to the name box. A typed apostrophe is refused with a beep by overwriting the
    ''' key character; the queries still pass the text through MySqlHelper.EscapeString.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = Chr(13) Then
            TextBox2.Focus()
        Else
            If CStr(e.KeyChar) = "'" Then
                Beep()
                e.KeyChar = ""
            End If
        End If
    End Sub

  
    ''' <summary>
    ''' Enter moves focus to the save button; a typed apostrophe is refused the same way as in the
    ''' code box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = Chr(13) Then
            simpan.Focus()
        Else
            If CStr(e.KeyChar) = "'" Then
                Beep()
                e.KeyChar = ""
            End If
        End If
    End Sub

   
End Class
