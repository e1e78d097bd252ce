Imports MySql.Data.MySqlClient
Partial Public Class entry_sales_order_item_lama_vat
    Inherits System.Windows.Forms.Form

    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                Dim port, user, pass, server As String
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

    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        execute_commandsql = ""
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            Dim com As MySqlCommand
            com = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "count"
                    execute_commandsql = Str(CInt(com.ExecuteScalar))
                    com.Dispose()
                Case Else
                    Dim drx As MySqlDataReader
                    drx = com.ExecuteReader
                    drx.Close()
                    com.Dispose()
                    execute_commandsql = "done"
            End Select
            conn.Close()
            conn2.Close()
        Else
            execute_commandsql = "fail"
        End If
    End Function

    ''' <summary>
    ''' Columns in the order the grid code reads them: 0 product code, 1 name, 2 VAT, 3 quantity,
    ''' 4 unit, 5 taxable, 6 term, 7 unit price, 8 total.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        With ListView1.Columns
            .Add("Product Code", pengaturan(12))
            .Add("Product Name", pengaturan(21))
            .Add("VAT", pengaturan(6))
            .Add("Quantity", pengaturan(8))
            .Add("Unit", pengaturan(8))
            .Add("Taxable", pengaturan(8))
            .Add("Term", pengaturan(8))
            .Add("Unit Price", pengaturan(12))
            .Add("Total", pengaturan(13))
        End With
    End Function

    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function

    Public Function pengaturan1(ByVal persen As Integer) As Integer
        Return Int(list_data.ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Fills the grid with 100 empty rows. Each cell's Tag is its column number, which
    ''' ListView1_MouseClick matches to find the clicked column.
    ''' </summary>
    Sub daftar_form_kosong()
        ListView1.Items.Clear()
        For i As Integer = 0 To 99
            lvItem = ListView1.Items.Add("")
            lvItem.Tag = ""
            For j As Integer = 1 To ListView1.Columns.Count - 1
                lvItem.SubItems.Add("")
            Next
            For j As Integer = 0 To lvItem.SubItems.Count - 1
                lvItem.SubItems(j).Tag = j
            Next
        Next
    End Sub

    ''' <summary>
    ''' Empties the form for the next order, after a save or a cancel. The branch stays.
    ''' </summary>
    Sub form_baru_lagi()
        TextBox1.Text = ""
        ComboBox1.Text = ""
        ComboBox1.Tag = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
        ComboBox3.Tag = ""
        ComboBox5.Text = ""
        ComboBox5.Tag = ""
        ComboBox6.Text = ""
        ComboBox7.Text = ""
        ComboBox8.Text = ""
        ComboBox9.Text = ""
        Label17.Text = ""
        Label18.Text = ""
        Label3.Text = ""
        Label14.Text = ""
        Label22.Text = ""
        Label23.Text = ""
        Label24.Text = ""
        Label29.Text = ""
        TextBox4.Text = "0"
        daftar_form_kosong()
        jumlah_subtotal()
        button = 1
        cek_batal = False
        ListView1.Items(0).Selected = True
        TextBox42.Text = ""
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Lookup for the kabupaten of the province in ComboBox3.Tag; the pick puts the name in
    ''' ComboBox5 and the code in its Tag, as the edit load does.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        conn.Close()
        Dim listdata As New list_data
        listdata.Text = "Master Kabupaten"
        listdata.Label155.Text = "List Of Data"
        listdata.ListView1.Columns.Clear()
        listdata.ListView1.View = View.Details
        listdata.ListView1.GridLines = True
        listdata.ListView1.Scrollable = True
        listdata.ListView1.FullRowSelect = True
        listdata.ListView1.Columns.Add("Kabupaten code", pengaturan1(25), HorizontalAlignment.Left)
        listdata.ListView1.Columns.Add("Kabupaten name", pengaturan1(75), HorizontalAlignment.Left)
        listdata.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        listdata.ListView1.Items.Clear()
        listdata.ListView1.Tag = "25|75"
        conn.Open()
        Dim command As New MySqlCommand("select *from master_kabupaten where kode_provinsi = @kode_provinsi order by nama_kabupaten asc", conn)
        command.Parameters.AddWithValue("@kode_provinsi", Convert.ToString(ComboBox3.Tag))
        Dim reader As MySqlDataReader = command.ExecuteReader
        Dim a As Integer = 0
        While reader.Read
            item = listdata.ListView1.Items.Add(reader.GetString("kode_kabupaten"))
            item.SubItems.Add(reader.GetString("nama_kabupaten"))
            If a Mod 2 = 0 Then
                item.BackColor = Color.FromArgb(223, 237, 254)
            Else
                item.BackColor = Color.White
            End If
            a = a + 1
        End While
        reader.Close()
        command.Dispose()
        conn.Close()
        If listdata.ListView1.Items.Count <> 0 Then
            listdata.ListView1.Items(0).Selected = True
        End If
        listdata.ShowDialog()
        If listdata.value <> "" Then
            ComboBox5.Tag = Split(listdata.value, "|")(0)
            ComboBox5.Text = Split(listdata.value, "|")(1)
        End If
    End Sub

    Public Function pengecekan() As Boolean
        If TextBox1.Text = "" Then
            MsgBox("Please, Fill order number", MsgBoxStyle.Information, "Information")
            TextBox1.Focus()
            cek_valid = False
            Return False
        ElseIf ComboBox1.Text = "" Then
            MsgBox("Please, Fill customer code", MsgBoxStyle.Information, "Information")
            ComboBox1.Focus()
            cek_valid = False
            Return False
        Else
            cek_valid = True
            Return True
        End If
    End Function
End Class
