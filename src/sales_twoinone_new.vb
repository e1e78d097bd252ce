' A Windows Forms screen that keeps the sales_twoinone table in a MySQL database. It lists the
' records in pages of 100 and edits one record at a time in Panel1, and it can also search, print,
' look up regions through cascading pickers and store a photo for each record. Every query goes
' through execute_commandsql, which reconnects the shared connection conn for each call and then
' fills the list, returns a count, updates the pager or just runs the statement. The form keeps
' its state in fields: button holds the mode, id the row being edited, and limit_awal,
' limit_akhir, jumlah_record and the two saved queries the paging position. The required order is
' pengecekan before an insert or update, the insert or update before simpan_foto, and each page
' select before its "navigasi" count.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Imaging
Public Class sales_twoinone_new
    ''' <summary>
    ''' Returns True only when the connection file exists, baca_file_koneksi does not return
    ''' "rusak", and connect_database1 succeeds with the settings it reads. A missing file, the
    ''' "rusak" result or a failed connect each give False, and every query path in the form treats
    ''' False as "fail".
    ''' </summary>
    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                Dim server, password, port, username As String
                ' The connection string is pipe-separated and read again for each field. Fields 1
                ' to 4 are server, user name, password and port, and field 0 is not used here. A
                ' string with fewer than five fields would throw an index error on these lines.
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
    ''' Each of the first four pipe-separated flags in Menu_Utama.ButtonItem10.Tag controls one
    ''' button: add, edit, delete and print, in that order. "0" disables the button and any other
    ''' text enables it. For example, the Tag "1|0|0|1" leaves only add and print enabled. The Tag
    ''' needs at least four fields. Callers run this after sales_twoinone_Active_True, because that
    ''' method does not touch these four buttons.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem10.Tag, "|")(0) = "0" Then
            tambah.Enabled = False
        Else
            tambah.Enabled = True
        End If
        If Split(Menu_Utama.ButtonItem10.Tag, "|")(1) = "0" Then
            ubah.Enabled = False
        Else
            ubah.Enabled = True
        End If
        If Split(Menu_Utama.ButtonItem10.Tag, "|")(2) = "0" Then
            hapus.Enabled = False
        Else
            hapus.Enabled = True
        End If
        If Split(Menu_Utama.ButtonItem10.Tag, "|")(3) = "0" Then
            cetak.Enabled = False
        Else
            cetak.Enabled = True
        End If
        Return True
    End Function
    ''' <summary>
    ''' Switches the form to browse mode by hiding the edit panel and enabling search, refresh, the
    ''' toolbar and exit. It leaves the add, edit, delete and print buttons and the pager buttons
    ''' alone, so every caller follows it with autorisasi_user or refreshall, which set those
    ''' buttons again.
    ''' </summary>
    Public Function sales_twoinone_Active_True() As Boolean
        TextBox1.ReadOnly = True
        batal.Enabled = False
        simpan.Enabled = False
        Cari.Enabled = True
        refresh1.Enabled = True
        ToolStrip3.Enabled = True
        Panel1.Visible = False
        ButtonX1.Enabled = True
        keluar.Enabled = True
        TextBox33.Enabled = True
        ambil_foto.Visible = False
        simpan_gambar1.Visible = False
    End Function
    ''' <summary>
    ''' Switches the form to edit mode. It shows Panel1, disables everything that could reload or
    ''' change the list, and enables save and cancel, so the grid cannot move under a record that is
    ''' open for editing.
    ''' </summary>
    Public Function sales_twoinone_Active_False() As Boolean
        ' In edit mode (button = 2) the code is locked and tinted, because pengecekan and the
        ' UPDATE identify the row by id and the old code is still needed for the edit log. In add
        ' mode the code can be typed.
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
        ambil_foto.Visible = True
        simpan_gambar1.Enabled = False
    End Function
    ''' <summary>
    ''' Clears every input before an add and after a save or cancel. Both date pickers get today and
    ''' the dd/MM/yyyy format, which sales_twoinone_datafield also uses when it reads dates back.
    ''' </summary>
    Public Function sales_twoinone_text_kosong() As Boolean
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        ComboBox1.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
        ComboBox4.Text = ""
        ' ComboBox5 is saved as status_perkawinan, and it starts at "Kawin" instead of empty.
        ComboBox5.Text = "Kawin"
        DateTimePicker1.Value = Now
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd/MM/yyyy"
        DateTimePicker2.Value = Now
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = "dd/MM/yyyy"
        ' Clearing curFileName matters. simpan_foto treats an empty name as "no new photo picked",
        ' so a photo picked earlier cannot leak into the next save.
        PictureBox1.Image = Nothing
        OpenFileDialog1.FileName = ""
        curFileName = ""

    End Function
    ''' <summary>
    ''' Copies the selected list row into the edit fields by subitem position. It needs a selected
    ''' row, which ubah_Click checks first. The positions must match the order in which the "select"
    ''' branch of execute_commandsql adds subitems.
    ''' </summary>
    Public Function sales_twoinone_datafield() As Boolean
        TextBox1.Text = ListView1.SelectedItems(0).Text
        TextBox2.Text = ListView1.SelectedItems(0).SubItems(1).Text
        TextBox3.Text = ListView1.SelectedItems(0).SubItems(2).Text
        TextBox4.Text = ListView1.SelectedItems(0).SubItems(3).Text
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd/MM/yyyy"
        ' "00/00/0000" is the marker the select branch writes for a zero or year-9998 date. ParseExact
        ' cannot read it, so the picker shows today and is unchecked instead.
        If ListView1.SelectedItems(0).SubItems(4).Text = "00/00/0000" Then
            DateTimePicker1.Value = Now
            DateTimePicker1.Checked = False
        Else
            ' The text is read back with the same dd/MM/yyyy pattern and culture that the select
            ' branch used to write it.
            DateTimePicker1.Value = Date.ParseExact(ListView1.SelectedItems(0).SubItems(4).Text, "dd/MM/yyyy", System.Globalization.CultureInfo.CurrentCulture)
            DateTimePicker1.Checked = True
        End If
        ' Subitems 5 to 12 go to address, province, kabupaten, kecamatan, desa, phone, status and
        ' note. Subitem 13 is the registration date.
        TextBox5.Text = ListView1.SelectedItems(0).SubItems(5).Text
        ComboBox1.Text = ListView1.SelectedItems(0).SubItems(6).Text
        ComboBox2.Text = ListView1.SelectedItems(0).SubItems(7).Text
        ComboBox3.Text = ListView1.SelectedItems(0).SubItems(8).Text
        ComboBox4.Text = ListView1.SelectedItems(0).SubItems(9).Text
        TextBox6.Text = ListView1.SelectedItems(0).SubItems(10).Text
        ComboBox5.Text = ListView1.SelectedItems(0).SubItems(11).Text
        TextBox7.Text = ListView1.SelectedItems(0).SubItems(12).Text
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = "dd/MM/yyyy"
        If ListView1.SelectedItems(0).SubItems(13).Text = "00/00/0000" Then
            DateTimePicker2.Value = Now
            DateTimePicker2.Checked = False
        Else
            DateTimePicker2.Value = Date.ParseExact(ListView1.SelectedItems(0).SubItems(13).Text, "dd/MM/yyyy", System.Globalization.CultureInfo.CurrentCulture)
            DateTimePicker2.Checked = True
        End If
    End Function
    ''' <summary>
    ''' Rebuilds the column headers only and leaves the rows alone. Each width is a percentage of
    ''' the current list width from pengaturan. The column order must match the subitem order in the
    ''' "select" branch and in sales_twoinone_datafield.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("2 in 1 Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("2 in 1 Name", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("NIK", pengaturan(15), HorizontalAlignment.Left)
        ' Columns with 0 percent width still exist, so the later subitems keep their indexes. They
        ' are only hidden from view.
        ListView1.Columns.Add("Tempat", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("Tgl Lahir", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("Alamat", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Provinsi", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Kabupaten", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Kecamatan", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Desa", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("No Tlp/HP", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Status", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("Keterangan", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("Registration Date", pengaturan(0), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function
    ''' <summary>
    ''' Reused by every loop that adds a row to this list or to a lookup dialog's list. It holds the
    ''' item most recently added.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' Form mode: 1 means adding, 2 means editing and 10 means browsing. simpan_Click, simpan_foto
    ''' and sales_twoinone_Active_False branch on this value.
    ''' </summary>
    Dim button As Byte
    Dim button_foto As Byte
    ''' <summary>
    ''' The nomor of the row being edited, or 0 when adding. pengecekan leaves this row out of its
    ''' duplicate-code count.
    ''' </summary>
    Dim id As Integer
    ''' <summary>
    ''' Set by pengecekan and read by simpan_Click right after it. It stays False on empty fields,
    ''' on a duplicate code or on a failed connection.
    ''' </summary>
    Dim cek_valid As Boolean
    ''' <summary>
    ''' Row offset of the current page, passed as the first LIMIT number.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' Row number of the current page's end. The pager label and the next and last handlers compare
    ''' it with jumlah_record.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total number of rows matched, refreshed by every "count" and "navigasi" call.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size, used as the LIMIT row count on all paged selects except the last page.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' The current list query without its LIMIT, and its matching count query. The paging buttons
    ''' reuse them, so a search filter stays in force while paging.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    ''' <summary>
    ''' The header that now carries the "&gt; " or "&lt; " sort marker, or Nothing before the first
    ''' column click.
    ''' </summary>
    Dim m_SortingColumn As ColumnHeader
    Dim prubahan_combo As String
    Private curImage As Image = Nothing
    ''' <summary>
    ''' Path of the photo picked in ambil_foto_Click. An empty string or Nothing means no new photo.
    ''' </summary>
    Private curFileName As String = Nothing
    Dim tipefilename As String = Nothing
    ''' <summary>
    ''' The system temp folder, filled in at load. tampil_foto writes the stored photo bytes there
    ''' before it shows them.
    ''' </summary>
    Dim path_temp As String
    ''' <summary>
    ''' Converts a percentage into pixels of ListView1's width, truncating with Int. For example, a
    ''' width of 900 with persen 15 gives 135.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        pengaturan = Int(ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' Checks code, name and NIK in that order, stops at the first empty one with a message and
    ''' focus, and then rejects a code that another row already uses. It reports through cek_valid.
    ''' The Boolean result is also set, but simpan_Click reads only cek_valid.
    ''' </summary>
    Public Function pengecekan() As Boolean
        Dim commandsql As String
        Dim pesan As String = ""
        If TextBox1.Text = "" Or String.IsNullOrEmpty(TextBox1.Text) Then
            MsgBox("Please, Fill 2 in 1 code", MsgBoxStyle.Information, "Information")
            TextBox1.Focus()
            cek_valid = False
            pengecekan = False
            Exit Function
        ElseIf TextBox2.Text = "" Or String.IsNullOrEmpty(TextBox2.Text) Then
            MsgBox("Please, Fill 2 in 1 name", MsgBoxStyle.Information, "Information")
            TextBox2.Focus()
            cek_valid = False
            pengecekan = False
            Exit Function
        ElseIf TextBox3.Text = "" Or String.IsNullOrEmpty(TextBox3.Text) Then
            MsgBox("Please, Fill NIK", MsgBoxStyle.Information, "Information")
            TextBox3.Focus()
            cek_valid = False
            pengecekan = False
            Exit Function
        Else
            ' The nomor <> id condition skips the row being edited. When the code of row 7 is
            ' saved unchanged, its own row is not counted. When adding, id is 0, so every existing
            ' row is counted.
            commandsql = "select count(*) from sales_twoinone where kode_twoinone = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' and nomor <> " & Int(id)
            ' When the connection fails the save stops with no message. cek_valid stays False, so
            ' simpan_Click exits.
            If execute_commandsql(commandsql, "count", "") = "fail" Then
                cek_valid = False
            Else
                ' The count comes back from Str with a leading space, for example " 1", which Int
                ' still reads as a number. Any nonzero count blocks the save.
                If Int(execute_commandsql(commandsql, "count", "")) <> 0 Then
                    MsgBox("2 in 1 Code " + TextBox1.Text + " already exists", MsgBoxStyle.Information, "Information")
                    TextBox1.Focus()
                    cek_valid = False
                    Exit Function
                End If
                cek_valid = True
                pengecekan = True
            End If
        End If

    End Function
    ''' <summary>
    ''' Runs one statement on the shared conn and returns "done", a count as text, or "fail" when
    ''' konek_database cannot connect. jenis_query picks the branch: "select" refills ListView1,
    ''' "count" returns the scalar, "navigasi" counts and updates the pager, and any other value
    ''' just executes the statement. Query errors are not caught and reach the caller.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim command As MySqlCommand
        Dim datareader As MySqlDataReader
        execute_commandsql = ""
        ' The connection is closed and rebuilt on every call. Callers may have left it open, and
        ' konek_database has to set it up again before conn.Open.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            command = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                '=======================================================
                'proses query select
                '=======================================================
                Case "select"
                    ' Only the rows are cleared here. The columns come from DataGrid_datafield,
                    ' which callers run first.
                    ListView1.Items.Clear()
                    datareader = command.ExecuteReader
                    Dim a As Integer = 0
                    While datareader.Read
                        ' Subitems are added in a fixed order that matches the header columns and
                        ' the indexes in sales_twoinone_datafield, so adding or moving a field
                        ' means changing all three places.
                        item = ListView1.Items.Add(datareader.GetString("kode_twoinone"))
                        item.SubItems.Add(datareader.GetString("nama_twoinone"))
                        item.SubItems.Add(datareader.GetString("nik"))
                        item.SubItems.Add(datareader.GetString("tempat_lahir"))
                        ' An all-zero date from MySQL cannot become a Date, so it is shown as the
                        ' "00/00/0000" marker. A date in year 9998 is shown with the same marker.
                        ' Any other date is formatted as dd/MM/yyyy; for example, 2001-03-05
                        ' becomes 05/03/2001.
                        If datareader.GetString("tgl_lahir") = "0000-00-00" Then
                            item.SubItems.Add("00/00/0000")
                        Else
                            Dim tanggal_record As Date
                            ' The text is turned into a Date by VB's implicit conversion, so it
                            ' depends on the current culture accepting the yyyy-MM-dd text.
                            tanggal_record = (datareader.GetString("tgl_lahir"))
                            If tanggal_record.Year = 9998 Then
                                item.SubItems.Add("00/00/0000")
                            Else
                                item.SubItems.Add(Format(tanggal_record, "dd/MM/yyyy"))
                            End If
                        End If
                        item.SubItems.Add(datareader.GetString("alamat"))
                        item.SubItems.Add(datareader.GetString("provinsi"))
                        item.SubItems.Add(datareader.GetString("kabupaten"))
                        item.SubItems.Add(datareader.GetString("kecamatan"))
                        item.SubItems.Add(datareader.GetString("desa"))
                        item.SubItems.Add(datareader.GetString("no_tlp"))
                        item.SubItems.Add(datareader.GetString("status_perkawinan"))
                        item.SubItems.Add(datareader.GetString("keterangan"))
                        If datareader.GetString("registration_date") = "0000-00-00" Then
                            item.SubItems.Add("00/00/0000")
                        Else
                            Dim tanggal_record As Date
                            tanggal_record = (datareader.GetString("registration_date"))
                            If tanggal_record.Year = 9998 Then
                                item.SubItems.Add("00/00/0000")
                            Else
                                item.SubItems.Add(Format(tanggal_record, "dd/MM/yyyy"))
                            End If
                        End If
                        If datareader.GetString("last_sales_date") = "0000-00-00" Then
                            item.SubItems.Add("00/00/0000")
                        Else
                            Dim tanggal_record As Date
                            tanggal_record = (datareader.GetString("last_sales_date"))
                            If tanggal_record.Year = 9998 Then
                                item.SubItems.Add("00/00/0000")
                            Else
                                item.SubItems.Add(Format(tanggal_record, "dd/MM/yyyy"))
                            End If
                        End If
                        ' The row's nomor is kept in Tag. ubah_Click and hapus_Click take id from
                        ' it, and items are found by position a, which holds because the sorter is
                        ' removed after each sort.
                        item.Tag = datareader.GetString("nomor")
                        ListView1.Items(a).Tag = datareader.GetString("nomor")
                        ' Even rows get the tinted background and odd rows white, which gives a
                        ' banded list. ListView1_ColumnClick repeats this after sorting.
                        If a Mod 2 = 0 Then
                            ListView1.Items(a).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(a).BackColor = Color.White
                        End If
                        a = a + 1
                    End While
                    datareader.Close()
                    command.Dispose()
                    execute_commandsql = "done"
                    '=======================================================
                    'proses query untuk menghitung jumlah record
                    '=======================================================
                Case "count"

                    ' Also updates jumlah_record as a side effect, so a plain count changes the
                    ' value that the paging buttons read.
                    jumlah_record = command.ExecuteScalar
                    ' Str puts a leading space before a positive number. Callers wrap the result
                    ' in Int or Val, or compare it numerically.
                    execute_commandsql = Str(jumlah_record)
                    command.Dispose()
                ' Counts the rows of the current query and sets the label to "first - last dari
                ' total". It enables the pager buttons that make sense for limit_awal and
                ' limit_akhir.
                Case "navigasi"
                    jumlah_record = command.ExecuteScalar
                    ' An empty result: with 0 rows and limit_awal 0 the label reads "0 - 0 dari 0"
                    ' and all four pager buttons are off.
                    If (jumlah_record <= limit_awal) Then
                        ToolStripLabel4.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf (jumlah_record <= interval) Then
                        ToolStripLabel4.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record >= limit_awal And (jumlah_record <= limit_akhir) Then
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
                            next1.Enabled = True
                            last1.Enabled = True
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
                    command.Dispose()
                    execute_commandsql = "done"

                ' The insert, update and delete statements come here. They run through a reader
                ' that is closed at once, and "done" is returned whether or not any row changed.
                Case Else
                    datareader = command.ExecuteReader
                    datareader.Close()
                    command.Dispose()
                    execute_commandsql = "done"
            End Select
            ' Both shared connections are closed after every successful call, so callers that read
            ' conn afterwards must open it themselves.
            conn.Close()
            conn2.Close()
        Else
            ' The only "fail" result. It means no connection was made and no query ran.
            Return "fail"
        End If
    End Function
    ''' <summary>
    ''' Sizes the form, picks code search as the default, enters browse mode (button 10), builds the
    ''' columns, then loads the first page of 100 rows ordered by code and sets the pager from the
    ''' full count.
    ''' </summary>
    Private Sub sales_twoinone_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Left = 0
            .Top = 0
            .Height = 660
            .Width = 962
        End With


        ComboBox14.Text = "2 in 1 code"

        path_temp = System.IO.Path.GetTempPath()
        button = 10
        sales_twoinone_text_kosong()
        DataGrid_datafield()
        limit_awal = 0
        limit_akhir = interval

        commandsql_umum = "select * from sales_twoinone order by kode_twoinone asc"
        ' The count query runs only after a successful select, so on a failed connection the pager
        ' keeps its designer state.
        If execute_commandsql(commandsql_umum + " limit " & limit_awal & "," & interval, "select", "") = "done" Then
            commandsql_umumqount = "select count(*) from sales_twoinone order by kode_twoinone asc"
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        Else

        End If
        ' The browse buttons are set before the permissions, because autorisasi_user has to have
        ' the last word on add, edit, delete and print.
        sales_twoinone_Active_True()
        autorisasi_user()
        Panel3.Visible = False
        Panel1.Visible = False
        Me.Tag = ""
        logging("Open form of master 2 in 1 new")
    End Sub
    ''' <summary>
    ''' Goes back to rows 1 to 100 of the current query, keeping any search filter in
    ''' commandsql_umum.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        execute_commandsql(commandsql_umum + " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Enters add mode with empty fields and id 0, so pengecekan counts every existing row with the
    ''' same code. The list is disabled so the selection cannot change during entry.
    ''' </summary>
    Private Sub tambah_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tambah.Click

        button = 1
        sales_twoinone_text_kosong()
        sales_twoinone_Active_False()
        id = 0
        TextBox1.Focus()
        ListView1.Enabled = False

    End Sub
    ''' <summary>
    ''' Enters edit mode for the selected row. It fills the fields from the list and loads the
    ''' stored photo. With no rows it disables edit and delete, and with rows but no selection it
    ''' does nothing.
    ''' </summary>
    Private Sub ubah_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ubah.Click
        If Me.ListView1.Items.Count = 0 Then
            hapus.Enabled = False
            ubah.Enabled = False
        Else
            If Not ListView1.SelectedItems.Count = 0 Then
                button = 2
                sales_twoinone_datafield()
                sales_twoinone_Active_False()
                ' The row's nomor comes from its Tag. pengecekan uses it, and simpan_Click later
                ' reads it again from the still-selected item.
                id = ListView1.SelectedItems(0).Tag
                ListView1.Enabled = False
                TextBox2.Focus()
                OpenFileDialog1.FileName = ""
                curFileName = ""
                ' curFileName was cleared just above, so saving without picking a new photo leaves
                ' the stored one untouched.
                tampil_foto(ListView1.SelectedItems(0).Text)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Deletes the selected row after a confirmation. A row whose code appears in entry_sales_order
    ''' is refused. The pager is recounted at the end whenever something was selected.
    ''' </summary>
    Private Sub hapus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hapus.Click
        Dim commandsql, pesan As String
        Dim pertanyaan As Integer
        Dim periksa As Boolean = True
        If ListView1.SelectedItems.Count = 0 Then
        Else
            If Me.ListView1.Items.Count <> 0 Then

                pertanyaan = MsgBox("Are you sure this record will be deleted?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Information")
                If pertanyaan = vbNo Then
                    Exit Sub
                Else

                    id = ListView1.SelectedItems(0).Tag

                    ' The link to orders is by code text, not nomor, so any order row with this
                    ' twoinone_code blocks the delete.
                    commandsql = "select count(*) from entry_sales_order where twoinone_code = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).Text) & "'"
                    If Val(execute_commandsql(commandsql, "count", "")) <> 0 Then
                        MsgBox("Record can not be removed, because record still in used", MsgBoxStyle.Information, "Information")
                    Else
                        ' The delete targets the row's nomor, which was taken from its Tag above.
                        commandsql = "delete from sales_twoinone where nomor = " & Int(id)
                        If execute_commandsql(commandsql, "delete", "") = "done" Then
                            ' The log reads the selected item before refreshall. The refresh
                            ' clears the list, and the item would no longer exist afterwards.
                            logging("delete data 2 in 1 [" + ListView1.SelectedItems(0).Text + "," + ListView1.SelectedItems(0).SubItems(1).Text + "]")
                            refreshall()
                            MsgBox("Done", MsgBoxStyle.Information, "Information")
                        Else
                            refreshall()
                            MsgBox("Record can not be removed", MsgBoxStyle.Information, "Information")
                        End If
                    End If


                End If
            Else
                hapus.Enabled = False
                ubah.Enabled = False
                MsgBox("Sorry,Record does not exist", MsgBoxStyle.Information, "Information")
            End If
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        End If
    End Sub
    Private Sub refresh1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refresh1.Click
        refreshall()
        autorisasi_user()
    End Sub
    ''' <summary>
    ''' Resets to the first page of the unfiltered list ordered by code, then reapplies permissions
    ''' and the pager. It returns False and skips those two steps when the select cannot connect.
    ''' </summary>
    Public Function refreshall()
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ' ListView1.Clear removes the columns as well as the rows, so DataGrid_datafield has to
        ' rebuild the columns before the select adds subitems.
        ListView1.Clear()
        DataGrid_datafield()
        commandsql_umum = "select * from sales_twoinone  order by kode_twoinone asc "
        If execute_commandsql(commandsql_umum + " limit " & limit_awal & "," & interval, "select", "") = "done" Then
        Else
            Return False
        End If
        autorisasi_user()
        commandsql_umumqount = "select count(*) from sales_twoinone  order by kode_twoinone asc"
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        Return True
    End Function
    ''' <summary>
    ''' Leaves add or edit mode without saving. It clears the fields, re-enables the list and
    ''' reloads the first page, which also resets any search.
    ''' </summary>
    Private Sub batal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles batal.Click

        button = 10
        sales_twoinone_text_kosong()
        sales_twoinone_Active_True()
        ListView1.Enabled = True
        refreshall()
    End Sub
    Private Sub keluar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles keluar.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Saves according to button: 1 inserts and 2 updates, each only after pengecekan sets
    ''' cek_valid. A failed check exits and leaves the form in edit mode. A successful save goes
    ''' back to browse mode with a fresh first page.
    ''' </summary>
    Private Sub simpan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles simpan.Click
        Dim commandsql, pesan As String
        pesan = ""
        Select Case button
            Case 1
                pengecekan()
                If cek_valid = True Then
                    commandsql = "insert into sales_twoinone (kode_twoinone, nama_twoinone, nik, tempat_lahir, tgl_lahir, alamat, provinsi, kabupaten, kecamatan, desa, no_tlp, status_perkawinan, keterangan, registration_date) values "
                    ' Dates go through toSQLDate using only the date part of each picker. Every
                    ' text value is escaped with MySqlHelper.EscapeString before it goes inside
                    ' quotes.
                    commandsql = commandsql + "('" & MySqlHelper.EscapeString(TextBox1.Text) & "', '" & MySqlHelper.EscapeString(TextBox2.Text) & "', '" & MySqlHelper.EscapeString(TextBox3.Text) & "', '" & MySqlHelper.EscapeString(TextBox4.Text) & "', '" & toSQLDate(DateTimePicker1.Value.Date) & "', '" & MySqlHelper.EscapeString(TextBox5.Text) & "', '" & MySqlHelper.EscapeString(ComboBox1.Text) &
                        "', '" & MySqlHelper.EscapeString(ComboBox2.Text) & "', '" & MySqlHelper.EscapeString(ComboBox3.Text) & "', '" & MySqlHelper.EscapeString(ComboBox4.Text) & "', '" & MySqlHelper.EscapeString(TextBox6.Text) & "', '" & MySqlHelper.EscapeString(ComboBox5.Text) & "', '" & MySqlHelper.EscapeString(TextBox7.Text) & "', '" & toSQLDate(DateTimePicker2.Value.Date) & "')"
                    execute_commandsql(commandsql, "insert", "")
                    ' The photo is saved after the insert, because simpan_foto finds the row by
                    ' its code and writes the bytes into that row.
                    simpan_foto(TextBox1.Text)
                    logging("add data 2 in 1 [" + TextBox1.Text + "," + TextBox2.Text + "]")
                Else
                    Exit Sub
                End If

            Case 2
                pengecekan()
                If cek_valid = True Then
                    ' Edit mode disabled the list, so the selected item is still the row that was
                    ' opened for editing.
                    id = ListView1.SelectedItems(0).Tag
                    commandsql = "update sales_twoinone set kode_twoinone = '" & MySqlHelper.EscapeString(TextBox1.Text) & "', nama_twoinone = '" & MySqlHelper.EscapeString(TextBox2.Text) & "', nik = '" & MySqlHelper.EscapeString(TextBox3.Text) & "', tempat_lahir = '" & MySqlHelper.EscapeString(TextBox4.Text) & "', tgl_lahir = '" & toSQLDate(DateTimePicker1.Value.Date) & "' , alamat = '" & MySqlHelper.EscapeString(TextBox5.Text) & "', provinsi = '" & MySqlHelper.EscapeString(ComboBox1.Text) & "', kabupaten = '" & MySqlHelper.EscapeString(ComboBox2.Text) & "', kecamatan = '" & MySqlHelper.EscapeString(ComboBox3.Text) & "', desa = '" & MySqlHelper.EscapeString(ComboBox4.Text) +
                        "', no_tlp= '" & MySqlHelper.EscapeString(TextBox6.Text) + "', status_perkawinan = '" & MySqlHelper.EscapeString(ComboBox5.Text) + "', keterangan= '" & MySqlHelper.EscapeString(TextBox7.Text) + "', registration_date = '" & toSQLDate(DateTimePicker2.Value.Date) & "' where nomor = " & Int(id)
                    execute_commandsql(commandsql, "update", "")
                    ' The photo lookup uses the code from TextBox1, which the UPDATE above has
                    ' already stored, so the row is found under its new code.
                    simpan_foto(TextBox1.Text)
                    ' The list has not been refreshed yet, so the selected item still shows the
                    ' code and name from before the edit. The log pairs them with the new values.
                    logging("edit data 2 in 1 [" + TextBox1.Text + "," + TextBox2.Text + "] and Old data [" + ListView1.SelectedItems(0).Text + "," + ListView1.SelectedItems(0).SubItems(1).Text + "]")
                Else
                    Exit Sub
                End If
        End Select

        ' Runs for both cases. button is reset to 10 last, after refreshall.
        sales_twoinone_text_kosong()
        sales_twoinone_Active_True()
        refreshall()
        ListView1.Enabled = True
        button = 10

    End Sub
    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        If (jumlah_record - interval > 0) Then
            ' The second LIMIT number is a row count, not an end position, so passing
            ' jumlah_record still returns only the rows after limit_awal. With 250 records
            ' limit_awal becomes 249 - 49 = 200, and the page shows rows 201 to 250.
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        ' The last page's end is the total count, so the pager's third branch recognises the last
        ' page and turns next and last off.
        limit_akhir = jumlah_record
        execute_commandsql(commandsql_umum + " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Moves one page back. For example, limit_awal 200 becomes 100 and limit_akhir 200, while a
    ''' smaller offset is clamped to the first page.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        If (limit_awal - interval >= 0) Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        execute_commandsql(commandsql_umum + " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Moves one page forward. With 250 rows, limit_akhir 100 becomes 200 with offset 100. From
    ''' there 300 exceeds 250, so limit_akhir becomes 250 and the offset 200.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        If (limit_akhir + interval <= jumlah_record) Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        execute_commandsql(commandsql_umum + " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    ''' <summary>
    ''' Searches by the field chosen in ComboBox14 with a contains-style LIKE and shows the first
    ''' page. Both saved queries are replaced so paging stays within the results. The form's
    ''' permissions are reapplied at the end.
    ''' </summary>
    Private Sub cari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cari.Click
        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()
        limit_awal = 0
        limit_akhir = interval
        Select Case ComboBox14.Text
            Case "2 in 1 code"

                ' The search text is escaped for the quoted literal, but % and _ in it still act
                ' as LIKE wildcards.
                commandsql_umum = "select * from sales_twoinone where kode_twoinone like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by kode_twoinone asc "
                If execute_commandsql(commandsql_umum + " limit " & limit_awal & "," & interval, "select", "") = "done" Then
                End If
                commandsql_umumqount = "select count(*) from sales_twoinone where kode_twoinone like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by kode_twoinone asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Case "2 in 1 name"

                commandsql_umum = "select * from sales_twoinone where nama_twoinone like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by nama_twoinone asc "
                If execute_commandsql(commandsql_umum + " limit " & limit_awal & "," & interval, "select", "") = "done" Then
                End If
                commandsql_umumqount = "select count(*) from sales_twoinone where nama_twoinone like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by nama_twoinone asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            ' Any other ComboBox14 text leaves the list empty under fresh headers and keeps the
            ' previous saved queries for paging.
            Case Else
        End Select
        autorisasi_user()
    End Sub
    ''' <summary>
    ''' Runs the same search as cari_Click and then opens the print form. The filter is handed over
    ''' through form_cetak.Tag.
    ''' </summary>
    Private Sub cetak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cetak.Click
        Dim commandsql, filterCmd As String
        filterCmd = ""
        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()
        limit_awal = 0
        limit_akhir = interval
        Select Case ComboBox14.Text
            Case "2 in 1 code"

                commandsql_umum = "select * from sales_twoinone where kode_twoinone like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by kode_twoinone asc "
                If execute_commandsql(commandsql_umum + " limit " & limit_awal & "," & interval, "select", "") = "done" Then
                    ' The filter is built only when the select succeeds. It uses the report's
                    ' {table.field} syntax with * wildcards, so it matches the same contains-style
                    ' search as the SQL LIKE.
                    filterCmd = "{sales_twoinone.kode_twoinone} like '*" & TextBox33.Text & "*'"
                End If
                commandsql_umumqount = "select count(*) from sales_twoinone where kode_twoinone like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by kode_twoinone asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Case "2 in 1 name"

                commandsql_umum = "select * from sales_twoinone where nama_twoinone like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by kode_twoinone asc "
                If execute_commandsql(commandsql_umum + " limit " & limit_awal & "," & interval, "select", "") = "done" Then
                    filterCmd = "{sales_twoinone.nama_twoinone} like '*" & TextBox33.Text & "*'"
                End If
                commandsql_umumqount = "select count(*) from sales_twoinone where nama_twoinone like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' order by kode_twoinone asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Case Else


        End Select
        autorisasi_user()
        ' Four pipe-separated fields: title, report path under App_Path, filter and "1". An empty
        ' filter field is passed when no search case matched or the select failed.
        form_cetak.Tag = "Print Of PD|" & App_Path() & "sales_twoinone_new_cetak.rpt|" & filterCmd & "|1"
        form_cetak.ShowDialog()
    End Sub
    ''' <summary>
    ''' Shows the search panel and hides its own button until Button1 closes the panel.
    ''' </summary>
    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        Panel3.Visible = True
        ButtonX1.Visible = False
    End Sub
    ''' <summary>
    ''' Closes the search panel and clears the search text. The list keeps showing the last results
    ''' until the next refresh.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Panel3.Visible = False
        ButtonX1.Visible = True
        TextBox33.Text = ""
    End Sub
    ''' <summary>
    ''' Recomputes the column widths from the new list width. The headers are recreated, so any sort
    ''' marker disappears.
    ''' </summary>
    Private Sub master_provinsi_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub
    ''' <summary>
    ''' Sorts the visible page by the clicked column once and toggles the direction on repeated
    ''' clicks. The direction is kept as a "&gt; " or "&lt; " prefix on the header text.
    ''' </summary>
    Private Sub ListView1_ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick

        Dim clickedCol As ColumnHeader = Me.ListView1.Columns(e.Column)
        Dim arah_urut As SortOrder
        If m_SortingColumn Is Nothing Then
            ' New ColumnHeader is selected to sort by. Sort it in ascending order.
            arah_urut = SortOrder.Ascending
        Else
            ' See if this is the same ColumnHeader currently being sorted.
            ' If it is, reverse the sort order; otherwise, sort in ascending order.
            If clickedCol.Equals(m_SortingColumn) Then
                ' The prefix shows the current direction. A column that now reads "> Status" is
                ' sorted descending on the next click, and one that reads "< Status" goes back to
                ' ascending.
                If m_SortingColumn.Text.StartsWith("> ") Then
                    arah_urut = SortOrder.Descending
                Else
                    arah_urut = SortOrder.Ascending
                End If
            Else
                arah_urut = SortOrder.Ascending
            End If

            ' Remove the old sort indicator.
            m_SortingColumn.Text = _
                m_SortingColumn.Text.Substring(2)
        End If

        ' Display the new sort order.
        m_SortingColumn = clickedCol
        If arah_urut = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        ' Create a comparer.
        Me.ListView1.ListViewItemSorter = New _
            ListViewComparer(e.Column, arah_urut)

        ' Sort.
        Me.ListView1.Sort()
        ' Sorted once: a sorter left on the list would re-sort the rows the next query adds, and their
        ' Tags are set by position.
        ListView1.ListViewItemSorter = Nothing
        ' Sorting moves the rows but keeps their old backgrounds, so the bands are recomputed by
        ' new position.
        Me.ListView1.BackColor = Color.White
        Dim i As Integer
        For i = 0 To Me.ListView1.Items.Count - 1
            If i Mod 2 = 0 Then
                ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items(i).BackColor = Color.White
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Enter (Chr(13)) runs the search. A typed apostrophe beeps and is discarded by setting
    ''' KeyChar to Chr(0).
    ''' </summary>
    Private Sub TextBox33_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        If e.KeyChar = Chr(13) Then
            cari_Click(Nothing, Nothing)
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Enter moves focus along the entry order: code, name, NIK, birthplace, birth date, address,
    ''' province, kabupaten, kecamatan, desa, phone, status, note and finally the save button.
    ''' Apostrophes are swallowed as in the search box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = Chr(13) Then
            TextBox2.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub TextBox2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = Chr(13) Then
            TextBox3.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' A province change clears and reloads the three lower levels. Each lookup filters on the
    ''' codes held in the combo Tags, which the lookup buttons set, and not on the displayed text.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ComboBox2.Text = ""
        ComboBox2.Items.Clear()
        ' The count call leaves conn closed, and conn is opened again below for the reader. "" &
        ' Tag turns a Nothing Tag into an empty string before escaping.
        If Not execute_commandsql("select count(*) from master_kabupaten where kode_provinsi = '" & MySqlHelper.EscapeString("" & ComboBox1.Tag) & "'", "count", "") = 0 Then
            conn.Open()
            Dim commandsql As String
            commandsql = "select *from master_kabupaten where kode_provinsi = '" & MySqlHelper.EscapeString("" & ComboBox1.Tag) & "' order by nama_kabupaten asc"
            Dim command As New MySqlCommand(commandsql, conn)
            Dim datareader As MySqlDataReader
            datareader = command.ExecuteReader
            While datareader.Read
                ComboBox2.Items.Add(datareader.GetString("nama_kabupaten"))
            End While
            ' The kabupaten code is reset to "0", so the kecamatan and desa queries below use that
            ' code until a kabupaten is chosen through its lookup.
            ComboBox2.Tag = "0"
            datareader.Close()
            command.Dispose()
        End If
        ' The kecamatan and desa lists are cleared even when their count is zero, so no entries
        ' from the previous province remain.
        ComboBox3.Items.Clear()
        ComboBox3.Text = ""
        If Not execute_commandsql("select count(*) from master_kecamatan where kode_provinsi = '" & MySqlHelper.EscapeString("" & ComboBox1.Tag) & "' and kode_kabupaten = '" & MySqlHelper.EscapeString("" & ComboBox2.Tag) & "'", "count", "") = 0 Then
            conn.Open()
            Dim commandsql As String
            commandsql = "select *from master_kecamatan where kode_provinsi = '" & MySqlHelper.EscapeString("" & ComboBox1.Tag) & "' and kode_kabupaten = '" & MySqlHelper.EscapeString("" & ComboBox2.Tag) & "' order by nama_kecamatan asc"
            Dim command As New MySqlCommand(commandsql, conn)
            Dim datareader As MySqlDataReader
            datareader = command.ExecuteReader
            While datareader.Read
                ComboBox3.Items.Add(datareader.GetString("nama_kecamatan"))
            End While
            datareader.Close()
            command.Dispose()
        End If
        ComboBox4.Items.Clear()
        ComboBox4.Text = ""
        If Not execute_commandsql("select count(*) from master_desa where kode_provinsi = '" & MySqlHelper.EscapeString("" & ComboBox1.Tag) & "' and kode_kabupaten = '" & MySqlHelper.EscapeString("" & ComboBox2.Tag) & "' and kode_kecamatan = '" & MySqlHelper.EscapeString("" & ComboBox3.Tag) & "'", "count", "") = 0 Then
            conn.Open()
            Dim commandsql As String
            commandsql = "select *from master_desa where kode_provinsi = '" & MySqlHelper.EscapeString("" & ComboBox1.Tag) & "' and kode_kabupaten = '" & MySqlHelper.EscapeString("" & ComboBox2.Tag) & "' and kode_kecamatan = '" & MySqlHelper.EscapeString("" & ComboBox3.Tag) & "' order by nama_desa asc"
            Dim command As New MySqlCommand(commandsql, conn)
            Dim datareader As MySqlDataReader
            datareader = command.ExecuteReader
            While datareader.Read
                ComboBox4.Items.Add(datareader.GetString("nama_desa"))
            End While
            datareader.Close()
            command.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' A kabupaten change reloads the kecamatan and desa lists from the province and kabupaten
    ''' codes in the Tags, in the same count-then-read pattern.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        ComboBox3.Items.Clear()
        ComboBox3.Text = ""
        If Not execute_commandsql("select count(*) from master_kecamatan where kode_provinsi = '" & MySqlHelper.EscapeString("" & ComboBox1.Tag) & "' and kode_kabupaten = '" & MySqlHelper.EscapeString("" & ComboBox2.Tag) & "'", "count", "") = 0 Then
            conn.Open()
            Dim commandsql As String
            commandsql = "select *from master_kecamatan where kode_provinsi = '" & MySqlHelper.EscapeString("" & ComboBox1.Tag) & "' and kode_kabupaten = '" & MySqlHelper.EscapeString("" & ComboBox2.Tag) & "' order by nama_kecamatan asc"
            Dim command As New MySqlCommand(commandsql, conn)
            Dim datareader As MySqlDataReader
            datareader = command.ExecuteReader
            While datareader.Read
                ComboBox3.Items.Add(datareader.GetString("nama_kecamatan"))
            End While
            datareader.Close()
            command.Dispose()
        End If
        ComboBox4.Items.Clear()
        ComboBox4.Text = ""
        If Not execute_commandsql("select count(*) from master_desa where kode_provinsi = '" & MySqlHelper.EscapeString("" & ComboBox1.Tag) & "' and kode_kabupaten = '" & MySqlHelper.EscapeString("" & ComboBox2.Tag) & "' and kode_kecamatan = '" & MySqlHelper.EscapeString("" & ComboBox3.Tag) & "'", "count", "") = 0 Then
            conn.Open()
            Dim commandsql As String
            commandsql = "select *from master_desa where kode_provinsi = '" & MySqlHelper.EscapeString("" & ComboBox1.Tag) & "' and kode_kabupaten = '" & MySqlHelper.EscapeString("" & ComboBox2.Tag) & "' and kode_kecamatan = '" & MySqlHelper.EscapeString("" & ComboBox3.Tag) & "' order by nama_desa asc"
            Dim command As New MySqlCommand(commandsql, conn)
            Dim datareader As MySqlDataReader
            datareader = command.ExecuteReader
            While datareader.Read
                ComboBox4.Items.Add(datareader.GetString("nama_desa"))
            End While
            datareader.Close()
            command.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' A kecamatan change reloads only the desa list, filtered by all three parent codes.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        ComboBox4.Items.Clear()
        ComboBox4.Text = ""
        If Not execute_commandsql("select count(*) from master_desa where kode_provinsi = '" & MySqlHelper.EscapeString("" & ComboBox1.Tag) & "' and kode_kabupaten = '" & MySqlHelper.EscapeString("" & ComboBox2.Tag) & "' and kode_kecamatan = '" & MySqlHelper.EscapeString("" & ComboBox3.Tag) & "'", "count", "") = 0 Then
            conn.Open()
            Dim commandsql As String
            commandsql = "select *from master_desa where kode_provinsi = '" & MySqlHelper.EscapeString("" & ComboBox1.Tag) & "' and kode_kabupaten = '" & MySqlHelper.EscapeString("" & ComboBox2.Tag) & "' and kode_kecamatan = '" & MySqlHelper.EscapeString("" & ComboBox3.Tag) & "' order by nama_desa asc"
            Dim command As New MySqlCommand(commandsql, conn)
            Dim datareader As MySqlDataReader
            datareader = command.ExecuteReader
            While datareader.Read
                ComboBox4.Items.Add(datareader.GetString("nama_desa"))
            End While
            datareader.Close()
            command.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Opens a modal list_data dialog with all provinces. After it closes, the chosen province's
    ''' name goes to ComboBox1 and its code to ComboBox1.Tag, which the lower lookups filter on.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        conn.Close()
        Dim daftar As New list_data
        daftar.Text = "Master Province"
        daftar.Label155.Text = "List Of Data"
        daftar.ListView1.Columns.Clear()
        daftar.ListView1.View = View.Details
        daftar.ListView1.GridLines = True
        daftar.ListView1.Scrollable = True
        daftar.ListView1.FullRowSelect = True
        daftar.ListView1.Columns.Add("Province Code", pengaturan1(25), HorizontalAlignment.Left)
        daftar.ListView1.Columns.Add("Province Name", pengaturan1(75), HorizontalAlignment.Left)
        daftar.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        daftar.ListView1.Items.Clear()
        ' The Tag repeats the column percentages, 25 and 75, as pipe-separated text.
        daftar.ListView1.Tag = "25|75"
        conn.Open()
        Dim commandsql As String
        commandsql = "select *from master_provinsi "
        Dim command As New MySqlCommand(commandsql, conn)
        Dim datareader As MySqlDataReader
        datareader = command.ExecuteReader
        Dim a As Integer = 0
        While datareader.Read
            item = daftar.ListView1.Items.Add(datareader.GetString("kode_provinsi"))
            item.SubItems.Add(datareader.GetString("nama_provinsi"))
            ' The item's Tag is set to the first column and then replaced by the nomor on the next
            ' line.
            item.Tag = datareader.GetString(0)
            daftar.ListView1.Items(a).Tag = datareader.GetString("nomor")
            If a Mod 2 = 0 Then
                daftar.ListView1.Items(a).BackColor = Color.FromArgb(223, 237, 254)
            Else
                daftar.ListView1.Items(a).BackColor = Color.White
            End If
            a = a + 1
        End While
        datareader.Close()
        command.Dispose()
        ' The first row is preselected so the dialog opens with a current item.
        If Not daftar.ListView1.Items.Count = 0 Then
            daftar.ListView1.Items(0).Selected = True
        End If
        daftar.ShowDialog()
        ' An empty value means nothing was chosen, and ComboBox1 keeps its text and code.
        ' Otherwise fields 0 and 1 of value are taken as code and name.
        If Not daftar.value = "" Then
            ComboBox1.Text = Split(daftar.value, "|")(1)
            ComboBox1.Tag = Split(daftar.value, "|")(0)
        End If
    End Sub
    ''' <summary>
    ''' Lists the kabupaten of the province in ComboBox1.Tag. The province name is filled per row
    ''' from field 1 of province_detail1, which costs one extra lookup for each row.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        conn.Close()
        Dim daftar As New list_data
        daftar.Text = "Master Kabupaten"
        daftar.Label155.Text = "List Of Data"
        daftar.ListView1.Columns.Clear()
        daftar.ListView1.View = View.Details
        daftar.ListView1.GridLines = True
        daftar.ListView1.Scrollable = True
        daftar.ListView1.FullRowSelect = True
        daftar.ListView1.Columns.Add("Province Code", pengaturan1(15), HorizontalAlignment.Left)
        daftar.ListView1.Columns.Add("Province Name", pengaturan1(35), HorizontalAlignment.Left)
        daftar.ListView1.Columns.Add("Kabupaten Code", pengaturan1(15), HorizontalAlignment.Left)
        daftar.ListView1.Columns.Add("Kabupaten Name", pengaturan1(35), HorizontalAlignment.Left)
        daftar.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        daftar.ListView1.Items.Clear()
        daftar.ListView1.Tag = "15|35|15|35"
        conn.Open()
        Dim commandsql As String
        commandsql = "select *from master_kabupaten where kode_provinsi = '" & MySqlHelper.EscapeString("" & ComboBox1.Tag) & "'"
        Dim command As New MySqlCommand(commandsql, conn)
        Dim datareader As MySqlDataReader
        datareader = command.ExecuteReader
        Dim a As Integer = 0
        While datareader.Read
            item = daftar.ListView1.Items.Add(datareader.GetString("kode_provinsi"))
            item.SubItems.Add(Split(province_detail1(datareader.GetString("kode_provinsi")), "|")(1))
            item.SubItems.Add(datareader.GetString("kode_kabupaten"))
            item.SubItems.Add(datareader.GetString("nama_kabupaten"))
            item.Tag = datareader.GetString("nomor")
            daftar.ListView1.Items(a).Tag = datareader.GetString("nomor")
            If a Mod 2 = 0 Then
                daftar.ListView1.Items(a).BackColor = Color.FromArgb(223, 237, 254)
            Else
                daftar.ListView1.Items(a).BackColor = Color.White
            End If
            a = a + 1
        End While
        datareader.Close()
        command.Dispose()
        If Not daftar.ListView1.Items.Count = 0 Then
            daftar.ListView1.Items(0).Selected = True
        End If
        daftar.ShowDialog()
        ' Fields 2 and 3 of the returned value line up with the Kabupaten Code and Name columns.
        If Not daftar.value = "" Then
            ComboBox2.Text = Split(daftar.value, "|")(3)
            ComboBox2.Tag = Split(daftar.value, "|")(2)
        End If
    End Sub
    ''' <summary>
    ''' Lists the kecamatan for the province and kabupaten codes in the Tags. Each row resolves both
    ''' parent names through the detail lookups.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        conn.Close()
        Dim daftar As New list_data
        daftar.Text = "Master Kecamatan"
        daftar.Label155.Text = "List Of Data"
        daftar.ListView1.Columns.Clear()
        daftar.ListView1.View = View.Details
        daftar.ListView1.GridLines = True
        daftar.ListView1.Scrollable = True
        daftar.ListView1.FullRowSelect = True
        daftar.ListView1.Columns.Add("Province Code", pengaturan1(15), HorizontalAlignment.Left)
        daftar.ListView1.Columns.Add("Province Name", pengaturan1(20), HorizontalAlignment.Left)
        daftar.ListView1.Columns.Add("Kabupaten Code", pengaturan1(15), HorizontalAlignment.Left)
        daftar.ListView1.Columns.Add("Kabupaten Name", pengaturan1(20), HorizontalAlignment.Left)
        daftar.ListView1.Columns.Add("Kecamatan Code", pengaturan1(15), HorizontalAlignment.Left)
        daftar.ListView1.Columns.Add("Kecamatan Name", pengaturan1(15), HorizontalAlignment.Left)
        daftar.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        daftar.ListView1.Items.Clear()
        daftar.ListView1.Tag = "15|20|15|20|15|20"
        conn.Open()
        Dim commandsql As String
        commandsql = "select *from master_kecamatan where kode_provinsi = '" & MySqlHelper.EscapeString("" & ComboBox1.Tag) & "' and kode_kabupaten = '" & MySqlHelper.EscapeString("" & ComboBox2.Tag) & "'"
        Dim command As New MySqlCommand(commandsql, conn)
        Dim datareader As MySqlDataReader
        datareader = command.ExecuteReader
        Dim a As Integer = 0
        While datareader.Read
            item = daftar.ListView1.Items.Add(datareader.GetString("kode_provinsi"))
            item.SubItems.Add(Split(province_detail1(datareader.GetString("kode_provinsi")), "|")(1))
            item.SubItems.Add(datareader.GetString("kode_kabupaten"))
            item.SubItems.Add(Split(kabupaten_detail1(datareader.GetString("kode_provinsi"), datareader.GetString("kode_kabupaten")), "|")(1))
            item.SubItems.Add(datareader.GetString("kode_kecamatan"))
            item.SubItems.Add(datareader.GetString("nama_kecamatan"))
            daftar.ListView1.Items(a).Tag = datareader.GetString("nomor")

            If a Mod 2 = 0 Then
                daftar.ListView1.Items(a).BackColor = Color.FromArgb(223, 237, 254)
            Else
                daftar.ListView1.Items(a).BackColor = Color.White
            End If
            a = a + 1
        End While
        datareader.Close()
        command.Dispose()
        If Not daftar.ListView1.Items.Count = 0 Then
            daftar.ListView1.Items(0).Selected = True
        End If
        daftar.ShowDialog()
        ' Fields 4 and 5 of the returned value are taken as the kecamatan code and name.
        If Not daftar.value = "" Then
            ComboBox3.Text = Split(daftar.value, "|")(5)
            ComboBox3.Tag = Split(daftar.value, "|")(4)
        End If
    End Sub
    ''' <summary>
    ''' Lists the desa under all three parent codes and resolves the three parent names for each
    ''' row. The chosen desa's name and code go to ComboBox4.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        conn.Close()
        Dim daftar As New list_data
        daftar.Text = "Master Desa"
        daftar.Label155.Text = "List Of Data"
        daftar.ListView1.Columns.Clear()
        daftar.ListView1.View = View.Details
        daftar.ListView1.GridLines = True
        daftar.ListView1.Scrollable = True
        daftar.ListView1.FullRowSelect = True
        daftar.ListView1.Columns.Add("Province Code", pengaturan1(10), HorizontalAlignment.Left)
        daftar.ListView1.Columns.Add("Province Name", pengaturan1(15), HorizontalAlignment.Left)
        daftar.ListView1.Columns.Add("Kabupaten Code", pengaturan1(10), HorizontalAlignment.Left)
        daftar.ListView1.Columns.Add("Kabupaten Name", pengaturan1(15), HorizontalAlignment.Left)
        daftar.ListView1.Columns.Add("Kecamatan Code", pengaturan1(10), HorizontalAlignment.Left)
        daftar.ListView1.Columns.Add("Kecamatan Name", pengaturan1(15), HorizontalAlignment.Left)
        daftar.ListView1.Columns.Add("Desa Code", pengaturan1(10), HorizontalAlignment.Left)
        daftar.ListView1.Columns.Add("Desa Name", pengaturan1(15), HorizontalAlignment.Left)
        daftar.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        daftar.ListView1.Items.Clear()
        daftar.ListView1.Tag = "10|15|10|15|10|15|10|15"
        conn.Open()
        Dim commandsql As String
        commandsql = "select *from master_desa where kode_provinsi = '" & MySqlHelper.EscapeString("" & ComboBox1.Tag) & "' and kode_kabupaten = '" & MySqlHelper.EscapeString("" & ComboBox2.Tag) & "' and kode_kecamatan = '" & MySqlHelper.EscapeString("" & ComboBox3.Tag) & "'"
        Dim command As New MySqlCommand(commandsql, conn)
        Dim datareader As MySqlDataReader
        datareader = command.ExecuteReader
        Dim a As Integer = 0
        While datareader.Read
            item = daftar.ListView1.Items.Add(datareader.GetString("kode_provinsi"))
            item.SubItems.Add(Split(province_detail1(datareader.GetString("kode_provinsi")), "|")(1))
            item.SubItems.Add(datareader.GetString("kode_kabupaten"))
            item.SubItems.Add(Split(kabupaten_detail1(datareader.GetString("kode_provinsi"), datareader.GetString("kode_kabupaten")), "|")(1))
            item.SubItems.Add(datareader.GetString("kode_kecamatan"))
            item.SubItems.Add(Split(kecamatan_detail1(datareader.GetString("kode_provinsi"), datareader.GetString("kode_kabupaten"), datareader.GetString("kode_kecamatan")), "|")(1))
            item.SubItems.Add(datareader.GetString("kode_desa"))
            item.SubItems.Add(datareader.GetString("nama_desa"))
            daftar.ListView1.Items(a).Tag = datareader.GetString("nomor")

            If a Mod 2 = 0 Then
                daftar.ListView1.Items(a).BackColor = Color.FromArgb(223, 237, 254)
            Else
                daftar.ListView1.Items(a).BackColor = Color.White
            End If
            a = a + 1
        End While
        datareader.Close()
        command.Dispose()
        If Not daftar.ListView1.Items.Count = 0 Then
            daftar.ListView1.Items(0).Selected = True
        End If
        daftar.ShowDialog()
        ' Fields 6 and 7 of the returned value are taken as the desa code and name.
        If Not daftar.value = "" Then
            ComboBox4.Text = Split(daftar.value, "|")(7)
            ComboBox4.Tag = Split(daftar.value, "|")(6)
        End If
    End Sub
    ''' <summary>
    ''' A typed question mark (Chr(63)) opens the province lookup and is discarded. Enter moves on
    ''' to the kabupaten box.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        If e.KeyChar = Chr(63) Then
            Button2_Click(Nothing, Nothing)
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox2.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Like pengaturan, but measured against the width of list_data's default instance, not the
    ''' dialog being built. For example, a width of 600 with persen 25 gives 150.
    ''' </summary>
    Public Function pengaturan1(ByVal persen As Integer) As Integer
        pengaturan1 = Int(list_data.ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' A question mark opens the kabupaten lookup, and Enter moves to the kecamatan box.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        If e.KeyChar = Chr(63) Then
            Button3_Click(Nothing, Nothing)
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox3.Focus()
        End If
    End Sub
    ''' <summary>
    ''' A question mark opens the kecamatan lookup, and Enter moves to the desa box.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        If e.KeyChar = Chr(63) Then
            Button4_Click(Nothing, Nothing)
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox4.Focus()
        End If
    End Sub
    ''' <summary>
    ''' A question mark opens the desa lookup, and Enter moves to the phone box.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        If e.KeyChar = Chr(63) Then
            Button5_Click(Nothing, Nothing)
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            TextBox6.Focus()
        End If
    End Sub
    ''' <summary>
    ''' NIK to birthplace on Enter. Apostrophes are discarded with a beep.
    ''' </summary>
    Private Sub TextBox3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If e.KeyChar = Chr(13) Then
            TextBox4.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Birthplace to the birth date picker on Enter.
    ''' </summary>
    Private Sub TextBox4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        If e.KeyChar = Chr(13) Then
            DateTimePicker1.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Address to the province box on Enter.
    ''' </summary>
    Private Sub TextBox5_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        If e.KeyChar = Chr(13) Then
            ComboBox1.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Phone to the status box on Enter.
    ''' </summary>
    Private Sub TextBox6_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        If e.KeyChar = Chr(13) Then
            ComboBox5.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Status to the note box on Enter. Apostrophes are discarded here too.
    ''' </summary>
    Private Sub ComboBox5_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox5.KeyPress
        If e.KeyChar = Chr(13) Then
            TextBox7.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' The note box hands focus to the save button, so a further Enter can trigger the save.
    ''' </summary>
    Private Sub TextBox7_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        If e.KeyChar = Chr(13) Then
            simpan.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' The birth date picker passes focus to the address box.
    ''' </summary>
    Private Sub DateTimePicker1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        If e.KeyChar = Chr(13) Then
            TextBox5.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Lets the user pick an image, shows it stretched in PictureBox1 and remembers its path for
    ''' simpan_foto. Cancelling clears the path, so no photo is saved.
    ''' </summary>
    Private Sub ambil_foto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ambil_foto.Click
        Dim fs As New Scripting.FileSystemObject
        ' Any load error jumps to errHandle, and curFileName keeps its previous value.
        On Error GoTo errHandle

        With OpenFileDialog1
            .CheckFileExists = True
            .ShowReadOnly = False
            .Filter = "All Files|*.*|Bitmap Files (*)|*.bmp;*.gif;*.jpg"
            ' FilterIndex is 1-based, so 2 preselects the bitmap and picture filter, not "All
            ' Files".
            .FilterIndex = 2
            If (.ShowDialog = Windows.Forms.DialogResult.OK) Then
                PictureBox1.Load(.FileName)
                PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
                curFileName = OpenFileDialog1.FileName
            Else
                curFileName = ""
            End If
        End With
        Exit Sub
errHandle:
        ' Error 481 gets the wrong-format message. Every other error adds the file-size hint.
        If Err.Number = 481 Then
            MsgBox("Maaf Format foto tidak sesuai", vbInformation, "Konfirmasi Data")
        Else
            MsgBox("Maaf Format foto tidak sesuai atau file terlalu besar", vbInformation, "Konfirmasi Data")
        End If
    End Sub
    ''' <summary>
    ''' Writes the picked image file into the file_foto column of the row with this code. In add
    ''' mode with no file it returns at once. In edit mode with no file it opens and closes conn and
    ''' leaves the stored photo unchanged.
    ''' </summary>
    Public Function simpan_foto(ByVal kode_twoinone As String)
        ' This early exit comes before conn.Open, so an insert without a photo never touches the
        ' connection.
        If curFileName = "" Or curFileName Is Nothing Then
            If button = 1 Then
                Exit Function
            End If
        End If
        conn.Open()
        ' For any other mode with no file, the GoTo skips to closing the connection.
        If (curFileName = "" Or curFileName Is Nothing) And button = 2 Then
            conn.Close()
            Exit Function
        ElseIf curFileName = "" Or curFileName Is Nothing Then
            GoTo proses
        End If
        Dim adapter As MySqlDataAdapter = New MySqlDataAdapter _
        ("Select * from sales_twoinone where kode_twoinone = '" + MySqlHelper.EscapeString(kode_twoinone) + "'", conn)
        Dim cbr As MySqlCommandBuilder = New MySqlCommandBuilder(adapter)

        Dim ds As DataSet = New DataSet
        ' AddWithKey loads the table's key into the schema. The command builder needs that key to
        ' build the UPDATE that adapter.Update sends.
        adapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
        Dim tmpStream As FileStream = New FileStream( _
        curFileName, FileMode.OpenOrCreate, FileAccess.Read)
        ' VB array bounds are inclusive, so the upper bound is the file length minus one, and
        ' tampil_foto writes back UBound + 1 bytes.
        Dim imgbytes(tmpStream.Length - 1) As Byte
        ' The whole file is read in one call into an array sized to its length.
        tmpStream.Read(imgbytes, 0, tmpStream.Length)
        tmpStream.Close()
        adapter.Fill(ds, "MyImages")
        Dim row As DataRow = Nothing
        ' Row 0 is the row found by code, so the record must already be saved under this code
        ' before the call, or Rows(0) has nothing to return.
        row = ds.Tables("MyImages").Rows(0)
        row.Item("file_foto") = imgbytes
        ds.Tables("MyImages").Rows(0).EndEdit()
        ' Only the changed column of this one row is written back, through the UPDATE generated by
        ' the command builder.
        adapter.Update(ds, "MyImages")
        tmpStream = Nothing
        cbr = Nothing
        ds = Nothing
        adapter = Nothing
' Both the normal path and the GoTo end here, so conn is closed on every path after it was opened.
proses:
        conn.Close()
    End Function
    ''' <summary>
    ''' Loads the stored photo of the row with this code into PictureBox1 by writing its bytes to a
    ''' temp file and loading that file. When no row matches or the connection fails, the picture is
    ''' cleared.
    ''' </summary>
    Private Sub tampil_foto(ByVal kode_twoinone As String)
        ' Any error, such as a row whose file_foto is empty and cannot become a byte array, jumps
        ' silently to the end.
        On Error GoTo proses
        ' This local variable hides the form field, so the count here does not change the paging
        ' total.
        Dim jumlah_record As Double
        jumlah_record = execute_commandsql("select count(*) from sales_twoinone where  kode_twoinone = '" & MySqlHelper.EscapeString(kode_twoinone) & "'  order by nomor asc", "count", "")
        ' execute_commandsql has already closed conn, so the code reconnects through
        ' konek_database before the adapter query.
        If Not jumlah_record = 0 Then
            conn.Close()
            If konek_database() = True Then
                PictureBox1.Image = Nothing
                conn.Open()
                Dim adapter As MySqlDataAdapter = New MySqlDataAdapter _
                      ("Select * From sales_twoinone where kode_twoinone = '" + MySqlHelper.EscapeString(kode_twoinone) + "'  order by nomor asc", conn)
                Dim cbr As MySqlCommandBuilder = New MySqlCommandBuilder(adapter)
                Dim ds As DataSet = New DataSet
                adapter.Fill(ds, "MyImages")
                ' The row index comes from PictureBox1.Tag.
                Dim row As DataRow = ds.Tables("MyImages").Rows(PictureBox1.Tag)
                Dim imgbytes As Byte() = CType(row.Item("file_foto"), Byte())
                Dim upper As Long
                upper = UBound(imgbytes) + 1
                ' The photo bytes are written to gambar.BMP in the temp folder, and PictureBox1
                ' loads that file in place of a stream.
                Dim tmpStream As FileStream = New FileStream(path_temp & "\gambar.BMP", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                tmpStream.Write(imgbytes, 0, upper)
                tmpStream.Close()
                tmpStream = Nothing
                cbr = Nothing
                ds = Nothing
                adapter = Nothing
                conn.Close()
                PictureBox1.Load(path_temp & "/gambar.BMP")
                PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
            Else
                PictureBox1.Image = Nothing
            End If
        Else
            PictureBox1.Image = Nothing
        End If
proses:
    End Sub

    ''' <summary>
    ''' Opens the detail form for the selected row, passing its code through the form's Tag. Nothing
    ''' happens without a selection.
    ''' </summary>
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        If Not Me.ListView1.Items.Count = 0 Then
            If Not ListView1.SelectedItems.Count = 0 Then
                sales_twoinone_new_detail.Tag = ListView1.SelectedItems(0).Text
                sales_twoinone_new_detail.ShowDialog()
            End If
        End If
    End Sub
    ''' <summary>
    ''' A double-click on a row opens the same detail form as ToolStripButton2, with the row's code
    ''' in Tag.
    ''' </summary>
    Private Sub ListView1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListView1.MouseDoubleClick
        If Not Me.ListView1.Items.Count = 0 Then
            If Not ListView1.SelectedItems.Count = 0 Then
                sales_twoinone_new_detail.Tag = ListView1.SelectedItems(0).Text
                sales_twoinone_new_detail.ShowDialog()
            End If
        End If
    End Sub
End Class
