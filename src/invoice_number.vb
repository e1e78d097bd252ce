' A dialog that collects two text entries and, for users whose status-label tag is "ADM", a branch
' chosen from the master_cabang table. On load, the branch names fill the combo box. Picking a
' name looks up its kode_cabang and stores it in kode_branc. OK joins both text boxes and that
' code into hasil_invoice and closes the form, so callers should read hasil_invoice after the
' dialog ends.
Imports MySql.Data.MySqlClient
Imports System.IO.StringReader
Imports System.Security.Cryptography
Imports System.Text
Public Class invoice_number
    Dim kode_branc As String = ""
    Public hasil_invoice As String = ""
    ''' <summary>
    ''' Returns False if the file check fails or the read returns "rusak". Otherwise it splits the
    ''' text on "|" and passes fields 1 to 4 (field 0 is skipped) to connect_database1, returning
    ''' its result. For example, "x|host|user|pw|3306" gives server "host" and port "3306".
    ''' </summary>
    Public Function konek_database() As Boolean
        Dim port, username, server, password As String
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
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
    Private Sub invoice_number_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim cmd As MySqlCommand
        Dim query As String
        Dim reader As MySqlDataReader

        ' For any other tag, the picker stays hidden and kode_branc is never set, so the third
        ' part of the result stays empty.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Label2.Visible = True
            ComboBox1.Visible = True
            Dim baris As Integer = 0
            Try
                conn.Open()
                query = "select *from master_cabang"
                cmd = New MySqlCommand(query, conn)
                ComboBox1.Items.Clear()
                reader = cmd.ExecuteReader
                While reader.Read
                    ComboBox1.Items.Add(reader.GetString("nama_cabang"))
                End While
                reader.Close()
                cmd.Dispose()
            Finally
                If reader IsNot Nothing Then reader.Close()
                conn.Close()
            End Try
            If ComboBox1.Text = "" Then
                kode_branc = ""
            End If
        Else
            Label2.Visible = False
            ComboBox1.Visible = False
        End If
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        ' For example, "A12", "B7" and branch "01" give "A12|B7|01".
        hasil_invoice = TextBox1.Text & "|" & TextBox2.Text & "|" & kode_branc
        Me.Close()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim cmd As MySqlCommand
        Dim query As String
        Dim reader As MySqlDataReader

        If ComboBox1.Text = "" Then
            kode_branc = ""
        Else
            Try
                conn.Open()
                query = "select *from master_cabang where nama_cabang = @nama_cabang"
                cmd = New MySqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@nama_cabang", ComboBox1.Text)
                reader = cmd.ExecuteReader
                ' If several rows share the name, the last row read wins. If none match,
                ' kode_branc keeps its earlier value.
                While reader.Read
                    kode_branc = reader.GetString("kode_cabang")
                End While
                reader.Close()
                cmd.Dispose()
            Finally
                If reader IsNot Nothing Then reader.Close()
                conn.Close()
            End Try
        End If
    End Sub
End Class
