Imports MySql.Data.MySqlClient
Partial Public Class setoran_bank_checking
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
        Dim hak As String = Menu_Utama.ButtonItem238.Tag
        If TypeOf Me Is setoran_bank_checking_branch Then hak = Menu_Utama.ButtonItem240.Tag
        If Split(hak, "|")(0) = "0" Then
            tambah.Enabled = False
        Else
            tambah.Enabled = True
        End If
        If Split(hak, "|")(1) = "0" Then
            ubah.Enabled = False
        Else
            ubah.Enabled = True
        End If
        If Split(hak, "|")(2) = "0" Then
            hapus.Enabled = False
        Else
            hapus.Enabled = True
        End If
        If Split(hak, "|")(3) = "0" Then
            cetak.Enabled = False
        Else
            cetak.Enabled = True
        End If
        Return True
    End Function

    Public Function setoran_bank_checking_Active_True() As Boolean
        batal.Enabled = False
        simpan.Enabled = False
        Cari.Enabled = True
        TextBox33.Enabled = True
        refresh1.Enabled = True
        ButtonX2.Enabled = True
        ButtonX3.Enabled = True
        ToolStrip3.Enabled = True
        Panel1.Visible = False
        ButtonX1.Enabled = True
        keluar.Enabled = True
    End Function

    ''' <summary>
    ''' Enters add (button = 1) or edit (button = 2) mode. The account list reads
    ''' "kode_bank - nomor_rekening" and the branch list "kode_cabang - nama_cabang", the forms the
    ''' save splits on " - ".
    ''' </summary>
    Public Function setoran_bank_checking_Active_False() As Boolean
        Dim cmd As MySqlCommand
        Dim myReader As MySqlDataReader

        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        If konek_database() = True Then
            conn.Open()
            cmd = New MySqlCommand("select *from master_rekening_bank order by kode_bank, nomor_rekening", conn)
            myReader = cmd.ExecuteReader
            While myReader.Read
                ComboBox1.Items.Add(myReader.GetString("kode_bank") & " - " & myReader.GetString("nomor_rekening"))
            End While
            myReader.Close()
            cmd.Dispose()
            If kode_branc = "ADM" Then
                cmd = New MySqlCommand("select *from master_cabang order by kode_cabang", conn)
            Else
                cmd = New MySqlCommand("select *from master_cabang where kode_cabang = @kode_cabang", conn)
                cmd.Parameters.AddWithValue("@kode_cabang", kode_branc)
            End If
            myReader = cmd.ExecuteReader
            While myReader.Read
                ComboBox2.Items.Add(myReader.GetString("kode_cabang") & " - " & myReader.GetString("nama_cabang"))
            End While
            myReader.Close()
            cmd.Dispose()
            conn.Close()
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
        ButtonX2.Enabled = False
        ButtonX3.Enabled = False
        first1.Enabled = False
        previous1.Enabled = False
        next1.Enabled = False
        last1.Enabled = False
        ToolStrip3.Enabled = False
        Panel1.Visible = True
        ButtonX1.Enabled = False
        keluar.Enabled = False
    End Function

    Public Function setoran_bank_checking_text_kosong() As Boolean
        DateTimePicker1.Value = Now.Date
        TextBox2.Text = ""
        ComboBox1.Text = ""
        ComboBox2.Text = ""
        ComboBox2.Tag = ""
        TextBox1.Text = ""
        Label4.Text = "-"
    End Function

    ''' <summary>
    ''' Subitem indexes follow DataGrid_datafield and the "select" case of execute_commandsql.
    ''' </summary>
    Public Function setoran_bank_checking_datafield() As Boolean
        Label4.Text = ListView1.SelectedItems(0).Text
        DateTimePicker1.Value = Date.ParseExact(ListView1.SelectedItems(0).SubItems(1).Text, "dd/MM/yyyy", Nothing)
        TextBox2.Text = ListView1.SelectedItems(0).SubItems(2).Text
        ComboBox1.Text = ListView1.SelectedItems(0).SubItems(3).Text & " - " & ListView1.SelectedItems(0).SubItems(4).Text
        TextBox1.Text = ListView1.SelectedItems(0).SubItems(5).Text
        ComboBox2.Text = ListView1.SelectedItems(0).SubItems(9).Text & " - " & ListView1.SelectedItems(0).SubItems(11).Text
        ComboBox2.Tag = ListView1.SelectedItems(0).SubItems(9).Text
    End Function

    ''' <summary>
    ''' The code reads the branch at index 9, the status text third from the end and the row's
    ''' nomor at the end; keep those places when changing the columns.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        With ListView1.Columns
            .Add("Deposit Number", pengaturan(12))
            .Add("Deposit Date", pengaturan(8))
            .Add("Deposit Rp.", pengaturan(10))
            .Add("Bank Code", pengaturan(0))
            .Add("Account", pengaturan(11))
            .Add("Note", pengaturan(13))
            .Add("Payment", pengaturan(10))
            .Add("Margin", pengaturan(9))
            .Add("Bank", pengaturan(9))
            .Add("Branch Code", pengaturan(0))
            .Add("Status", pengaturan(8))
            .Add("Branch", pengaturan(10))
            .Add("Nomor", pengaturan(0))
        End With
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function

    Public Function pengecekan() As Boolean
        If Val(Replace(TextBox2.Text, ".", "")) = 0 Then
            MsgBox("Please, Fill deposit amount", MsgBoxStyle.Information, "Information")
            TextBox2.Focus()
            cek_valid = False
            Return False
        ElseIf InStr(ComboBox1.Text, " - ") = 0 Then
            MsgBox("Please, Fill account", MsgBoxStyle.Information, "Information")
            ComboBox1.Focus()
            cek_valid = False
            Return False
        ElseIf InStr(ComboBox2.Text, " - ") = 0 Then
            MsgBox("Please, Fill branch", MsgBoxStyle.Information, "Information")
            ComboBox2.Focus()
            cek_valid = False
            Return False
        Else
            cek_valid = True
            Return True
        End If
    End Function

    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim cmd As MySqlCommand
        Dim myReader As MySqlDataReader
        Dim i As Integer

        execute_commandsql = ""
        conn.Close()

        If konek_database() = True Then
            conn.Open()
            cmd = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    ListView1.Items.Clear()
                    myReader = cmd.ExecuteReader
                    i = 0
                    While myReader.Read
                        With ListView1.Items.Add(myReader.GetString("nomor_urut_setoran"))
                            .SubItems.Add(Format(myReader.GetDateTime("tanggal_bank"), "dd/MM/yyyy"))
                            .SubItems.Add(format_currency(myReader.GetString("jumlah_setoran_bank")))
                            .SubItems.Add(myReader.GetString("kode_bank"))
                            .SubItems.Add(myReader.GetString("nomor_rekening"))
                            .SubItems.Add(myReader.GetString("keterangan_setoran"))
                            .SubItems.Add(format_currency(myReader.GetString("jumlah_pelunasan")))
                            .SubItems.Add(format_currency(myReader.GetString("margin")))
                            .SubItems.Add(Split(bank_detail(myReader.GetString("kode_bank")), "|")(1))
                            .SubItems.Add(myReader.GetString("cabang"))
                            Select Case myReader.GetString("status")
                                Case "0"
                                    .SubItems.Add("Process")
                                Case "1"
                                    .SubItems.Add("Done")
                                Case Else
                                    .SubItems.Add("Cancel")
                            End Select
                            .SubItems.Add(branc(myReader.GetString("cabang")))
                            .SubItems.Add(myReader.GetString("nomor"))
                            .Tag = myReader.GetString("nomor")
                        End With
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
                    jumlah_record = cmd.ExecuteScalar()
                    execute_commandsql = Str(jumlah_record)
                    cmd.Dispose()

                Case "navigasi"
                    jumlah_record = cmd.ExecuteScalar()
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
                        ToolStripLabel4.Text = limit_awal + 1 & " - " & limit_akhir & " dari " & jumlah_record
                        If limit_awal = 0 Then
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
                Case Else
                    myReader = cmd.ExecuteReader
                    myReader.Close()
                    cmd.Dispose()
                    execute_commandsql = "done"
            End Select
            conn.Close()
            conn2.Close()
        Else
            execute_commandsql = "fail"
        End If
    End Function

    Private Sub setoran_bank_checking_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = 0
        Me.Top = 0
        Me.Height = 660
        Me.Width = 962

        ComboBox14.Text = "Account Bank"
        ToolStripComboBox1.Text = "Process"
        button = 10
        setoran_bank_checking_text_kosong()
        refreshall()
        setoran_bank_checking_Active_True()
        autorisasi_user()
        Panel3.Visible = False
        Panel1.Visible = False
        If ListView1.Items.Count <> 0 Then
            ListView1.Items(0).Selected = True
        End If
        logging("Open form of deposit bank checking")
    End Sub

    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub tambah_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tambah.Click
        button = 1
        setoran_bank_checking_text_kosong()
        setoran_bank_checking_Active_False()
        id = ""
        DateTimePicker1.Focus()
        ListView1.Enabled = False
    End Sub

    Private Sub ubah_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ubah.Click
        If ListView1.Items.Count = 0 Then
            hapus.Enabled = False
            ubah.Enabled = False
        Else
            If ListView1.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            button = 2
            setoran_bank_checking_Active_False()
            setoran_bank_checking_datafield()
            id = ListView1.SelectedItems(0).Tag
            ListView1.Enabled = False
            DateTimePicker1.Focus()
        End If
    End Sub
End Class
