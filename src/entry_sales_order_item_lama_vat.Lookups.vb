' Lookup handlers for a sales-order entry form. Each lookup button fills a list_data dialog from
' one MySQL sales table, filtered by codes already chosen on the form, and copies the picked row
' back into a combo box and label. The filters chain in order: TM needs the ASM text and the
' kode_provinsi and kode_kabupaten tags, DB also needs the TM code, PD also needs the DB code, and
' 2 in 1 needs the TM code but not DB, so the boxes should be filled in that order. Typing "?" in
' a combo box runs its lookup, the shared connection conn is closed before and after each query,
' and a helper pads order numbers with zeros.
Imports MySql.Data.MySqlClient
Partial Public Class entry_sales_order_item_lama_vat
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Focus target when a tab character reaches Button10.
    ''' </summary>
    Friend WithEvents Button3 As System.Windows.Forms.Button

    Private Sub ComboBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox5.KeyPress
        ' Chr(63) is the "?" character, used as a keyboard shortcut that opens this box's lookup
        ' (here through Button7_Click) without the mouse.
        If e.KeyChar = Chr(63) Then
            Call Button7_Click(Nothing, Nothing)
            ' Runs only after the modal lookup has closed, and replaces the keystroke so the "?"
            ' is not typed into the box.
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Lists rows from sales_tm that match the ASM code typed in ComboBox2 and the kode_provinsi
    ''' and kode_kabupaten codes held in the Tags of ComboBox3 and ComboBox5. It then writes the
    ''' pick into ComboBox6 and Label14. conn is closed first because the form shares it, and
    ''' MySqlConnection.Open throws if the connection is already open.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'manggil data di database
        Call conn.Close()
        Dim listdata As New list_data
        listdata.Text = "Master TM"
        listdata.Label155.Text = "List Of Data"
        listdata.ListView1.Columns.Clear()
        'seting mode view listview
        listdata.ListView1.View = View.Details
        listdata.ListView1.GridLines = True
        listdata.ListView1.Scrollable = True
        listdata.ListView1.FullRowSelect = True
        'seting header
        listdata.ListView1.Columns.Add("TM code", pengaturan1(25), HorizontalAlignment.Left)
        listdata.ListView1.Columns.Add("TM name", pengaturan1(75), HorizontalAlignment.Left)
        listdata.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        'memasukkan data dari tabel ke listview
        listdata.ListView1.Items.Clear()
        ' Records the same 25 and 75 that size the two columns through pengaturan1, as a
        ' pipe-separated pair kept on the list for list_data.
        listdata.ListView1.Tag = "25|75"
        Call conn.Open()
        ' The filters use whatever the earlier boxes hold at this moment, so those choices must be
        ' made first for rows to match; parameters keep that text out of the SQL string.
        Dim sqlstring As String = "select *from sales_tm where kode_asm = @kode_asm and kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten"
        Dim command As New MySqlCommand(sqlstring, conn)
        command.Parameters.AddWithValue("@kode_asm", Me.ComboBox2.Text)
        ' Tag is an Object, so Convert.ToString turns it into the string parameter; these Tags
        ' must already have been set by earlier selections.
        command.Parameters.AddWithValue("@kode_provinsi", Convert.ToString(Me.ComboBox3.Tag))
        command.Parameters.AddWithValue("@kode_kabupaten", Convert.ToString(Me.ComboBox5.Tag))
        Dim reader As MySqlDataReader = command.ExecuteReader
        Dim a As Integer = 0
        While reader.Read
            ' item is not local to this method; it is rebound to each new row that Items.Add
            ' returns.
            item = listdata.ListView1.Items.Add(reader.GetString("kode_tm"))
            item.SubItems.Add(reader.GetString("nama_tm"))
            item.Tag = reader.GetString(0)
            ' Because the list was cleared and a counts rows from 0, Items(a) is the row just
            ' added, and its Tag ends up holding the nomor column.
            listdata.ListView1.Items(a).Tag = reader.GetString("nomor")
            ' Even values of a (rows 0, 2 and 4, which are the 1st, 3rd and 5th shown) get light
            ' blue and odd values get white, which gives striped rows.
            If a Mod 2 = 0 Then 'nomor ganjil 
                listdata.ListView1.Items(a).BackColor = Color.FromArgb((CType(223, Byte)), (CType(237, Byte)), (CType(254, Byte)))
            Else 'nomor genap
                listdata.ListView1.Items(a).BackColor = Color.White
            End If
            a = a + 1
        End While
        ' The reader is closed before the connection, and conn is closed before the modal dialog
        ' so it is not held open while the user browses.
        reader.Close()
        command.Dispose()
        conn.Close()
        ' Preselects the first row so the dialog opens with a default choice; this is skipped on
        ' an empty result because row 0 would not exist.
        If Not listdata.ListView1.Items.Count = 0 Then
            listdata.ListView1.Items(0).Selected = True
        End If
        'menampilkan list_data
        Call listdata.ShowDialog()

        ' listdata.value stays empty when nothing is picked; otherwise it holds two pipe-separated
        ' parts. For "T01|X" the box text becomes T01, and both its Tag and Label14 become X. A
        ' non-empty value must contain a pipe for index 1 to exist.
        If Not listdata.value = "" Then
            Me.ComboBox6.Text = Split(listdata.value, "|")(0)
            Me.ComboBox6.Tag = Split(listdata.value, "|")(1)
            Me.Label14.Text = Split(listdata.value, "|")(1)
        End If
    End Sub

    ''' <summary>
    ''' "?" in the TM box opens the TM lookup above.
    ''' </summary>
    Private Sub ComboBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox6.KeyPress
        If e.KeyChar = Chr(63) Then
            Call Button1_Click(Nothing, Nothing)
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Follows the same flow as the TM lookup, but over sales_db and with the TM code from
    ''' ComboBox6.Text added as a filter; the result goes to ComboBox7 and Label22.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        'manggil data di database
        Call conn.Close()
        Dim listdata As New list_data
        listdata.Text = "Master DB"
        listdata.Label155.Text = "List Of Data"
        listdata.ListView1.Columns.Clear()
        'seting mode view listview
        listdata.ListView1.View = View.Details
        listdata.ListView1.GridLines = True
        listdata.ListView1.Scrollable = True
        listdata.ListView1.FullRowSelect = True
        'seting header
        listdata.ListView1.Columns.Add("DB code", pengaturan1(25), HorizontalAlignment.Left)
        listdata.ListView1.Columns.Add("DB name", pengaturan1(75), HorizontalAlignment.Left)
        listdata.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        'memasukkan data dari tabel ke listview
        listdata.ListView1.Items.Clear()
        listdata.ListView1.Tag = "25|75"
        Call conn.Open()
        Dim sqlstring As String = "select *from sales_db where kode_asm = @kode_asm and kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten and kode_tm = @kode_tm"
        Dim command As New MySqlCommand(sqlstring, conn)
        command.Parameters.AddWithValue("@kode_asm", Me.ComboBox2.Text)
        command.Parameters.AddWithValue("@kode_provinsi", Convert.ToString(Me.ComboBox3.Tag))
        command.Parameters.AddWithValue("@kode_kabupaten", Convert.ToString(Me.ComboBox5.Tag))
        ' Uses the TM box's Text rather than its Tag, because the TM pick copies the code part
        ' into Text.
        command.Parameters.AddWithValue("@kode_tm", Me.ComboBox6.Text)
        Dim reader As MySqlDataReader = command.ExecuteReader
        Dim a As Integer = 0
        While reader.Read
            item = listdata.ListView1.Items.Add(reader.GetString("kode_db"))
            item.SubItems.Add(reader.GetString("nama_db"))
            item.Tag = reader.GetString(0)
            listdata.ListView1.Items(a).Tag = reader.GetString("nomor")
            If a Mod 2 = 0 Then 'nomor ganjil 
                listdata.ListView1.Items(a).BackColor = Color.FromArgb((CType(223, Byte)), (CType(237, Byte)), (CType(254, Byte)))
            Else 'nomor genap
                listdata.ListView1.Items(a).BackColor = Color.White
            End If
            a = a + 1
        End While
        reader.Close()
        command.Dispose()
        conn.Close()
        If Not listdata.ListView1.Items.Count = 0 Then
            listdata.ListView1.Items(0).Selected = True
        End If
        'menampilkan list_data
        Call listdata.ShowDialog()

        If Not listdata.value = "" Then
            Me.ComboBox7.Text = Split(listdata.value, "|")(0)
            Me.ComboBox7.Tag = Split(listdata.value, "|")(1)
            Me.Label22.Text = Split(listdata.value, "|")(1)
        End If
    End Sub

    ''' <summary>
    ''' "?" in the DB box opens the DB lookup.
    ''' </summary>
    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        If e.KeyChar = Chr(63) Then
            Call Button6_Click(Nothing, Nothing)
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Follows the same flow over sales_pd, filtered by both the TM code in ComboBox6 and the DB
    ''' code in ComboBox7, so both must be picked first; the result goes to ComboBox8 and Label23.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        'manggil data di database
        Call conn.Close()
        Dim listdata As New list_data
        listdata.Text = "Master PD"
        listdata.Label155.Text = "List Of Data"
        listdata.ListView1.Columns.Clear()
        'seting mode view listview
        listdata.ListView1.View = View.Details
        listdata.ListView1.GridLines = True
        listdata.ListView1.Scrollable = True
        listdata.ListView1.FullRowSelect = True
        'seting header
        listdata.ListView1.Columns.Add("PD code", pengaturan1(25), HorizontalAlignment.Left)
        listdata.ListView1.Columns.Add("PD name", pengaturan1(75), HorizontalAlignment.Left)
        listdata.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        'memasukkan data dari tabel ke listview
        listdata.ListView1.Items.Clear()
        listdata.ListView1.Tag = "25|75"
        Call conn.Open()
        Dim sqlstring As String = "select *from sales_pd where kode_asm = @kode_asm and kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten and kode_tm = @kode_tm and kode_db = @kode_db"
        Dim command As New MySqlCommand(sqlstring, conn)
        command.Parameters.AddWithValue("@kode_asm", Me.ComboBox2.Text)
        command.Parameters.AddWithValue("@kode_provinsi", Convert.ToString(Me.ComboBox3.Tag))
        command.Parameters.AddWithValue("@kode_kabupaten", Convert.ToString(Me.ComboBox5.Tag))
        command.Parameters.AddWithValue("@kode_tm", Me.ComboBox6.Text)
        command.Parameters.AddWithValue("@kode_db", Me.ComboBox7.Text)
        Dim reader As MySqlDataReader = command.ExecuteReader
        Dim a As Integer = 0
        While reader.Read
            item = listdata.ListView1.Items.Add(reader.GetString("kode_pd"))
            item.SubItems.Add(reader.GetString("nama_pd"))
            item.Tag = reader.GetString(0)
            listdata.ListView1.Items(a).Tag = reader.GetString("nomor")
            If a Mod 2 = 0 Then 'nomor ganjil 
                listdata.ListView1.Items(a).BackColor = Color.FromArgb((CType(223, Byte)), (CType(237, Byte)), (CType(254, Byte)))
            Else 'nomor genap
                listdata.ListView1.Items(a).BackColor = Color.White
            End If
            a = a + 1
        End While
        reader.Close()
        command.Dispose()
        conn.Close()
        If Not listdata.ListView1.Items.Count = 0 Then
            listdata.ListView1.Items(0).Selected = True
        End If
        'menampilkan list_data
        Call listdata.ShowDialog()

        If Not listdata.value = "" Then
            Me.ComboBox8.Text = Split(listdata.value, "|")(0)
            Me.ComboBox8.Tag = Split(listdata.value, "|")(1)
            Me.Label23.Text = Split(listdata.value, "|")(1)
        End If
    End Sub

    ''' <summary>
    ''' "?" in the PD box opens the PD lookup.
    ''' </summary>
    Private Sub ComboBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox8.KeyPress
        If e.KeyChar = Chr(63) Then
            Call Button10_Click(Nothing, Nothing)
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Follows the same flow over sales_twoinone. It filters on the TM code but not the DB code, so
    ''' it can run right after a TM pick; the result goes to ComboBox9 and Label29.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        'manggil data di database
        Call conn.Close()
        Dim listdata As New list_data
        listdata.Text = "Master 2 in 1"
        listdata.Label155.Text = "List Of Data"
        listdata.ListView1.Columns.Clear()
        'seting mode view listview
        listdata.ListView1.View = View.Details
        listdata.ListView1.GridLines = True
        listdata.ListView1.Scrollable = True
        listdata.ListView1.FullRowSelect = True
        'seting header
        listdata.ListView1.Columns.Add("2/1 code", pengaturan1(25), HorizontalAlignment.Left)
        listdata.ListView1.Columns.Add("2/1 name", pengaturan1(75), HorizontalAlignment.Left)
        listdata.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        'memasukkan data dari tabel ke listview
        listdata.ListView1.Items.Clear()
        listdata.ListView1.Tag = "25|75"
        Call conn.Open()
        Dim sqlstring As String = "select *from sales_twoinone where kode_asm = @kode_asm and kode_provinsi = @kode_provinsi and kode_kabupaten = @kode_kabupaten and kode_tm = @kode_tm"
        Dim command As New MySqlCommand(sqlstring, conn)
        command.Parameters.AddWithValue("@kode_asm", Me.ComboBox2.Text)
        command.Parameters.AddWithValue("@kode_provinsi", Convert.ToString(Me.ComboBox3.Tag))
        command.Parameters.AddWithValue("@kode_kabupaten", Convert.ToString(Me.ComboBox5.Tag))
        command.Parameters.AddWithValue("@kode_tm", Me.ComboBox6.Text)
        Dim reader As MySqlDataReader = command.ExecuteReader
        Dim a As Integer = 0
        While reader.Read
            item = listdata.ListView1.Items.Add(reader.GetString("kode_twoinone"))
            item.SubItems.Add(reader.GetString("nama_twoinone"))
            item.Tag = reader.GetString(0)
            listdata.ListView1.Items(a).Tag = reader.GetString("nomor")
            If a Mod 2 = 0 Then 'nomor ganjil 
                listdata.ListView1.Items(a).BackColor = Color.FromArgb((CType(223, Byte)), (CType(237, Byte)), (CType(254, Byte)))
            Else 'nomor genap
                listdata.ListView1.Items(a).BackColor = Color.White
            End If
            a = a + 1
        End While
        reader.Close()
        command.Dispose()
        conn.Close()
        If Not listdata.ListView1.Items.Count = 0 Then
            listdata.ListView1.Items(0).Selected = True
        End If
        'menampilkan list_data
        Call listdata.ShowDialog()

        If Not listdata.value = "" Then
            Me.ComboBox9.Text = Split(listdata.value, "|")(0)
            Me.ComboBox9.Tag = Split(listdata.value, "|")(1)
            Me.Label29.Text = Split(listdata.value, "|")(1)
        End If
    End Sub

    ''' <summary>
    ''' "?" in the 2 in 1 box opens the 2 in 1 lookup.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        If e.KeyChar = Chr(63) Then
            Call Button9_Click(Nothing, Nothing)
            e.KeyChar = ""
        End If
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        ' customer_list is used through its default instance. Its Tag is set to
        ' "entry_sales_order" before the modal ShowDialog so the value is in place when the list
        ' opens; nothing is read back from it here.
        customer_list.Tag = "entry_sales_order"
        customer_list.ShowDialog()
    End Sub

    ''' <summary>
    ''' "?" in the customer box opens the customer list.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        If e.KeyChar = Chr(63) Then
            Call Button11_Click(Nothing, Nothing)
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Left-pads a value with zeros to seven characters. The loop runs from the current length up
    ''' to 6, so "45" gets five zeros and becomes "0000045", and a six-character value gets one. A
    ''' value of seven or more characters skips the loop and comes back unchanged.
    ''' </summary>
    Function cekno_order(ByVal nilai As String) As String
        For i = Len(nilai) To 6
            nilai = "0" & nilai
        Next
        cekno_order = nilai
    End Function

    Private Sub Button10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Button10.KeyPress
        ' Chr(9) is the tab character; when it arrives here, focus jumps to Button3 instead of
        ' following the tab order.
        If e.KeyChar = Chr(9) Then
            Me.Button3.Focus()
        End If
    End Sub

    Private Sub Button5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Button5.KeyPress
        ' Likewise, a tab character on Button5 moves focus to TextBox1.
        If e.KeyChar = Chr(9) Then
            Me.TextBox1.Focus()
        End If
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

End Class
