' Lists rows of the MySQL area table in a ListView, 100 rows per page, and returns the row the
' user picks through the public value field. Search and reset build a base select
' (commandsql_umum) and a matching count query (commandsql_umumqount) and keep both in fields. The
' first, previous, next and last buttons then add a new "limit" clause to them and run them again.
' Every query goes through execute_commandsql, which reconnects first. Paging therefore needs a
' search or reset beforehand, and last1 relies on the row count stored by the previous "navigasi"
' run.
Imports MySql.Data
Imports MySql.Data.MySqlClient


Public Class area_list
  Dim item As ListViewItem
  ''' <summary>
  ''' Zero-based offset of the first row on the current page; limit_akhir is the page's end bound,
  ''' used by the page label and by the next and last logic.
  ''' </summary>
  Dim limit_awal As Integer = 0
  Dim limit_akhir As Integer = 1
  ''' <summary>
  ''' Row count from the most recent count or "navigasi" query; next1 and last1 compute page bounds
  ''' from it.
  ''' </summary>
  Dim jumlah_record As Integer = 0
  ''' <summary>
  ''' Page size, also used as the LIMIT row count by search, reset, previous and next.
  ''' </summary>
  Dim interval As Integer = 100
  ''' <summary>
  ''' Base select without a limit clause, and its count query; both are rerun by every paging
  ''' button.
  ''' </summary>
  Dim commandsql_umum As String
  Dim commandsql_umumqount As String
  ''' <summary>
  ''' Header that currently carries the "&gt; " or "&lt; " sort prefix; the prefix is stripped from
  ''' it before another header gets one.
  ''' </summary>
  Private m_SortingColumn As ColumnHeader
  ''' <summary>
  ''' Filled by a double-click or Enter on a row; the caller reads it after the form closes.
  ''' </summary>
  Public value As String = ""

  Public Function konek_database() As Boolean

    ' Fields 1 to 4 of the "|"-split connection file are server, user, password and port. The
    ' file is read again for each field.
    If connect.cek_file_koneksi("vndlnx.dll") = True Then
      Dim port As String
      Dim username As String
      Dim password As String
      Dim server As String
      ' A connection file that reads "rusak" is treated the same as a missing one; the Integer
      ' results 0 and 1 convert to False and True.
      If connect.baca_file_koneksi("vndlnx.dll") = "rusak" Then
        Return 0
      Else
        server = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(1)
        username = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(2)
        password = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(3)
        port = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(4)
        If connect.connect_database1(server, username, password, port) = True Then
          Return 1
        Else
          Return 0
        End If
      End If
    Else
      Return 0
    End If
  End Function
  ''' <summary>
  ''' Returns "Text|Tag" for a row, where Tag holds the nomor column. With no selection it selects
  ''' and focuses the first row and returns that row. An empty list gives "|".
  ''' </summary>
  Public Function area_selectitem() As String
    If ListView1.Items.Count <> 0 Then
      Dim teks_temp As String = ""
      ' The Return inside the loop exits on its first pass, so only the first selected item is
      ' reported.
      For i = 0 To ListView1.SelectedItems.Count - 1
        Return ListView1.SelectedItems(i).Text & "|" & ListView1.SelectedItems(i).Tag
      Next
      If ListView1.SelectedItems.Count = 0 Then
        ListView1.Items(0).Selected = True
        ListView1.Items(0).Focused = True
        ListView1.Select()
        Return ListView1.Items(0).Text & "|" & ListView1.Items(0).Tag
      Else
        Return True
      End If
    Else
      Return "|"
    End If
  End Function
  ''' <summary>
  ''' Clears and rebuilds the ten columns, with widths given as percentages of the list width. The
  ''' four code columns get width 0, so they are present but not visible. Subitems added in
  ''' execute_commandsql must follow this column order. Clearing the columns also drops any sort
  ''' prefix.
  ''' </summary>
  Public Function DataGrid_datafield() As Boolean
    ListView1.Columns.Clear()
    ListView1.View = View.Details
    ListView1.GridLines = True
    ListView1.Scrollable = True
    ListView1.FullRowSelect = True

    ListView1.Columns.Add("Area Code", pengaturan(15), HorizontalAlignment.Left)
    ListView1.Columns.Add("Province Code", pengaturan(0), HorizontalAlignment.Left)
    ListView1.Columns.Add("Province", pengaturan(20), HorizontalAlignment.Left)
    ListView1.Columns.Add("Kabupaten Code", pengaturan(0), HorizontalAlignment.Left)
    ListView1.Columns.Add("Kabupaten", pengaturan(20), HorizontalAlignment.Left)
    ListView1.Columns.Add("Kecamatan Code", pengaturan(0), HorizontalAlignment.Left)
    ListView1.Columns.Add("Kecamatan", pengaturan(15), HorizontalAlignment.Left)
    ListView1.Columns.Add("Desa Code", pengaturan(0), HorizontalAlignment.Left)
    ListView1.Columns.Add("Desa", pengaturan(15), HorizontalAlignment.Left)
    ListView1.Columns.Add("Price List #", pengaturan(15), HorizontalAlignment.Left)


    ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
  End Function
  ''' <summary>
  ''' Example: a width of 801 at 15 percent gives 120.15, and Int floors it to 120.
  ''' </summary>
  Public Function pengaturan(ByVal persen As Integer) As Integer
    Return Int((ListView1.Width * persen / 100))
  End Function
  ''' <summary>
  ''' Closes and reconnects on each call, then branches on jenis_query. "select" fills the list,
  ''' "count" returns the count as text, and "navigasi" sets the page label and buttons. It returns
  ''' "done", the count text, or "fail" when konek_database fails.
  ''' </summary>
  Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String

    Dim reader As MySqlDataReader
    Dim sethasil_function As String = ""

    connect.conn.Close()

    If konek_database() = True Then

      connect.conn.Open()

      Dim myCommand As New MySqlCommand(commandsql, connect.conn)

      Select Case jenis_query
        Case "select"
          ' Clearing first makes each page replace the previous one rather than append to it.
          ListView1.Items.Clear()
          reader = myCommand.ExecuteReader()
          Dim ab As Integer = 0
          Do While reader.Read

            item = ListView1.Items.Add(reader.GetString("area_code"))
            item.SubItems.Add(reader.GetString("kode_provinsi"))
            ' Each name column comes from a lookup helper that returns a "|"-separated string, of
            ' which the second field is used; the helpers are called once per row.
            item.SubItems.Add(Split(province_detail1(reader.GetString("kode_provinsi")), "|")(1))
            item.SubItems.Add(reader.GetString("kode_kabupaten"))
            item.SubItems.Add(Split(kabupaten_detail1(reader.GetString("kode_provinsi"), reader.GetString("kode_kabupaten")), "|")(1))
            item.SubItems.Add(reader.GetString("kode_kecamatan"))
            item.SubItems.Add(Split(kecamatan_detail1(reader.GetString("kode_provinsi"), reader.GetString("kode_kabupaten"), reader.GetString("kode_kecamatan")), "|")(1))
            item.SubItems.Add(reader.GetString("kode_desa"))
            item.SubItems.Add(Split(desa_detail1(reader.GetString("kode_provinsi"), reader.GetString("kode_kabupaten"), reader.GetString("kode_kecamatan"), reader.GetString("kode_desa")), "|")(1))
            item.SubItems.Add(reader.GetString("price_list"))


            ' Tag ends up holding the nomor column, which area_selectitem returns after the "|".
            item.Tag = reader.GetString(0)
            item.Tag = reader.GetString("nomor")
            ' Rows alternate Lavender and White in read order, starting with Lavender.
            If ab Mod 2 = 0 Then
              item.BackColor = Color.Lavender
            Else
              item.BackColor = Color.White
            End If
            ab = ab + 1
          Loop

          reader.Close()
          myCommand.Dispose()
          sethasil_function = "done"
        Case "count"
          jumlah_record = myCommand.ExecuteScalar
          ' Str puts a leading space before a non-negative number, so 250 is returned as " 250".
          sethasil_function = Str(jumlah_record)
          myCommand.Dispose()
        Case "navigasi"
          ' Example with 250 rows on the first page (offset 0, bound 100): the last branch
          ' applies, the label shows "1 - 100 dari 250", and first and previous are disabled. On
          ' the last page (offset 200, bound 250): the third branch applies, the label shows "201
          ' - 250 dari 250", and next and last are disabled.
          jumlah_record = myCommand.ExecuteScalar
          If jumlah_record < limit_awal Then
            ToolStripLabel1.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
            first1.Enabled = False
            previous1.Enabled = False
            next1.Enabled = False
            last1.Enabled = False
          ElseIf jumlah_record <= interval Then
            ToolStripLabel1.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
            first1.Enabled = False
            previous1.Enabled = False
            next1.Enabled = False
            last1.Enabled = False
          ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
            ToolStripLabel1.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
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
            ToolStripLabel1.Text = limit_awal + 1 & " - " & limit_akhir & " dari " & jumlah_record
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
          myCommand.Dispose()
          sethasil_function = "done"
        Case Else
          ' Any other query type runs through a reader that is closed without being read.
          reader = myCommand.ExecuteReader()
          reader.Close()
          myCommand.Dispose()
          sethasil_function = "done"
      End Select
      ' The connection is closed after every call, so the next call starts again from
      ' konek_database.
      connect.conn.Close()

    Else
      sethasil_function = "fail"
    End If
    Return sethasil_function
  End Function
  ''' <summary>
  ''' Only prepares the columns and the paging state; the list stays empty until a search or reset.
  ''' </summary>
  Private Sub area_list_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    DataGrid_datafield()
    ComboBox1.Text = "Area Code"
    TextBox1.Text = ""
    limit_awal = 0
    limit_akhir = interval
  End Sub
  Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
    limit_awal = 0
    limit_akhir = interval
    Dim commandsql: commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
    execute_commandsql(commandsql, "select", "")
    execute_commandsql(commandsql_umumqount, "navigasi", "")
  End Sub

  ''' <summary>
  ''' Jumps to the last page using jumlah_record from the most recent count.
  ''' </summary>
  Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
    ' Start of the last page. Example: 249 minus 249 Mod 100 gives 200 for 250 rows, and 300 rows
    ' also give 200. The row count of 250 returns every remaining row.
    If jumlah_record - interval > 0 Then
      limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
    Else
      limit_awal = 0
    End If
    ' Setting the bound to the count lands "navigasi" in the branch where the count equals the
    ' bound, which disables next and last.
    limit_akhir = jumlah_record
    Dim commandsql: commandsql = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
    execute_commandsql(commandsql, "select", "")
    execute_commandsql(commandsql_umumqount, "navigasi", "")
  End Sub

  ''' <summary>
  ''' Steps back one page and clamps at 0. Example: from offset 200 it goes to offset 100 with bound
  ''' 200.
  ''' </summary>
  Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
    If limit_awal - interval >= 0 Then
      limit_awal = limit_awal - interval
      limit_akhir = limit_awal + interval
    Else
      limit_awal = 0
      limit_akhir = interval
    End If
    Dim commandsql: commandsql = commandsql_umum & " limit " & limit_awal & "," & (interval)
    execute_commandsql(commandsql, "select", "")
    execute_commandsql(commandsql_umumqount, "navigasi", "")
  End Sub

  ''' <summary>
  ''' With 250 rows and a bound of 100: 200 &lt;= 250, so the bound becomes 200 and the offset 100.
  ''' A second click finds 300 &gt; 250, so the bound becomes 250, the offset 200, and the label
  ''' reads "201 - 250".
  ''' </summary>
  Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
    If limit_akhir + interval <= jumlah_record Then
      limit_akhir = limit_akhir + interval
      limit_awal = limit_akhir - interval
    Else
      limit_akhir = jumlah_record
      limit_awal = limit_awal + interval
    End If
    Dim commandsql: commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
    execute_commandsql(commandsql, "select", "")
    execute_commandsql(commandsql_umumqount, "navigasi", "")
  End Sub

  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    ' The search runs only for input longer than three characters; shorter input leaves the list
    ' as it is.
    If Len(TextBox1.Text) <= 3 Then
      Exit Sub
    End If

    limit_awal = 0
    limit_akhir = interval
    Dim commandsql As String
    ' The escaped keyword is wrapped in '%...%', so it matches anywhere in the field.
    Dim kata_kunci As String = MySqlHelper.EscapeString(TextBox1.Text)
    Select Case ComboBox1.Text
      Case "Area Code"
        ' Only this search sorts its results, by kode_provinsi; the name searches return rows in
        ' whatever order the join produces.
        commandsql_umum = "select * from area where area_code like '%" & kata_kunci & "%' order by kode_provinsi asc "
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then

        End If
        commandsql_umumqount = "select count(*) from area where area_code like '%" & kata_kunci & "%' "
        execute_commandsql(commandsql_umumqount, "navigasi", "")
      Case "Provinsi"


        ' Name searches find matching master codes and join area rows whose area_code starts with
        ' that code, so a province match brings in every area under that province.
        commandsql_umum = "select * from area a join (select kode_provinsi as kode from master_provinsi where nama_provinsi like '%" & kata_kunci & "%') b on a.area_code like concat(b.kode,'%') "
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then

        End If
        commandsql_umumqount = "select count(*) from area a join (select kode_provinsi as kode from master_provinsi where nama_provinsi like '%" & kata_kunci & "%') b on a.area_code like concat(b.kode,'%') "
        execute_commandsql(commandsql_umumqount, "navigasi", "")
      Case "Kabupaten"
        commandsql_umum = "select * from area a join (select concat(kode_provinsi,kode_kabupaten) as kode from master_kabupaten where nama_kabupaten like '%" & kata_kunci & "%') b on a.area_code like concat(b.kode,'%') "
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then

        End If
        commandsql_umumqount = "select count(*) from area a join (select concat(kode_provinsi,kode_kabupaten) as kode from master_kabupaten where nama_kabupaten like '%" & kata_kunci & "%') b on a.area_code like concat(b.kode,'%') "
        execute_commandsql(commandsql_umumqount, "navigasi", "")
      Case "Kecamatan"
        commandsql_umum = "select * from area a join (select concat(kode_provinsi,kode_kabupaten,kode_kecamatan) as kode from master_kecamatan where nama_kecamatan like '%" & kata_kunci & "%') b on a.area_code like concat(b.kode,'%') "
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then

        End If
        commandsql_umumqount = "select count(*) from area a join (select concat(kode_provinsi,kode_kabupaten,kode_kecamatan) as kode from master_kecamatan where nama_kecamatan like '%" & kata_kunci & "%') b on a.area_code like concat(b.kode,'%') "
        execute_commandsql(commandsql_umumqount, "navigasi", "")
      Case "Desa"
        ' Desa codes are complete, so this search compares equality instead of matching a prefix.
        commandsql_umum = "select * from area a join (select concat(kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa) as kode from master_desa where nama_desa like '%" & kata_kunci & "%') b on a.area_code = b.kode "
        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then

        End If
        commandsql_umumqount = "select count(*) from area a join (select concat(kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa) as kode from master_desa where nama_desa like '%" & kata_kunci & "%') b on a.area_code = b.kode "
        execute_commandsql(commandsql_umumqount, "navigasi", "")
      ' Any other ComboBox text runs nothing and leaves the previous queries in place for paging.
      Case Else

    End Select
  End Sub
  ''' <summary>
  ''' Resets paging and lists every area row; the count query runs only when the select returns
  ''' "done".
  ''' </summary>
  Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
    limit_awal = 0
    limit_akhir = interval
    TextBox1.Text = ""
    ' The where clause is true for every row with a non-null area_code.
    commandsql_umum = "select * from area where area.area_code = area.area_code "
    Dim commandsql As String
    commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
    If execute_commandsql(commandsql, "select", "") = "done" Then
      commandsql_umumqount = "select count(*) from area "
      execute_commandsql(commandsql_umumqount, "navigasi", "")
    Else

    End If
  End Sub

  ''' <summary>
  ''' Sorts only the rows already loaded for the current page, using the header prefix as the sort
  ''' state. A first click on a column sorts ascending; a repeat click on a column marked "&gt; "
  ''' sorts descending.
  ''' </summary>
  Private Sub ListView1_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
    Dim clickedCol As ColumnHeader = ListView1.Columns(e.Column)
    Dim NewSortOrder As SortOrder

    If m_SortingColumn Is Nothing Then

      ' New column. Sort ascending.
      NewSortOrder = SortOrder.Ascending
    Else
      ' See if this is the same column.
      If clickedCol.Equals(m_SortingColumn) Then
        ' Same column. Switch the sort order.
        If m_SortingColumn.Text.StartsWith("> ") Then
          NewSortOrder = SortOrder.Descending
        Else
          NewSortOrder = SortOrder.Ascending
        End If
      Else
        ' New column. Sort ascending.
        NewSortOrder = SortOrder.Ascending
      End If

      ' Remove the old sort indicator.
      m_SortingColumn.Text = _
          m_SortingColumn.Text.Substring(2)
    End If

    ' Display the new sort order.
    m_SortingColumn = clickedCol
    If NewSortOrder = SortOrder.Ascending Then
      m_SortingColumn.Text = "> " & m_SortingColumn.Text
    Else
      m_SortingColumn.Text = "< " & m_SortingColumn.Text
    End If

    ' Create a comparer.
    ListView1.ListViewItemSorter = New _
        ListViewComparer(e.Column, NewSortOrder)

    ' Sort.
    ListView1.Sort()
    'jikalau klolom di klik maka warna akan ke dalam default lalu semua di buat white
    ListView1.BackColor = Color.White
    'setelah di susun berdasarkan kolom di atas baru diatur kembali warna putih barisnya kebali
    For baris As Integer = 0 To ListView1.Items.Count - 1
      ' Restriping after the sort uses a light blue instead of the Lavender applied when rows are
      ' loaded.
      If baris Mod 2 = 0 Then
        ListView1.Items(baris).BackColor = Color.FromArgb(223, 237, 254)
      Else
        ListView1.Items(baris).BackColor = Color.White
      End If
    Next
  End Sub

  Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

  End Sub

  ''' <summary>
  ''' Rebuilds the columns so their percentage widths follow the new form width.
  ''' </summary>
  Private Sub location_list_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
    DataGrid_datafield()
  End Sub

  Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
    If e.KeyChar = Chr(Keys.Enter) Then
      ' Calls the search handler directly; it does not read sender or e, so Nothing is accepted.
      Button1_Click(Nothing, Nothing)
    End If
  End Sub

  Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

  End Sub

  ''' <summary>
  ''' Joins the text of every column of the selected row with "|", giving ten fields and nine
  ''' separators. The form closes even without a selection: value is then "", or unchanged if the
  ''' list is empty.
  ''' </summary>
  Private Sub ListView1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
    If ListView1.Items.Count <> 0 Then
      value = ""
      If ListView1.Items.Count <> 0 Then
        If ListView1.SelectedItems.Count <> 0 Then
          For c = 0 To ListView1.Columns.Count - 1
            If c = 0 Then
              value = ListView1.SelectedItems(0).Text
            Else
              value = value & ListView1.SelectedItems(0).SubItems(c).Text
            End If

            If c <> ListView1.Columns.Count - 1 Then
              value = value & "|"
            End If
          Next
          Me.Close()
          Me.Close()
        End If
      End If
    End If
    Me.Close()
  End Sub

  ''' <summary>
  ''' Does the same as a double-click, except that it returns without closing when the list is empty
  ''' or no row is selected.
  ''' </summary>
  Private Sub ListView1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListView1.KeyPress
    If e.KeyChar = Chr(Keys.Enter) Then
      If ListView1.Items.Count = 0 Then
        Exit Sub
      End If
      If ListView1.SelectedItems.Count = 0 Then
        Exit Sub
      End If
      If ListView1.Items.Count <> 0 Then
        value = ""
        If ListView1.Items.Count <> 0 Then
          If ListView1.SelectedItems.Count <> 0 Then
            For c = 0 To ListView1.Columns.Count - 1
              If c = 0 Then
                value = ListView1.SelectedItems(0).Text
              Else
                value = value & ListView1.SelectedItems(0).SubItems(c).Text
              End If

              If c <> ListView1.Columns.Count - 1 Then
                value = value & "|"
              End If
            Next
            Me.Close()
            Me.Close()
          End If
        End If
      End If
      Me.Close()
    End If
  End Sub

  Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
    ' Enter in the field selector moves focus to the search box so typing can continue there.
    If e.KeyChar = Chr(Keys.Enter) Then
      TextBox1.Focus()
    End If
  End Sub
End Class
