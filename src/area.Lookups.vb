' Lookup buttons for the area form. Each button opens a list_data dialog filled from one MySQL
' table and copies the picked row back into a combo box. The Kecamatan and Desa lookups filter by
' the codes already stored in the Tag of the combo boxes above them, so ComboBox1 and ComboBox2
' (and ComboBox3 for Desa) must be chosen first. The price list lookup reads the whole table. All
' three share the form's conn connection, which they reopen each time, and use the shared item
' field as a row cursor.
Imports MySql.Data.MySqlClient

Partial Public Class area
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the row most recently added by whichever lookup loop is running; it carries no meaning
    ''' outside those loops.
    ''' </summary>
    Private item As ListViewItem

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Closing first means the Open below never meets a connection that earlier code left open;
        ' closing an already-closed connection does nothing.
        conn.Close()
        Dim cmd As MySqlCommand
        Dim q As String
        Dim number As Integer
        Dim r As MySqlDataReader

        Dim frm As New list_data
        frm.Text = "Master Kecamatan"
        frm.Label155.Text = "List Of Data"
        ' ukuran kolom tabel
        frm.ListView1.Columns.Clear()
        ' buat tabel bergaris dan full row select
        frm.ListView1.View = View.Details
        frm.ListView1.GridLines = True
        frm.ListView1.Scrollable = True
        frm.ListView1.FullRowSelect = True
        ' buat header tabel
        ' buat kolom header tabel
        frm.ListView1.Columns.Add("Province Code", pengaturan1(15), HorizontalAlignment.Left)
        frm.ListView1.Columns.Add("Province Name", pengaturan1(20), HorizontalAlignment.Left)
        frm.ListView1.Columns.Add("Kabupaten Code", pengaturan1(15), HorizontalAlignment.Left)
        frm.ListView1.Columns.Add("Kabupaten Name", pengaturan1(20), HorizontalAlignment.Left)
        frm.ListView1.Columns.Add("Kecamatan Code", pengaturan1(15), HorizontalAlignment.Left)
        frm.ListView1.Columns.Add("Kecamatan Name", pengaturan1(15), HorizontalAlignment.Left)
        ' pasang gambar pengurut pd kolom
        frm.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        ' bersihkan List View
        frm.ListView1.Items.Clear()
        ' Pipe-separated list with one value per column, in column order, kept on the list view
        ' itself.
        frm.ListView1.Tag = "15|20|15|20|15|20"
        conn.Open()
        q = "select *from master_kecamatan where kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten"
        cmd = New MySqlCommand(q, conn)
        ' Convert.ToString turns an unset Tag (Nothing) into an empty string, so the query then
        ' matches only rows with an empty code instead of failing.
        cmd.Parameters.AddWithValue("@kode_provinsi", Convert.ToString(ComboBox1.Tag))
        cmd.Parameters.AddWithValue("@kode_kabupaten", Convert.ToString(ComboBox2.Tag))
        r = cmd.ExecuteReader
        Try
        ' number mirrors the index of the row just added; this holds because the list was cleared
        ' before the loop and Add appends.
        number = 0
        ' baca data
        Do While r.Read
            item = frm.ListView1.Items.Add((r.GetString("kode_provinsi")))
            ' The helper's result is split on "|" and field 1 is shown as the name; a result
            ' without any "|" makes the (1) index throw.
            item.SubItems.Add(Split(province_detail1(r.GetString("kode_provinsi")), "|")(1))
            item.SubItems.Add(r.GetString("kode_kabupaten"))
            item.SubItems.Add(Split(kabupaten_detail1(r.GetString("kode_provinsi"), r.GetString("kode_kabupaten")), "|")(1))
            item.SubItems.Add(r.GetString("kode_kecamatan"))
            item.SubItems.Add(r.GetString("nama_kecamatan"))
            ' The row's nomor key rides in the item's Tag, alongside the visible columns.
            frm.ListView1.Items(number).Tag = r.GetString("nomor")
            ' Even rows get light blue and odd rows white: row 0 is blue, row 1 white, row 2 blue
            ' again.
            If number Mod 2 = 0 Then
                frm.ListView1.Items(number).BackColor = System.Drawing.Color.FromArgb(223, 237, 254)
            Else
                frm.ListView1.Items(number).BackColor = System.Drawing.Color.White
            End If
            number = number + 1
        Loop
        Finally
            ' Runs even when a GetString call throws, for example on a NULL column, so the reader
            ' is closed before the shared connection is used again.
            r.Close()
            cmd.Dispose()
        End Try
        ' jika list-nya tdk kosong
        If frm.ListView1.Items.Count <> 0 Then
            frm.ListView1.Items(0).Selected = True
        End If
        frm.ShowDialog()
        ' An empty or Nothing value means no row was picked, because VB compares Nothing as equal
        ' to "".
        If frm.value <> "" Then
            ' Fields 5 and 4 line up with the Kecamatan Name and Code columns, so the combo shows
            ' the name and keeps the code in Tag, where Button5 reads it as a filter.
            ComboBox3.Text = Split(frm.value, "|")(5)
            ComboBox3.Tag = Split(frm.value, "|")(4)
        End If
        frm.Dispose()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        conn.Close()
        Dim cmd As MySqlCommand
        Dim q As String
        Dim number As Integer
        Dim r As MySqlDataReader

        Dim frm As New list_data
        frm.Text = "Master Desa"
        frm.Label155.Text = "List Of Data"
        ' ukuran kolom tabel
        frm.ListView1.Columns.Clear()
        ' buat tabel bergaris dan full row select
        frm.ListView1.View = View.Details
        frm.ListView1.GridLines = True
        frm.ListView1.Scrollable = True
        frm.ListView1.FullRowSelect = True
        ' buat header tabel
        ' buat kolom header tabel
        frm.ListView1.Columns.Add("Province Code", pengaturan1(10), HorizontalAlignment.Left)
        frm.ListView1.Columns.Add("Province Name", pengaturan1(15), HorizontalAlignment.Left)
        frm.ListView1.Columns.Add("Kabupaten Code", pengaturan1(10), HorizontalAlignment.Left)
        frm.ListView1.Columns.Add("Kabupaten Name", pengaturan1(15), HorizontalAlignment.Left)
        frm.ListView1.Columns.Add("Kecamatan Code", pengaturan1(10), HorizontalAlignment.Left)
        frm.ListView1.Columns.Add("Kecamatan Name", pengaturan1(15), HorizontalAlignment.Left)
        frm.ListView1.Columns.Add("Desa Code", pengaturan1(10), HorizontalAlignment.Left)
        frm.ListView1.Columns.Add("Desa Name", pengaturan1(15), HorizontalAlignment.Left)
        ' pasang gambar pengurut pd kolom
        frm.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        ' bersihkan List View
        frm.ListView1.Items.Clear()
        frm.ListView1.Tag = "10|15|10|15|10|15|10|15"
        conn.Open()
        ' Adds the kecamatan code from ComboBox3.Tag as a third filter, so a Button4 pick is
        ' needed first for the list to match anything.
        q = "select *from master_desa where kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten and kode_kecamatan = @kode_kecamatan"
        cmd = New MySqlCommand(q, conn)
        cmd.Parameters.AddWithValue("@kode_provinsi", Convert.ToString(ComboBox1.Tag))
        cmd.Parameters.AddWithValue("@kode_kabupaten", Convert.ToString(ComboBox2.Tag))
        cmd.Parameters.AddWithValue("@kode_kecamatan", Convert.ToString(ComboBox3.Tag))
        r = cmd.ExecuteReader
        Try
        number = 0
        ' baca data
        Do While r.Read
            item = frm.ListView1.Items.Add((r.GetString("kode_provinsi")))
            item.SubItems.Add(Split(province_detail1(r.GetString("kode_provinsi")), "|")(1))
            item.SubItems.Add(r.GetString("kode_kabupaten"))
            item.SubItems.Add(Split(kabupaten_detail1(r.GetString("kode_provinsi"), r.GetString("kode_kabupaten")), "|")(1))
            item.SubItems.Add(r.GetString("kode_kecamatan"))
            ' Each row makes three name lookups, one per level; each result is split on "|" and
            ' field 1 is taken, as in the province and kabupaten columns.
            item.SubItems.Add(Split(kecamatan_detail1(r.GetString("kode_provinsi"), r.GetString("kode_kabupaten"), r.GetString("kode_kecamatan")), "|")(1))
            item.SubItems.Add(r.GetString("kode_desa"))
            item.SubItems.Add(r.GetString("nama_desa"))
            frm.ListView1.Items(number).Tag = r.GetString("nomor")
            If number Mod 2 = 0 Then
                frm.ListView1.Items(number).BackColor = System.Drawing.Color.FromArgb(223, 237, 254)
            Else
                frm.ListView1.Items(number).BackColor = System.Drawing.Color.White
            End If
            number = number + 1
        Loop
        Finally
            r.Close()
            cmd.Dispose()
        End Try
        ' jika list-nya tdk kosong
        If frm.ListView1.Items.Count <> 0 Then
            frm.ListView1.Items(0).Selected = True
        End If
        frm.ShowDialog()
        If frm.value <> "" Then
            ' Fields 7 and 6 line up with the Desa Name and Code columns.
            ComboBox4.Text = Split(frm.value, "|")(7)
            ComboBox4.Tag = Split(frm.value, "|")(6)
        End If
        frm.Dispose()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        conn.Close()
        Dim cmd As MySqlCommand
        Dim q As String
        Dim number As Integer
        Dim r As MySqlDataReader

        Dim frm As New list_data
        frm.Text = "Master Price List"
        frm.Label155.Text = "List Of Data"
        ' ukuran kolom tabel
        frm.ListView1.Columns.Clear()
        ' buat tabel bergaris dan full row select
        frm.ListView1.View = View.Details
        frm.ListView1.GridLines = True
        frm.ListView1.Scrollable = True
        frm.ListView1.FullRowSelect = True
        ' buat header tabel
        ' buat kolom header tabel
        frm.ListView1.Columns.Add("Price List #", pengaturan1(10), HorizontalAlignment.Left)
        frm.ListView1.Columns.Add("Term Code", pengaturan1(10), HorizontalAlignment.Left)
        frm.ListView1.Columns.Add("Term Name", pengaturan1(20), HorizontalAlignment.Left)
        frm.ListView1.Columns.Add("Product Code", pengaturan1(10), HorizontalAlignment.Left)
        frm.ListView1.Columns.Add("Product Name", pengaturan1(20), HorizontalAlignment.Left)
        frm.ListView1.Columns.Add("Price", pengaturan1(10), HorizontalAlignment.Right)
        frm.ListView1.Columns.Add("Category", pengaturan1(5), HorizontalAlignment.Left)
        frm.ListView1.Columns.Add("Valid Sales", pengaturan1(5), HorizontalAlignment.Left)
        frm.ListView1.Columns.Add("Note", pengaturan1(10), HorizontalAlignment.Left)
        ' pasang gambar pengurut pd kolom
        frm.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        ' bersihkan List View
        frm.ListView1.Items.Clear()
        frm.ListView1.Tag = "10|10|20|10|20|10|5|5|10"
        conn.Open()
        ' No filter: every price list row is loaded, whatever the combo boxes hold.
        q = "select *from price_list "
        cmd = New MySqlCommand(q, conn)
        r = cmd.ExecuteReader
        Try
        number = 0
        ' baca data
        Do While r.Read
            item = frm.ListView1.Items.Add((r.GetString("price_list_number")))
            item.SubItems.Add(r.GetString("term_code"))
            item.SubItems.Add(r.GetString("term_name"))
            item.SubItems.Add(r.GetString("product_code"))
            item.SubItems.Add(r.GetString("product_name"))
            ' Price passes through format_currency before display, so a leading dot and any later
            ' dots are dropped.
            item.SubItems.Add(format_currency(r.GetString("price")))
            ' Category codes "0" to "3" become labels; any other value, such as "7", shows "-".
            Select Case r.GetString("category")
                Case "0"
                    item.SubItems.Add("Consumen")
                Case "1"
                    item.SubItems.Add("Coordinator")
                Case "2"
                    item.SubItems.Add("Dealer")
                Case "3"
                    item.SubItems.Add("Other")
                Case Else
                    item.SubItems.Add("-")
            End Select
            item.SubItems.Add(r.GetString("valid_sales"))
            item.SubItems.Add(r.GetString("note"))
            item.Tag = r.GetString("nomor")
            frm.ListView1.Items(number).Tag = r.GetString("nomor")
            If number Mod 2 = 0 Then
                frm.ListView1.Items(number).BackColor = System.Drawing.Color.FromArgb(223, 237, 254)
            Else
                frm.ListView1.Items(number).BackColor = System.Drawing.Color.White
            End If
            number = number + 1
        Loop
        Finally
            r.Close()
            cmd.Dispose()
        End Try
        ' jika list-nya tdk kosong
        If frm.ListView1.Items.Count <> 0 Then
            frm.ListView1.Items(0).Selected = True
        End If
        frm.ShowDialog()
        If frm.value <> "" Then
            ' Only field 0, the price list number, is copied back; ComboBox5.Tag keeps whatever it
            ' held before.
            ComboBox5.Text = Split(frm.value, "|")(0)
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the text unchanged unless its first character is a dot; empty text and Nothing both
    ''' have Len 0 and pass straight through.
    ''' </summary>
    Public Function format_currency(ByVal nilaitxt As String) As String
        If Len(nilaitxt) > 0 Then
            If nilaitxt.Substring(0, 1) = "." Then
                ' Replace with start 1 and the default count removes every dot, not only the
                ' leading one: ".1.250" becomes "1250".
                nilaitxt = Replace(nilaitxt, ".", "", 1)
            End If
        End If
        Return nilaitxt
    End Function


End Class
