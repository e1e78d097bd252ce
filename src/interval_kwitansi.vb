' Dialog that collects a report interval and options, then hands them back as one pipe-delimited
' string in hasil_interval. For admin users (status label tag "ADM") it loads branch names from
' master_cabang into a combo box. Picking a name looks up that branch's kode_cabang into
' kode_branc, which ok_Click includes in the result. Both queries open and close the shared
' connect.conn themselves, so the connection must be closed when they run. konek_database is a
' separate helper that reads connection settings from a file and connects.
Imports MySql.Data.MySqlClient
Public Class interval_kwitansi
    Private kode_branc As String = ""
    '================================== begin konek database ============
    Public Function konek_database() As Boolean
        ' Returns False if the settings file is missing, marked "rusak", or the connection attempt
        ' fails.
        If connect.cek_file_koneksi("vndlnx.dll") = True Then
            If connect.baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' The settings are split on "|". Server, user, password and port come from fields
                ' 1 to 4, and field 0 is skipped.
                Dim server As String
                Dim password As String
                Dim username As String
                Dim port As String
                'membaca nama-nama server
                server = Strings.Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Strings.Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Strings.Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Strings.Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(4)
                If connect.connect_database1(server, username, password, port) = True Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            Return False
        End If
    End Function
    '================================== end konek database ============
    Private Sub interval_kwitansi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only admins get the branch selector; for others kode_branc stays empty.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Label2.Visible = True
            ComboBox1.Visible = True
            Dim j_bra As Integer = 0
            Dim Sql As String = ""
            Dim cmd As MySqlCommand
            Dim dr As MySqlDataReader
            ' Open throws if the shared connection is already open.
            connect.conn.Open()
            Sql = "select *from master_cabang"
            cmd = New MySql.Data.MySqlClient.MySqlCommand(Sql, connect.conn)
            Me.ComboBox1.Items.Clear()

            dr = cmd.ExecuteReader
            Do While dr.Read
                ComboBox1.Items.Add(dr.GetString("nama_cabang"))
            Loop
            dr.Close()
            cmd.Dispose()
            connect.conn.Close()
            ' Right after the list is refilled no branch is chosen, so the branch code is reset to
            ' empty, meaning no branch in the result.
            If ComboBox1.Text = "" Then
                kode_branc = ""

            End If
        Else
            Label2.Visible = False
            ComboBox1.Visible = False
        End If
        '=============== SetDateTimePicke===================
        DateTimePicker1.Value = Now
        DateTimePicker1.Visible = True
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd/MM/yyyy"

        DateTimePicker2.Value = Now
        DateTimePicker2.Visible = True
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = "dd/MM/yyyy"
        '=============== END SetDateTimePicke===================
        CheckBox1.Checked = True
    End Sub
    Public hasil_interval As String = ""
    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        ' Defaults to "3" when no radio button is checked.
        Dim Kwitansi_format As String = "3"
        If RadioButton1.Checked = True Then
            Kwitansi_format = "1"
        ElseIf RadioButton2.Checked = True Then
            Kwitansi_format = "2"
        ElseIf RadioButton3.Checked = True Then
            Kwitansi_format = "3"
        End If
        ' Date drops the time, and dates and Boolean are converted with the current culture. With
        ' no branch chosen and RadioButton2 checked, the result looks like "start|end|True||2".
        hasil_interval = DateTimePicker1.Value.Date & "|" & DateTimePicker2.Value.Date & "|" & CheckBox1.Checked & "|" & kode_branc & "|" & Kwitansi_format
        Me.Close()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text = "" Then
            kode_branc = ""
        Else
            Dim cmd As MySqlCommand
            Dim Sql As String = ""
            Dim dr As MySqlDataReader

            connect.conn.Open()
            ' The branch name is passed as a parameter rather than concatenated into the SQL.
            Sql = "select *from master_cabang where nama_cabang = @nama_cabang"
            cmd = New MySql.Data.MySqlClient.MySqlCommand(Sql, connect.conn)
            cmd.Parameters.AddWithValue("@nama_cabang", ComboBox1.Text)
            dr = cmd.ExecuteReader
            ' If several rows share the name the last code wins; if none match, kode_branc keeps
            ' its previous value.
            Do While dr.Read
                kode_branc = dr.GetString("kode_cabang")
            Loop
            dr.Close()
            cmd.Dispose()
            connect.conn.Close()
        End If
    End Sub
End Class
