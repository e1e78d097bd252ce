Imports MySql.Data.MySqlClient
Partial Public Class maintenance_collection_back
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

    Public Function pengaturan1(ByVal persen As Integer) As Integer
        Return Int(list_data.ListView1.Width * persen / 100)
    End Function
End Class
