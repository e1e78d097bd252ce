Imports MySql.Data.MySqlClient
Partial Public Class customer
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

    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem2.Tag, "|")(0) = "0" Then
            tambah.Enabled = False
        Else
            tambah.Enabled = True
        End If
        If Split(Menu_Utama.ButtonItem2.Tag, "|")(1) = "0" Then
            ubah.Enabled = False
        Else
            ubah.Enabled = True
        End If
        If Split(Menu_Utama.ButtonItem2.Tag, "|")(2) = "0" Then
            hapus.Enabled = False
        Else
            hapus.Enabled = True
        End If
        If Split(Menu_Utama.ButtonItem2.Tag, "|")(3) = "0" Then
            cetak.Enabled = False
        Else
            cetak.Enabled = True
        End If
        Return True
    End Function

    Public Function customer_Active_True() As Boolean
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

    Public Function customer_Active_False() As Boolean
        ' The customer code is built from the area, RT and RW, so they are locked on edit.
        If button = 2 Then
            TextBox15.ReadOnly = True
            TextBox5.ReadOnly = True
            TextBox6.ReadOnly = True
        Else
            TextBox15.ReadOnly = False
            TextBox5.ReadOnly = False
            TextBox6.ReadOnly = False
        End If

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

    Public Function customer_text_kosong() As Boolean
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = ""
        TextBox19.Visible = False
        TextBox20.Text = ""
        TextBox21.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
        DateTimePicker1.Value = Now.Date
        DateTimePicker2.Value = Now.Date
        DateTimePicker3.Value = Now.Date
        DateTimePicker4.Value = Now.Date
        DateTimePicker4.Checked = False
    End Function

    ''' <summary>
    ''' Subitem indexes follow the order of the "select" case of execute_commandsql. location_code
    ''' is the area code followed by the three-digit RT and RW.
    ''' </summary>
    Public Function customer_datafield() As Boolean
        Dim lokasi As String = ListView1.SelectedItems(0).SubItems(9).Text
        TextBox1.Text = ListView1.SelectedItems(0).Text
        TextBox21.Text = ListView1.SelectedItems(0).SubItems(1).Text
        TextBox13.Text = ListView1.SelectedItems(0).SubItems(2).Text
        TextBox2.Text = ListView1.SelectedItems(0).SubItems(3).Text
        TextBox20.Text = ListView1.SelectedItems(0).SubItems(4).Text
        If ListView1.SelectedItems(0).SubItems(5).Text = "00/00/0000" Then
            DateTimePicker4.Checked = False
        Else
            DateTimePicker4.Value = Date.ParseExact(ListView1.SelectedItems(0).SubItems(5).Text, "dd/MM/yyyy", Nothing)
            DateTimePicker4.Checked = True
        End If
        TextBox3.Text = ListView1.SelectedItems(0).SubItems(6).Text
        TextBox14.Text = ListView1.SelectedItems(0).SubItems(7).Text
        TextBox4.Text = ListView1.SelectedItems(0).SubItems(8).Text
        TextBox15.Text = Mid(lokasi, 1, Len(lokasi) - 6)
        TextBox5.Text = Mid(lokasi, Len(lokasi) - 5, 3)
        TextBox6.Text = Microsoft.VisualBasic.Right(lokasi, 3)
        TextBox11.Text = ListView1.SelectedItems(0).SubItems(10).Text
        TextBox12.Text = ListView1.SelectedItems(0).SubItems(11).Text
        ComboBox2.Text = ListView1.SelectedItems(0).SubItems(12).Text
        ComboBox3.Text = ListView1.SelectedItems(0).SubItems(13).Text
        TextBox17.Text = ListView1.SelectedItems(0).SubItems(14).Text
        TextBox18.Text = ListView1.SelectedItems(0).SubItems(15).Text
        DateTimePicker1.Value = CDate(ListView1.SelectedItems(0).SubItems(16).Text)
        DateTimePicker2.Value = CDate(ListView1.SelectedItems(0).SubItems(17).Text)
        DateTimePicker3.Value = CDate(ListView1.SelectedItems(0).SubItems(18).Text)
    End Function

    Public Function DataGrid_datafield() As Boolean
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        With ListView1.Columns
            .Add("Customer Code", pengaturan(10))
            .Add("NIK", pengaturan(8))
            .Add("Name (Mrs)", pengaturan(12))
            .Add("Name (Mr)", pengaturan(12))
            .Add("Place Of Birth", pengaturan(0))
            .Add("Date Of Birth", pengaturan(0))
            .Add("Address 1", pengaturan(15))
            .Add("Address 2", pengaturan(0))
            .Add("Post Code", pengaturan(0))
            .Add("Location Code", pengaturan(8))
            .Add("Phone", pengaturan(8))
            .Add("NPWP", pengaturan(0))
            .Add("PKP", pengaturan(0))
            .Add("Class", pengaturan(0))
            .Add("Email", pengaturan(0))
            .Add("Facebook", pengaturan(0))
            .Add("Reg. Date", pengaturan(9))
            .Add("Last Sales", pengaturan(9))
            .Add("Last Payment", pengaturan(9))
        End With
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Next number for the location (area, RT, RW): the highest number after the "-" of the codes
    ''' already there, plus one, six digits.
    ''' </summary>
    Public Function format_nomor_urut()
        Dim cmd As MySqlCommand
        Dim kode As String = TextBox15.Text & TextBox5.Text & TextBox6.Text & "-"
        Dim nomor As Integer

        conn.Close()
        konek_database()
        conn.Open()
        cmd = New MySqlCommand("select ifnull(max(cast(substring(customer_code, @posisi) as unsigned)), 0) from customer where customer_code like @kode", conn)
        cmd.Parameters.AddWithValue("@posisi", Len(kode) + 1)
        cmd.Parameters.AddWithValue("@kode", kode & "%")
        nomor = cmd.ExecuteScalar
        cmd.Dispose()
        conn.Close()
        Return format_nomor_urut2(nomor + 1)
    End Function

    ''' <summary>
    ''' "location_text|kode_provinsi|kode_kabupaten|kode_kecamatan|kode_desa" of an area code; the
    ''' text names the desa, kecamatan, kabupaten and province.
    ''' </summary>
    Public Function location_text1(ByVal kode As String) As String
        Dim a() As String = Split(area_detail(kode), "|")
        Return Split(desa_detail1(a(1), a(2), a(3), a(4)), "|")(1) & ", " & Split(kecamatan_detail1(a(1), a(2), a(3)), "|")(1) & ", " & Split(kabupaten_detail1(a(1), a(2)), "|")(1) & ", " & Split(province_detail1(a(1)), "|")(1) & "|" & a(1) & "|" & a(2) & "|" & a(3) & "|" & a(4)
    End Function
End Class
