' Lets the user pick one of three receipt formats and passes the choice back through
' hasil_interval when OK closes the form. konek_database separately opens a database connection
' from pipe-separated fields read out of a connection file. hasil_interval stays empty if the form
' closes without OK.
Imports ZalneLia.connect
Imports MySql.Data.MySqlClient

Public Class pilihan_format_kwitansi
    Private kode_branc As String = ""
    Public hasil_interval As String = ""
    Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            ' A "rusak" result or a missing file both make the method return False without trying
            ' to connect.
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' Fields 1 to 4 hold server, user, password and port. Content with fewer than
                ' five fields throws here.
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
    Private Sub pilihan_format_kwitansi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.RadioButton1.Checked = True
    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        ' Keeps "3" if no radio button is checked.
        Dim no As String = "3"
        If Me.RadioButton1.Checked = True Then
            no = "1"
        ElseIf Me.RadioButton2.Checked = True Then
            no = "2"
        ElseIf Me.RadioButton3.Checked = True Then
            no = "3"
        End If
        ' Four leading separators put the choice at index 4 when split on "|", e.g. "||||2".
        hasil_interval = "||||" & no
        Me.Close()
    End Sub
End Class
