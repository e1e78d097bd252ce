' Shows prospect rows joined to their area in a paged ListView, lets the user filter them by one
' of six fields, sort the shown page by column, and pick a row. Every query goes through
' execute_commandsql, which reconnects through konek_database and then, depending on the mode,
' fills the list ("select"), returns a count ("count"), or reads a count and sets the pager label
' and buttons ("navigasi"). Load, search, reset and the four pager buttons share the same state.
' That state is commandsql_umum and commandsql_umumqount (the current row and count queries),
' kata_kunci (bound as @kata_kunci), and limit_awal, limit_akhir and jumlah_record (the page
' window). Each handler updates that state, runs the select, and then runs the navigasi count so
' the buttons match the new window. Double-click or Enter on a selected row stores its cells in
' value and closes the form.
Imports MySql.Data.MySqlClient
Imports Scripting
Partial Public Class location_list
    Inherits Form
    ''' <summary>
    ''' Shared row being built inside the select loop; it is reassigned for each row read.
    ''' </summary>
    Dim item As ListViewItem
    ''' <summary>
    ''' Zero-based offset of the first shown row; it is used as the LIMIT offset and drives the
    ''' navigasi label.
    ''' </summary>
    Dim limit_awal As Integer = 0
    ''' <summary>
    ''' End of the current window (offset plus rows in page). Load replaces this initial 1 with
    ''' interval before any navigasi runs.
    ''' </summary>
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Total row count from the last count or navigasi query; next1 and last1 compute their windows
    ''' from it.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Page size, used as the LIMIT row count and as the step for next and previous.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Current row query without its LIMIT clause; paging handlers reuse it so an active filter
    ''' carries across pages.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Count query paired with commandsql_umum; it must use the same FROM and WHERE so the pager
    ''' total matches the rows listed.
    ''' </summary>
    Dim commandsql_umumqount As String
    Dim kata_kunci As String = ""
    ''' <summary>
    ''' Header currently carrying the "&gt; " or "&lt; " prefix; Nothing until the first column
    ''' click.
    ''' </summary>
    Dim m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' Filled with the picked row's cells joined by "|" just before the form closes; stays "" when
    ''' no row was picked.
    ''' </summary>
    Public value As String = ""


    ''' <summary>
    ''' Returns False when the connection file is absent, when its reader returns "rusak", or when
    ''' connect_database1 fails. Otherwise it passes fields 1 to 4 of the "|"-split content as
    ''' server, user, password and port. Field 0 is not read here.
    ''' </summary>
    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' The file content needs at least five "|"-separated fields, or these indexes
                ' throw. The file is reread for each field.
                Dim server As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                Dim username As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                Dim password As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                Dim port As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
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
    ''' Returns "text|tag" for the first selected row, because the loop returns on its first pass.
    ''' With no selection it selects and focuses row 0 and returns that. An empty list gives "|".
    ''' For example, area code A01 with nomor 7 gives "A01|7".
    ''' </summary>
    Public Function prospect_selectitem() As String
        If ListView1.Items.Count <> 0 Then
            Dim temp_pilihan As String = ""
            For i As Integer = 0 To ListView1.SelectedItems.Count - 1
                Return ListView1.SelectedItems(i).Text + "|" & ListView1.SelectedItems(i).Tag
            Next
            If ListView1.SelectedItems.Count = 0 Then
                ListView1.Items(0).Selected = True
                ListView1.Items(0).Focused = True
                ListView1.Select()
                Return ListView1.Items(0).Text + "|" & ListView1.Items(0).Tag
            Else
                Return True
            End If
        Else
            Return "|"
        End If
    End Function
    ''' <summary>
    ''' Rebuilds the 15 columns, in the same order the select loop adds SubItems, so the two must
    ''' change together. Widths are percentages of the list width:
    ''' 15+10+0+10+0+10+0+10+0+10+10+5+10+5+5 = 100, and the code columns at 0% stay present but
    ''' collapsed.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("Area Code", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Prospect Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Province Code", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("Province", pengaturan(10), HorizontalAlignment.Left)

        ListView1.Columns.Add("Kabupaten Code", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("Kabupaten", pengaturan(10), HorizontalAlignment.Left)

        ListView1.Columns.Add("Kecamatan Code", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("Kecamatan", pengaturan(10), HorizontalAlignment.Left)

        ListView1.Columns.Add("Desa Code", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("Desa", pengaturan(10), HorizontalAlignment.Left)

        ListView1.Columns.Add("RT", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("RW", pengaturan(5), HorizontalAlignment.Left)

        ListView1.Columns.Add("Potensi KK", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Memo Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Price List #", pengaturan(5), HorizontalAlignment.Left)


        ' Clickable headers are needed for ListView1_ColumnClick to fire.
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function
    ''' <summary>
    ''' Converts a percentage to pixels, truncated by Int. For example, width 850 at 15% gives
    ''' 127.5, which becomes 127.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int((ListView1.Width * persen) / 100)
    End Function
    ''' <summary>
    ''' Returns "fail" if no connection could be made, the count text for "count", and "done" for
    ''' the other modes. The connection is closed again only on the success path.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        execute_commandsql = ""
        ' Closing first keeps the Open below from throwing when an earlier call left the
        ' connection open.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            Dim command As New MySqlCommand(commandsql, conn)
            command.Parameters.AddWithValue("@kata_kunci", kata_kunci)
            Select Case jenis_query
                Case "select"

                    ' Clearing before reading makes each page replace the previous one instead of
                    ' appending to it.
                    ListView1.Items.Clear()
                    Dim reader As MySqlDataReader = command.ExecuteReader
                    Dim urutan As Integer = 0
                    While reader.Read
                        item = ListView1.Items.Add(reader.GetString("area_code"))
                        item.SubItems.Add(reader.GetString("prospect_code"))
                        item.SubItems.Add(reader.GetString("kode_provinsi"))
                        ' Name columns come from a lookup per level per row: the code takes field
                        ' 1 of the "|"-split result. Deeper levels pass all parent codes, so one
                        ' row costs four lookups.
                        item.SubItems.Add(Split(province_detail1(reader.GetString("kode_provinsi")), "|")(1))

                        item.SubItems.Add(reader.GetString("kode_kabupaten"))
                        item.SubItems.Add(Split(kabupaten_detail1(reader.GetString("kode_provinsi"), reader.GetString("kode_kabupaten")), "|")(1))

                        item.SubItems.Add(reader.GetString("kode_kecamatan"))
                        item.SubItems.Add(Split(kecamatan_detail1(reader.GetString("kode_provinsi"), reader.GetString("kode_kabupaten"), reader.GetString("kode_kecamatan")), "|")(1))

                        item.SubItems.Add(reader.GetString("kode_desa"))
                        item.SubItems.Add(Split(desa_detail1(reader.GetString("kode_provinsi"), reader.GetString("kode_kabupaten"), reader.GetString("kode_kecamatan"), reader.GetString("kode_desa")), "|")(1))

                        item.SubItems.Add(reader.GetString("RT"))
                        item.SubItems.Add(reader.GetString("RW"))

                        item.SubItems.Add(reader.GetString("potensi_KK"))
                        item.SubItems.Add(reader.GetString("memo_code"))
                        item.SubItems.Add(reader.GetString("price_list"))

                        item.Tag = reader.GetString(0)
                        ' Column 0 of every select here is prospect.nomor, so the Tag holds nomor.
                        ' prospect_selectitem returns it after the row text.
                        ' Even rows are Lavender, odd rows White, by read order.
                        If urutan Mod 2 = 0 Then
                            ' The list was cleared and each row appended, so urutan equals the
                            ' index of the item just added.
                            ListView1.Items(urutan).BackColor = Color.Lavender
                        Else
                            ListView1.Items(urutan).BackColor = Color.White
                        End If
                        urutan += 1
                    End While
                    reader.Close()
                    command.Dispose()
                    execute_commandsql = "done"

                Case "count"
                    ' The scalar result is converted implicitly to Integer. Str puts a leading
                    ' space before non-negative numbers, so 42 becomes " 42".
                    jumlah_record = command.ExecuteScalar
                    execute_commandsql = Str(jumlah_record)
                    command.Dispose()
                Case "navigasi"
                    ' The branches are tested in order. The label reads "first - last dari total",
                    ' and the buttons follow the window. With 250 rows and interval 100, the first
                    ' page matches the branch at 176 and reads "1 - 100 dari 250", with only next
                    ' and last enabled.
                    jumlah_record = command.ExecuteScalar
                    ' The total fell below the offset, which happens when a page is kept and the
                    ' row count shrinks. The label repeats the total and all buttons are disabled.
                    If jumlah_record < limit_awal Then
                        ToolStripLabel1.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record

                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record <= interval Then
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
                        ToolStripLabel1.Text = (limit_awal + 1) & " - " & limit_akhir & " dari " & jumlah_record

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
                Case Else
                    ' Any other mode just executes the statement, discards the reader, and reports
                    ' "done".
                    Dim reader As MySqlDataReader = command.ExecuteReader
                    reader.Close()
                    command.Dispose()
                    execute_commandsql = "done"
            End Select
            conn.Close()
        Else
            Return "fail"
        End If
    End Function



    ''' <summary>
    ''' Builds columns, defaults the filter field to Location Code, and loads the unfiltered first
    ''' page. The count for the pager runs only if that select reported "done".
    ''' </summary>
    Private Sub prospect_list_Load(sender As Object, e As EventArgs) Handles Me.Load
        DataGrid_datafield()
        ComboBox1.Text = "Location Code"
        TextBox1.Text = ""
        limit_awal = 0
        limit_akhir = interval


        commandsql_umum = "select prospect.nomor,prospect.area_code,prospect_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,RT,RW,price_list,potensi_KK,memo_code from prospect,area where prospect.area_code = area.area_code "

        ' MySQL "LIMIT offset,count": limit 0,100 returns rows 1 to 100.
        Dim commandsql_select As String = commandsql_umum + " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql_select, "select", "") = "done" Then
            'isi navigasi
            commandsql_umumqount = "select count(*) from prospect,area where prospect.area_code = area.area_code"
            execute_commandsql(commandsql_umumqount, "navigasi", "")

        Else
        End If
    End Sub

    ''' <summary>
    ''' Resets to the first window. Here limit_akhir equals interval, so it serves as the LIMIT
    ''' count.
    ''' </summary>
    Private Sub first1_Click(sender As Object, e As EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        Dim commandsql_read As String = commandsql_umum + " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql_read, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")

    End Sub

    ''' <summary>
    ''' The offset is the last multiple of interval below the total. With 250 rows, 249 minus (249
    ''' mod 100 = 49) gives 200; with exactly 200 rows, 199 minus 99 gives 100. At or under one
    ''' page, the offset is 0.
    ''' </summary>
    Private Sub last1_Click(sender As Object, e As EventArgs) Handles last1.Click
        If jumlah_record - interval > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If

        ' Setting limit_akhir to the total makes navigasi take its last-page branch. The LIMIT
        ' count is also the total, which is more rows than remain, so the query returns only what
        ' remains.
        limit_akhir = jumlah_record
        Dim commandsql_read As String = commandsql_umum + " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandsql_read, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps back one page. For example, 200,300 becomes 100,200; any step that would go below zero
    ''' lands on 0,interval.
    ''' </summary>
    Private Sub previous1_Click(sender As Object, e As EventArgs) Handles previous1.Click
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        Dim commandsql_read As String = commandsql_umum + " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql_read, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' With 250 rows, 0,100 becomes 100,200. The next step fails the test (300 &gt; 250), so
    ''' limit_akhir is capped at 250 and the offset advances to 200. The query still asks for
    ''' interval rows.
    ''' </summary>
    Private Sub next1_Click(sender As Object, e As EventArgs) Handles next1.Click
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        Dim commandsql_read As String = commandsql_umum + " limit " & limit_awal & "," & interval
        execute_commandsql(commandsql_read, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Search: it resets to the first window and sets both queries for the chosen field, with
    ''' matching FROM and WHERE. If ComboBox1.Text matches no case, no query runs, but the window
    ''' and kata_kunci are still reset.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        limit_awal = 0
        limit_akhir = interval
        ' Wraps the text for a contains match: "12" becomes "%12%". An empty box gives "%%", which
        ' matches every non-null value. The text is bound as a parameter, not spliced into the
        ' SQL.
        kata_kunci = "%" & TextBox1.Text & "%"
        Dim commandsql_read As String
        Select Case ComboBox1.Text
            Case "Location Code"

                ' Filters on prospect_code and orders by it, so LIMIT pages through a stable
                ' order.
                commandsql_umum = "select prospect.nomor,prospect.area_code,prospect_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,RT,RW,price_list,potensi_KK,memo_code from prospect,area where prospect.area_code = area.area_code and prospect.prospect_code like @kata_kunci order by prospect_code asc "
                commandsql_read = commandsql_umum + " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql_read, "select", "") = "done" Then
                End If


                commandsql_umumqount = "select count(*) from prospect,area where prospect.area_code = area.area_code and prospect.prospect_code like @kata_kunci order by prospect_code asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")


            Case "Area Code"

                commandsql_umum = "select prospect.nomor,prospect.area_code,prospect_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,RT,RW,price_list,potensi_KK,memo_code from prospect,area where prospect.area_code = area.area_code and area.area_code like @kata_kunci order by prospect_code asc "
                commandsql_read = commandsql_umum + " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql_read, "select", "") = "done" Then
                End If


                commandsql_umumqount = "select count(*) from prospect,area where prospect.area_code = area.area_code and area.area_code like @kata_kunci order by prospect_code asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")


            Case "Desa"

                ' The code columns are qualified with area. because master_desa also has
                ' kode_desa, and the bare name would be ambiguous. The match is on nama_desa
                ' rather than the code.
                commandsql_umum = "select prospect.nomor,prospect.area_code,prospect_code,area.kode_provinsi,area.kode_kabupaten,area.kode_kecamatan,area.kode_desa,RT,RW,price_list,potensi_KK,memo_code from area,prospect,master_desa where (prospect.area_code = area.area_code and area.kode_desa = master_desa.kode_desa) and  master_desa.nama_desa like @kata_kunci order by prospect_code asc "
                commandsql_read = commandsql_umum + " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql_read, "select", "") = "done" Then
                End If
                commandsql_umumqount = "select count(*) from area,prospect,master_desa where (prospect.area_code = area.area_code and area.kode_desa = master_desa.kode_desa) and  master_desa.nama_desa like @kata_kunci order by prospect_code asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Case "Kecamatan"

                ' Same pattern as the Desa case, joining master_kecamatan on kode_kecamatan and
                ' matching nama_kecamatan.
                commandsql_umum = "select prospect.nomor,prospect.area_code,prospect_code,area.kode_provinsi,area.kode_kabupaten,area.kode_kecamatan,area.kode_desa,RT,RW,price_list,potensi_KK,memo_code from area,prospect,master_kecamatan where (prospect.area_code = area.area_code and area.kode_kecamatan = master_kecamatan.kode_kecamatan) and  master_kecamatan.nama_kecamatan like @kata_kunci order by prospect_code asc "
                commandsql_read = commandsql_umum + " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql_read, "select", "") = "done" Then
                End If
                commandsql_umumqount = "select count(*) from area,prospect,master_kecamatan where (prospect.area_code = area.area_code and area.kode_kecamatan = master_kecamatan.kode_kecamatan) and  master_kecamatan.nama_kecamatan like @kata_kunci order by prospect_code asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Case "Kabupaten"

                ' Same pattern, joining master_kabupaten on kode_kabupaten and matching
                ' nama_kabupaten.
                commandsql_umum = "select prospect.nomor,prospect.area_code,prospect_code,area.kode_provinsi,area.kode_kabupaten,area.kode_kecamatan,area.kode_desa,RT,RW,price_list,potensi_KK,memo_code from area,prospect,master_kabupaten where (prospect.area_code = area.area_code and area.kode_kabupaten = master_kabupaten.kode_kabupaten) and  master_kabupaten.nama_kabupaten like @kata_kunci order by prospect_code asc "
                commandsql_read = commandsql_umum + " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql_read, "select", "") = "done" Then
                End If
                commandsql_umumqount = "select count(*) from area,prospect,master_kabupaten where (prospect.area_code = area.area_code and area.kode_kabupaten = master_kabupaten.kode_kabupaten) and  master_kabupaten.nama_kabupaten like @kata_kunci order by prospect_code asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Case "Provinsi"

                ' Same pattern, joining master_provinsi on kode_provinsi and matching
                ' nama_provinsi.
                commandsql_umum = "select prospect.nomor,prospect.area_code,prospect_code,area.kode_provinsi,area.kode_kabupaten,area.kode_kecamatan,area.kode_desa,RT,RW,price_list,potensi_KK,memo_code from area,prospect,master_provinsi where (prospect.area_code = area.area_code and area.kode_provinsi = master_provinsi.kode_provinsi) and  master_provinsi.nama_provinsi like @kata_kunci order by prospect_code asc "
                commandsql_read = commandsql_umum + " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql_read, "select", "") = "done" Then
                End If
                commandsql_umumqount = "select count(*) from area,prospect,master_provinsi where (prospect.area_code = area.area_code and area.kode_provinsi = master_provinsi.kode_provinsi) and  master_provinsi.nama_provinsi like @kata_kunci order by prospect_code asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")

        End Select

    End Sub

    Private Sub ListView1_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick
    End Sub

    ''' <summary>
    ''' Clears the filter and restores the unfiltered queries used at load. kata_kunci keeps its old
    ''' value, but the new queries have no placeholder.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        limit_awal = 0
        limit_akhir = interval
        TextBox1.Text = ""
        commandsql_umum = "select prospect.nomor,prospect.area_code,prospect_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,RT,RW,price_list,potensi_KK,memo_code from prospect,area where prospect.area_code = area.area_code "

        Dim commandsql_select As String = commandsql_umum + " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql_select, "select", "") = "done" Then
            'isi navigasi
            commandsql_umumqount = "select count(*) from prospect,area where prospect.area_code = area.area_code"
            execute_commandsql(commandsql_umumqount, "navigasi", "")

        Else
        End If

    End Sub

    ''' <summary>
    ''' Sorts only the rows already in the list, which is the current page. The header text records
    ''' the direction: a first click on RT gives "&gt; RT" ascending, a second gives "&lt; RT"
    ''' descending, and clicking RW then restores "RT" and shows "&gt; RW".
    ''' </summary>
    Private Sub ListView1_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles ListView1.ColumnClick
        ' Mendapatkan kolom yang diklik 
        Dim clickedCol As ColumnHeader = _
            Me.ListView1.Columns(e.Column)

        ' Menentukan kolom ini di-sort dalam arah yang berbeda 
        Dim sort_order As System.Windows.Forms.SortOrder
        ' On the first sort there is no old prefix to strip, so this path skips the Substring
        ' below.
        If m_SortingColumn Is Nothing Then
            ' Ini kolom baru di-sort 
            ' Mendeskripsikan menaik 
            sort_order = SortOrder.Ascending
        Else
            ' Lihat jika ini kolom yang kedua kalinya diklik 
            If clickedCol Is m_SortingColumn Then
                ' "> " marks the column as currently ascending, so a repeat click flips it to
                ' descending, and vice versa.
                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                ' Ini kolom baru - sort-lah dengan urutan menaik 
                sort_order = SortOrder.Ascending
            End If

            ' Hapus tanda ">" atau "<" yang sesuai dari kolom yang diberikan sort 
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If

        ' Ingat kolom mana yang sudah diberikan sort 
        m_SortingColumn = clickedCol

        ' Lampirkan tanda ">" atau "<" untuk menunjukkan urutan sort-nya 
        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        ' Memberikan sort-nya untuk ListView 
        Me.ListView1.ListViewItemSorter = New _
            ListViewComparer(e.Column, sort_order)
        ' Sorting moves rows, so the stripes set during loading no longer alternate and are
        ' recomputed below in light blue and white.
        Me.ListView1.Sort()
        ListView1.BackColor = Color.White

        For k As Integer = 0 To ListView1.Items.Count - 1
            If k Mod 2 = 0 Then
                ListView1.Items(k).BackColor = Color.FromArgb(223, 237, 254)
            Else
                ListView1.Items(k).BackColor = Color.White
            End If
        Next
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Rebuilding the columns on resize keeps each width at its percentage of the new list width.
    ''' </summary>
    Private Sub location_list_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter in the search box runs the same search as Button1; that handler does not read its
        ' arguments.
        If e.KeyChar = Chr(13) Then
            Button1_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' With no rows or no selection, the form is disposed. Otherwise value gets every column of the
    ''' first selected row, including the collapsed code columns: 15 fields joined by 14 "|"
    ''' separators, in column order.
    ''' </summary>
    Private Sub ListView1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListView1.MouseDoubleClick
        If ListView1.Items.Count = 0 Then
            Dispose()
        End If

        If ListView1.SelectedItems.Count = 0 Then
            Dispose()
        End If
        If ListView1.Items.Count <> 0 Then
            value = ""

            If ListView1.Items.Count <> 0 Then
                If ListView1.SelectedItems.Count <> 0 Then
                    ' Each row was given one SubItem per column in execute_commandsql, so index i
                    ' exists for every column.
                    For i As Integer = 0 To ListView1.Columns.Count - 1
                        If i = 0 Then
                            value = ListView1.SelectedItems(0).Text
                        Else
                            value += ListView1.SelectedItems(0).SubItems(i).Text
                        End If
                        If i <> ListView1.Columns.Count - 1 Then
                            value += "|"
                        End If
                    Next
                    Me.Close()
                    Me.Close()
                End If
            End If

        End If
        Me.Close()

    End Sub

    Private Sub ListView1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ListView1.KeyPress
        ' Enter on the list takes the double-click path, but only when a row is selected; on an
        ' empty list or with no selection it does nothing.
        If e.KeyChar = Chr(13) Then
            If ListView1.Items.Count = 0 Then

            ElseIf ListView1.SelectedItems.Count = 0 Then

            Else
                ListView1_MouseDoubleClick(Nothing, Nothing)
            End If

        End If
    End Sub

End Class
