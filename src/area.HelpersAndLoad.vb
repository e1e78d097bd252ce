' Lists area records from a MySQL database and lets the user add or edit them; each area is an
' area code plus province, kabupaten, kecamatan and desa codes and a price list number.
' execute_commandsql is the single path to the database. It reconnects and runs the given SQL,
' then fills ListView1, returns a count, or updates the pager label and the
' first/previous/next/last buttons, depending on its mode. The load handler builds the list
' columns, fetches the first page and sets browse mode through area_Active_True, while
' tambah_Click and ubah_Click switch to edit mode through area_Active_False, which refills the
' cascading combo boxes. Shared fields such as button, id, limit_awal, limit_akhir and
' commandsql_umum carry state between these handlers, and every ListView1 subitem index used here
' follows the column order set in DataGrid_datafield.
Imports MySql.Data.MySqlClient
Partial Public Class area
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads four "|"-separated flags from the main menu item's Tag in the order add, edit, delete,
    ''' print; "0" disables the matching button and any other value enables it. For example a Tag of
    ''' "1|0|1|1" leaves only ubah disabled. The Tag must hold at least four fields or the indexing
    ''' throws.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem42.Tag, "|")(0) = "0" Then
            tambah.Enabled = False
        Else
            tambah.Enabled = True
        End If

        If Split(Menu_Utama.ButtonItem42.Tag, "|")(1) = "0" Then
            ubah.Enabled = False
        Else
            ubah.Enabled = True
        End If


        If Split(Menu_Utama.ButtonItem42.Tag, "|")(2) = "0" Then
            hapus.Enabled = False
        Else
            hapus.Enabled = True
        End If

        If Split(Menu_Utama.ButtonItem42.Tag, "|")(3) = "0" Then
            cetak.Enabled = False
        Else
            cetak.Enabled = True
        End If

        Return True
    End Function
    ''' <summary>
    ''' Puts the form in browse mode: the edit panel is hidden, search, refresh and exit come back,
    ''' and save and cancel go off. It does not set tambah, ubah, hapus or cetak, which is why
    ''' area_Load follows it with autorisasi_user.
    ''' </summary>
    Public Function area_Active_True() As Boolean
       
        TextBox1.ReadOnly = True

        batal.Enabled = False
        simpan.Enabled = False
        Cari.Enabled = True
        TextBox33.Enabled = True
        refresh1.Enabled = True

        ToolStrip3.Enabled = True
        Panel1.Visible = False
        ButtonX1.Enabled = True
        keluar.Enabled = True

    End Function
    ''' <summary>
    ''' Puts the form in edit mode and fills the five combo boxes from the master tables. Each lower
    ''' level is queried with the codes held in the Tag of the level above, so the steps must run
    ''' province, kabupaten, kecamatan, desa in that order. area_text_kosong clears only Text, so in
    ''' add mode the lower lists are filtered by whatever codes the Tags still hold.
    ''' </summary>
    Public Function area_Active_False() As Boolean
        ' button = 2 means an existing row is being edited: the location combos and their side
        ' buttons are locked, while any other value leaves them editable.
        If button = 2 Then
            ComboBox1.Enabled = False
            ComboBox2.Enabled = False
            ComboBox3.Enabled = False
            ComboBox4.Enabled = False

            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
            Button5.Enabled = False

        Else
            ComboBox1.Enabled = True
            ComboBox2.Enabled = True
            ComboBox3.Enabled = True
            ComboBox4.Enabled = True

            Button2.Enabled = True
            Button3.Enabled = True
            Button4.Enabled = True
            Button5.Enabled = True
        End If


        ComboBox1.Items.Clear()

        Dim cmd As MySqlCommand
        Dim cmdsql, sqlexe As String
        Dim myReader As MySqlDataReader

        sqlexe = "select count(*) from master_provinsi"
        ' Each level first asks for a count so the reader is opened only when rows exist; Val
        ' turns the count text into a number, and "fail" from a missing connection gives 0, so the
        ' list stays empty.
        If Val(execute_commandsql(sqlexe, "count", "")) <> 0 Then
            ' execute_commandsql closes conn when it finishes, so it is reopened here; the reader
            ' below is closed but conn stays open, and the next execute_commandsql call closes it
            ' before reconnecting.
            conn.Open()
            cmdsql = "select *from master_provinsi order by nama_provinsi asc"
            cmd = New MySqlCommand(cmdsql, conn)

            myReader = cmd.ExecuteReader
            While myReader.Read
                ComboBox1.Items.Add(myReader.GetString("nama_provinsi"))
            End While
            ' When editing, the selected row's values are copied in after the list is filled;
            ' subitems 2 and 1 are the province name and code.
            If button = 2 Then
                ComboBox1.Text = ListView1.SelectedItems(0).SubItems(2).Text
                ComboBox1.Tag = ListView1.SelectedItems(0).SubItems(1).Text
            End If
            myReader.Close()
            cmd.Dispose()
        Else
            ComboBox1.Items.Clear()
        End If


        ComboBox2.Items.Clear()

        ' sql_aman escapes the Tag because it is placed inside a quoted SQL literal.
        sqlexe = "select count(*) from master_kabupaten where kode_provinsi = '" & sql_aman(ComboBox1.Tag) & "'"
        If Val(execute_commandsql(sqlexe, "count", "")) <> 0 Then
            conn.Open()
            cmdsql = "select *from master_kabupaten where kode_provinsi = '" & sql_aman(ComboBox1.Tag) & "' order by nama_kabupaten asc"
            cmd = New MySqlCommand(cmdsql, conn)

            ComboBox2.Items.Clear()

            myReader = cmd.ExecuteReader
            While myReader.Read
                ComboBox2.Items.Add(myReader.GetString("nama_kabupaten"))
            End While
            If button = 2 Then
                ComboBox2.Text = ListView1.SelectedItems(0).SubItems(4).Text
                ComboBox2.Tag = ListView1.SelectedItems(0).SubItems(3).Text
            End If
            myReader.Close()
            cmd.Dispose()
        Else
            ComboBox2.Items.Clear()
        End If

        ComboBox3.Items.Clear()

        ' Kecamatan are filtered by both province and kabupaten codes, so a kecamatan code is
        ' matched only within its parents.
        sqlexe = "select count(*) from master_kecamatan where kode_provinsi = '" & sql_aman(ComboBox1.Tag) & "' and kode_kabupaten = '" & sql_aman(ComboBox2.Tag) & "'"
        If Val(execute_commandsql(sqlexe, "count", "")) <> 0 Then
            conn.Open()
            cmdsql = "select *from master_kecamatan where kode_provinsi = '" & sql_aman(ComboBox1.Tag) & "' and kode_kabupaten = '" & sql_aman(ComboBox2.Tag) & "' order by nama_kecamatan asc"
            cmd = New MySqlCommand(cmdsql, conn)

            ComboBox3.Items.Clear()


            myReader = cmd.ExecuteReader
            While myReader.Read
                ComboBox3.Items.Add(myReader.GetString("nama_kecamatan"))
            End While
            If button = 2 Then
                ComboBox3.Text = ListView1.SelectedItems(0).SubItems(6).Text
                ComboBox3.Tag = ListView1.SelectedItems(0).SubItems(5).Text
            End If
            myReader.Close()
            cmd.Dispose()
        Else
            ComboBox3.Items.Clear()
        End If


        ComboBox4.Items.Clear()

        ' Desa need all three parent codes; in edit mode the desa code and name come from subitems
        ' 7 and 8 below.
        sqlexe = "select count(*) from master_desa where kode_provinsi = '" & sql_aman(ComboBox1.Tag) & "' and kode_kabupaten = '" & sql_aman(ComboBox2.Tag) & "' and kode_kecamatan = '" & sql_aman(ComboBox3.Tag) & "'"

        If Val(execute_commandsql(sqlexe, "count", "")) <> 0 Then
            conn.Open()
            cmdsql = "select *from master_desa where kode_provinsi = '" & sql_aman(ComboBox1.Tag) & "' and kode_kabupaten = '" & sql_aman(ComboBox2.Tag) & "' and kode_kecamatan = '" & sql_aman(ComboBox3.Tag) & "' order by nama_desa asc"
            cmd = New MySqlCommand(cmdsql, conn)

            ComboBox4.Items.Clear()


            myReader = cmd.ExecuteReader
            While myReader.Read
                ComboBox4.Items.Add(myReader.GetString("nama_desa"))
            End While
            If button = 2 Then
                ComboBox4.Text = ListView1.SelectedItems(0).SubItems(8).Text
                ComboBox4.Tag = ListView1.SelectedItems(0).SubItems(7).Text
            End If
            myReader.Close()
            cmd.Dispose()
        Else
            ComboBox4.Items.Clear()
        End If

        ComboBox5.Items.Clear()

        sqlexe = "select count(*) from price_list "
        If Val(execute_commandsql(sqlexe, "count", "")) <> 0 Then
            conn.Open()

            ' The same price list number can appear on many price_list rows, so distinct gives one
            ' entry per number; in edit mode subitem 9 holds the current value.
            cmdsql = "select distinct(price_list_number) from price_list order by price_list_number asc"
            cmd = New MySqlCommand(cmdsql, conn)

            ComboBox5.Items.Clear()

            myReader = cmd.ExecuteReader
            While myReader.Read
                ComboBox5.Items.Add(myReader.GetString("price_list_number"))
            End While
            If button = 2 Then
                ComboBox5.Text = ListView1.SelectedItems(0).SubItems(9).Text
            End If
            myReader.Close()
            cmd.Dispose()
        Else
            ComboBox5.Items.Clear()
        End If

        ' Add, edit, delete, search, print, refresh and paging are turned off so nothing can
        ' reload ListView1 or move the selection while a record is entered; save and cancel become
        ' the only ways out.
        tambah.Enabled = False
        ubah.Enabled = False
        hapus.Enabled = False

        batal.Enabled = True
        simpan.Enabled = True
        Cari.Enabled = False

        TextBox33.Enabled = False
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

    End Function
    ''' <summary>
    ''' Clears only the visible text of the fields; the combo Tags keep their codes.
    ''' </summary>
    Public Function area_text_kosong() As Boolean
        TextBox1.Text = ""
        ComboBox1.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
        ComboBox4.Text = ""
        ComboBox5.Text = ""
    End Function
    ''' <summary>
    ''' Copies the selected row into the fields: positions 1, 3, 5 and 7 are codes kept in the combo
    ''' Tags and positions 2, 4, 6 and 8 are names shown as text. It throws if no row is selected,
    ''' so ubah_Click checks SelectedItems first.
    ''' </summary>
    Public Function area_datafield() As Boolean
        TextBox1.Text = ListView1.SelectedItems(0).Text
        ComboBox1.Tag = ListView1.SelectedItems(0).SubItems(1).Text
        ComboBox1.Text = ListView1.SelectedItems(0).SubItems(2).Text
        ComboBox2.Tag = ListView1.SelectedItems(0).SubItems(3).Text
        ComboBox2.Text = ListView1.SelectedItems(0).SubItems(4).Text
        ComboBox3.Tag = ListView1.SelectedItems(0).SubItems(5).Text
        ComboBox3.Text = ListView1.SelectedItems(0).SubItems(6).Text
        ComboBox4.Tag = ListView1.SelectedItems(0).SubItems(7).Text
        ComboBox4.Text = ListView1.SelectedItems(0).SubItems(8).Text
        ComboBox5.Text = ListView1.SelectedItems(0).SubItems(9).Text
    End Function
    ''' <summary>
    ''' Rebuilds the ten columns in the order that every subitem index in this file depends on.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean

        ListView1.Columns.Clear()

        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True


        With ListView1.Columns
            ' Widths are percentages of the list width. The area and name columns take 15 or 20,
            ' adding up to 100, and the four code columns take 0, which keeps the codes in each
            ' row but out of sight.
            .Add("Area Code", pengaturan(15))
            .Add("Province Code", pengaturan(0))
            .Add("Province", pengaturan(20))
            .Add("Kabupaten Code", pengaturan(0))
            .Add("Kabupaten", pengaturan(20))
            .Add("Kecamatan Code", pengaturan(0))
            .Add("Kecamatan", pengaturan(15))
            .Add("Desa Code", pengaturan(0))
            .Add("Desa", pengaturan(15))
            .Add("Price List #", pengaturan(15))

        End With
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function
    Public Function pengaturan(ByVal persen As Integer) As Integer
        ' For example a list 800 pixels wide gives Int(800 * 15 / 100) = 120 for a 15 percent
        ' column; the width is read when the columns are built, so later resizing does not change
        ' them.
        Return Int(ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' Checks the fields before saving, in the order province, kabupaten, kecamatan, desa, price
    ''' list; the first empty one gets a message and focus. The shared cek_valid flag is set to the
    ''' same outcome as the return value.
    ''' </summary>
    Public Function pengecekan() As Boolean
        Dim cmdsql As String
        Dim cek_pesan As String = ""

        If ComboBox1.Text = "" Or String.IsNullOrEmpty(ComboBox1.Text) = True Then
            MsgBox("Please, Fill provinsi", MsgBoxStyle.Information, "Information")
            ComboBox1.Focus()
            cek_valid = False
            Return False

        ElseIf ComboBox2.Text = "" Or String.IsNullOrEmpty(ComboBox2.Text) = True Then
            MsgBox("Please, Fill kabupaten", MsgBoxStyle.Information, "Information")
            ComboBox2.Focus()
            cek_valid = False
            Return False

        ElseIf ComboBox3.Text = "" Or String.IsNullOrEmpty(ComboBox3.Text) = True Then
            MsgBox("Please, Fill kecamatan", MsgBoxStyle.Information, "Information")
            ComboBox3.Focus()
            cek_valid = False
            Return False

        ElseIf ComboBox4.Text = "" Or String.IsNullOrEmpty(ComboBox4.Text) = True Then
            MsgBox("Please, Fill desa", MsgBoxStyle.Information, "Information")
            ComboBox4.Focus()
            cek_valid = False
            Return False

        ElseIf ComboBox5.Text = "" Or String.IsNullOrEmpty(ComboBox5.Text) = True Then
            MsgBox("Please, Fill price list", MsgBoxStyle.Information, "Information")
            ComboBox5.Focus()
            cek_valid = False
            Return False

            'cek validitasx 
        Else
            ' Only one area row may hold a given location combination. The nomor <> id clause
            ' leaves out the record being edited so it does not collide with itself.
            cmdsql = "select count(*) from area where (kode_provinsi = '" & sql_aman(ComboBox1.Tag) & "' and kode_kabupaten = '" & sql_aman(ComboBox2.Tag) & "' and kode_kecamatan = '" & sql_aman(ComboBox3.Tag) & "' and kode_desa = '" & sql_aman(ComboBox4.Tag) & "') and nomor <> " & Int(id)
          
            ' "fail" means no database connection. This branch and the duplicate branch end
            ' without an explicit Return, so the function returns its default False. The ElseIf
            ' runs the query a second time to get the number.
            If execute_commandsql(cmdsql, "count", "") = "fail" Then
                cek_valid = False

            ElseIf Int(execute_commandsql(cmdsql, "count", "")) <> 0 Then
                MsgBox("Invalid input", MsgBoxStyle.Information, "Information")
                ComboBox5.Focus()
                cek_valid = False

            Else
                cek_valid = True
                Return True
            End If
        End If

    End Function
    ''' <summary>
    ''' Turns a value into escaped text for use inside single-quoted SQL literals: Nothing and
    ''' DBNull become an empty string, and anything else goes through CStr and
    ''' MySqlHelper.EscapeString.
    ''' </summary>
    Private Function sql_aman(ByVal nilai As Object) As String
        If nilai Is Nothing OrElse IsDBNull(nilai) Then Return ""
        Return MySqlHelper.EscapeString(CStr(nilai))
    End Function
    ''' <summary>
    ''' Runs one SQL statement and returns "done", "fail" when konek_database reports no connection,
    ''' or the count as text in "count" mode. jenis_query picks the handling: "select" fills
    ''' ListView1 from area rows, "count" stores and returns a scalar, "navigasi" stores the scalar
    ''' and updates the pager, and any other value just runs the statement. Database errors are not
    ''' caught here and reach the caller.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String, ByVal ParamArray nilai() As Object) As String


        'standart tiap prosedure jika ingin akses database
        Dim cmd As MySqlCommand
        Dim myReader As MySqlDataReader
        Dim i As Integer

        execute_commandsql = ""

        ' Closes any connection left open by an earlier caller, such as the readers in
        ' area_Active_False, because Open on an already open connection throws.
        conn.Close()

        If konek_database() = True Then
            conn.Open()
            cmd = New MySqlCommand(commandsql, conn)
            ' @cari is the search text of Cari, kept for the pager; @p0, @p1 ... the values given.
            cmd.Parameters.AddWithValue("@cari", kata_cari)
            ' With no extra values UBound(nilai) is -1 and the loop does not run.
            For i = 0 To UBound(nilai)
                cmd.Parameters.AddWithValue("@p" & i, nilai(i))
            Next
            Select Case jenis_query
                Case "select"
                    ' The list is cleared first so each page replaces the previous one; i counts
                    ' rows so ListView1.Items(i) is the item just added.
                    ListView1.Items.Clear()
                    myReader = cmd.ExecuteReader
                    i = 0
                    While myReader.Read
                        With ListView1.Items.Add(myReader.GetString("area_code"))
                            .SubItems.Add(myReader.GetString("kode_provinsi"))
                            ' Each detail lookup returns a "|"-separated string whose second field
                            ' is the name shown beside the code; there is one lookup per level for
                            ' every row.
                            .SubItems.Add(Split(province_detail1(myReader.GetString("kode_provinsi")), "|")(1))
                            .SubItems.Add(myReader.GetString("kode_kabupaten"))
                            .SubItems.Add(Split(kabupaten_detail1(myReader.GetString("kode_provinsi"), myReader.GetString("kode_kabupaten")), "|")(1))
                            .SubItems.Add(myReader.GetString("kode_kecamatan"))
                            .SubItems.Add(Split(kecamatan_detail1(myReader.GetString("kode_provinsi"), myReader.GetString("kode_kabupaten"), myReader.GetString("kode_kecamatan")), "|")(1))
                            .SubItems.Add(myReader.GetString("kode_desa"))
                            .SubItems.Add(Split(desa_detail1(myReader.GetString("kode_provinsi"), myReader.GetString("kode_kabupaten"), myReader.GetString("kode_kecamatan"), myReader.GetString("kode_desa")), "|")(1))
                            .SubItems.Add(myReader.GetString("price_list"))
                            .Tag = myReader.GetString("nomor")
                        End With
                        ListView1.Items(i).Tag = myReader.GetString("nomor")
                        ' Rows alternate colour by index: rows 0, 2, 4 are light blue and rows 1,
                        ' 3, 5 white.
                        If i Mod 2 = 0 Then
                            ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items(i).BackColor = Color.White
                        End If

                        i += 1
                    End While
                    myReader.Close()
                    cmd.Dispose()
                    execute_commandsql = "done"

                Case "count"
                    ' jumlah_record keeps the count for later pager use; Str puts a leading space
                    ' before a positive number, so 12 becomes " 12", which Val and Int still read
                    ' as 12.
                    jumlah_record = cmd.ExecuteScalar()
                    execute_commandsql = Str(jumlah_record)
                    cmd.Dispose()

                Case "navigasi"
                    ' Example with an interval of 50: limit_awal 0, limit_akhir 50 and 120 rows
                    ' reach the last branch below, giving "1 - 50 dari 120" with first and
                    ' previous off and next and last on.
                    jumlah_record = cmd.ExecuteScalar()

                    ' For example 0 rows at offset 0 read "0 - 0 dari 0" with all four buttons
                    ' off.
                    If jumlah_record <= limit_awal Then      'jika jumlah record masih dibawah limit awal atau 0
                        ToolStripLabel4.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False

                    ElseIf jumlah_record <= interval Then   'jika jumlah reocrd masih kurang dari default interval
                        ' The whole result fits one page: for example 30 rows from offset 0 read
                        ' "1 - 30 dari 30".
                        ToolStripLabel4.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False

                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then 'jika jumlah kotak import data kurang dari akhir interval
                        ' Last page: with an interval of 50, limit_awal 50, limit_akhir 100 and 80
                        ' rows give "51 - 80 dari 80", and the else branch leaves only first and
                        ' previous on.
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


                    ElseIf jumlah_record > limit_akhir Then 'jika jumlah kotak import data lebih besar dari limit akhir 

                        ' More rows remain after this page, so the label ends at limit_akhir; next
                        ' and last stay on, while first and previous depend on whether the offset
                        ' is 0.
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
                    cmd.Dispose()
                    execute_commandsql = "done"
                ' Runs the statement through a reader and closes it at once without reading rows.
                Case Else
                    myReader = cmd.ExecuteReader
                    myReader.Close()
                    cmd.Dispose()

                    execute_commandsql = "done"
            End Select
            ' Both connections are closed after every mode, so callers that use conn directly
            ' afterwards must open it themselves.
            conn.Close()
            conn2.Close()
        Else
            execute_commandsql = "fail"

        End If

    End Function
    ''' <summary>
    ''' Places the form at the top-left and sizes it, builds the columns, then loads the first page
    ''' and sets the pager. Browse mode and the user's permissions are applied last.
    ''' </summary>
    Private Sub area_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sqlexe As String

        Me.Left = 0
        Me.Top = 0
        Me.Height = 660
        Me.Width = 962


        ComboBox14.Text = "Area Code"

        ' 10 is neither 1, set by tambah_Click, nor 2, set by ubah_Click, so the form starts with
        ' no edit in progress.
        button = 10

        area_text_kosong()
        DataGrid_datafield()

        'variable navigasi
        limit_awal = 0
        ' The page runs from limit_awal to limit_akhir, one interval apart.
        limit_akhir = interval

        ' The base query is kept in commandsql_umum so the paging handlers can append their own
        ' limit; MySQL "limit a,b" skips a rows and returns b.
        commandsql_umum = "select * from area order by area_code asc"
        sqlexe = commandsql_umum & " limit " & limit_awal & "," & interval

        ' The pager count runs only when the page query returned "done"; its SQL is kept in
        ' commandsql_umumqount for the paging handlers.
        If execute_commandsql(sqlexe, "select", "") = "done" Then
            commandsql_umumqount = "select count(*) from area order by area_code asc"
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        End If

        ' area_Active_True does not set add, edit, delete and print, so autorisasi_user runs after
        ' it to decide those from the permissions.
        area_Active_True()
        autorisasi_user()

        Panel3.Visible = False
        Panel1.Visible = False

        Me.Tag = ""


        ' Selecting the first row gives ubah a row to act on without a click.
        If ListView1.Items.Count <> 0 Then
            ListView1.Items(0).Selected = True
        End If

        logging("Open form of area")

    End Sub
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        Dim sqlexe As String

        ' Going to the first page resets the offset to 0; limit takes offset and count, and
        ' limit_akhir can serve as the count only while the offset is 0.
        limit_awal = 0

        limit_akhir = interval
        sqlexe = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(sqlexe, "select", "")

        ' The pager is refreshed after the page loads so the buttons match offset 0.
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
    Private Sub tambah_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tambah.Click

        ' button = 1 marks add mode and is set before area_Active_False, which reads it to leave
        ' the location combos editable and skip copying from the selected row.
        button = 1
        area_text_kosong()
        area_Active_False()

        ' pengecekan leaves out the row whose nomor equals id; for a new record id is 0.
        id = 0
        ComboBox1.Focus()
        ' ListView1 is disabled so the selection cannot change until the edit ends.
        ListView1.Enabled = False

    End Sub
    Private Sub ubah_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ubah.Click
        ' With an empty list there is nothing to edit, so edit and delete are turned off instead.
        If ListView1.Items.Count = 0 Then
            hapus.Enabled = False
            ubah.Enabled = False
        Else
            If ListView1.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            ' Order matters: button must be 2, and area_datafield must have put the codes into the
            ' combo Tags, before area_Active_False uses those Tags to filter the lower lists.
            button = 2
            area_datafield()
            area_Active_False()

            ' The row Tag holds the record's nomor, set when execute_commandsql filled the list;
            ' pengecekan uses id to skip this record in its duplicate check.
            id = ListView1.SelectedItems(0).Tag
            ListView1.Enabled = False

            ComboBox1.Focus()
        End If
    End Sub
End Class
