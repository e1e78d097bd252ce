' Lets the user pick a province and then one of its districts from MySQL master tables, and writes
' the pair of codes into Menu_Utama.TextBoxItem1. On load, area_Active_False fills the province
' list and the districts of the first province; picking another province refills the district
' list. Each lookup first calls execute_commandsql, which reconnects through konek_database and
' runs a count. Only when that count is non-zero does the caller reopen conn and read the rows.
' Items are stored as "code - name", and the code is recovered by splitting on " - ".
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports Scripting
Imports System.IO

Public Class area_definition
    ''' <summary>
    ''' These four fields are filled by konek_database from fields 1 to 4 of the connection file.
    ''' </summary>
    Dim username_lokal As String
    Dim password_lokal As String
    Dim server_lokal As String
    Dim port_lokal As String
    ''' <summary>
    ''' Holds the last value returned by the "count" branch of execute_commandsql.
    ''' </summary>
    Dim jumlah_record As Integer = 0

    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    'fungsi untuk melakukan cek file koneksi lokal
    Public Function konek_database() As Boolean
        ' The method returns False silently when the file check fails, and shows "Koneksi Gagal"
        ' when the file reads as "rusak" or the connection attempt fails.
        If cek_file_koneksi("vndlnx.dll") = True Then
            Dim port As String
            Dim user As String
            Dim pass As String
            Dim server As String
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                MsgBox("Koneksi Gagal", MsgBoxStyle.Information, "Konfirmasi Data")
                Return False
            Else
                ' The file text is split on "|", and index 0 is skipped; "x|host|u|p|3306" gives
                ' server host, user u, password p and port 3306. The file is read once per field.
                server = Split((baca_file_koneksi("vndlnx.dll")), "|")(1)
                user = Split((baca_file_koneksi("vndlnx.dll")), "|")(2)
                pass = Split((baca_file_koneksi("vndlnx.dll")), "|")(3)
                port = Split((baca_file_koneksi("vndlnx.dll")), "|")(4)
                username_lokal = user
                password_lokal = pass
                server_lokal = server
                port_lokal = port
                If connect_database1(server, user, pass, port) = True Then
                    Return True
                Else
                    MsgBox("Koneksi Gagal", MsgBoxStyle.Information, "Konfirmasi Data")
                    Return False
                End If

            End If
        Else

            Return False
        End If

    End Function

    Public Function autorisasi_user() As Boolean
        ' The method always returns True, and the load handler ignores its result.
        Return True
    End Function

    Function area_Active_False() As Boolean
        Dim xcommand As MySqlCommand
        Dim sql As String
        ComboBox1.Items.Clear()
        sql = "select count(*) from master_provinsi"
        ' Str gives a positive count a leading space, as in " 5", and Val reads it back as 5.
        If Val(execute_commandsql(sql, "count", "")) <> 0 Then
            conn.Open()
            sql = "select *from master_provinsi order by nama_provinsi asc"
            xcommand = New MySqlCommand(sql, conn)
            Dim drx As MySqlDataReader
            drx = xcommand.ExecuteReader
            While drx.Read
                ComboBox1.Items.Add(drx.GetString("kode_provinsi") & " - " & drx.GetString("nama_provinsi"))
            End While
            ' The first province is pre-selected so the district query below has a code to filter
            ' on.
            ComboBox1.Text = ComboBox1.Items(0).ToString
            drx.Close()
            xcommand.Dispose()
        Else
            ComboBox1.Items.Clear()
        End If
        ComboBox2.Items.Clear()
        ' The province code is the text before " - ", escaped before it goes into the SQL string.
        sql = "select count(*) from master_kabupaten where kode_provinsi = '" & MySqlHelper.EscapeString(Split(ComboBox1.Text, " - ")(0)) & "'"
        If Val(execute_commandsql(sql, "count", "")) <> 0 Then
            conn.Open()
            sql = "select *from master_kabupaten where kode_provinsi = '" & MySqlHelper.EscapeString(Split(ComboBox1.Text, " - ")(0)) & "' order by kode_provinsi,nama_kabupaten asc"
            xcommand = New MySqlCommand(sql, conn)
            ComboBox2.Items.Clear()
            Dim drx As MySqlDataReader
            drx = xcommand.ExecuteReader
            While drx.Read
                ComboBox2.Items.Add(drx.GetString("kode_kabupaten") & " - " & drx.GetString("nama_kabupaten"))
            End While
            ComboBox2.Text = ComboBox2.Items(0).ToString
            drx.Close()
            xcommand.Dispose()
        Else
            ComboBox2.Items.Clear()
        End If

    End Function

    ''' <summary>
    ''' A "count" query returns the scalar as text, any other type returns "done" after opening and
    ''' closing a reader, and a failed connection returns "fail". The method closes conn at the end,
    ''' which is why callers reopen it before reading rows.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        execute_commandsql = ""
        ' conn is closed here so that it is never left open when konek_database reconnects.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            Dim com As MySqlCommand
            com = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "count"
                    jumlah_record = CInt(com.ExecuteScalar)
                    execute_commandsql = Str(jumlah_record)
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

    Private Sub backup_data_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Authorization runs before the lists are filled.
        autorisasi_user()
        area_Active_False()

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' If either box is empty, the form closes without writing anything back.
        If ComboBox1.Text = "" Or ComboBox2.Text = "" Then
            MsgBox("Sorry, Area Code is not complete it")
            Me.Close()
        Else
            ' For example, "31 - A" and "3171 - B" produce "31|3171".
            Menu_Utama.TextBoxItem1.Text = Split(ComboBox1.Text, " - ")(0) & "|" & Split(ComboBox2.Text, " - ")(0)
            Me.Close()
        End If
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim xcommand As MySqlCommand
        Dim sql As String
        ' Both the text and the items are cleared so a district from the old province is never
        ' paired with the new one.
        ComboBox2.Text = ""
        ComboBox2.Items.Clear()
        sql = "select count(*) from master_kabupaten where kode_provinsi = '" & MySqlHelper.EscapeString(Split(ComboBox1.Text, " - ")(0)) & "'"
        ' When the province has no districts, the list stays empty and nothing is pre-selected.
        If Val(execute_commandsql(sql, "count", "")) <> 0 Then
            conn.Open()
            sql = "select *from master_kabupaten where kode_provinsi = '" & MySqlHelper.EscapeString(Split(ComboBox1.Text, " - ")(0)) & "' order by kode_provinsi,nama_kabupaten asc"
            xcommand = New MySqlCommand(sql, conn)
            Dim drx As MySqlDataReader
            drx = xcommand.ExecuteReader
            While drx.Read
                ComboBox2.Items.Add(drx.GetString("kode_kabupaten") & " - " & drx.GetString("nama_kabupaten"))
            End While
            ComboBox2.Text = ComboBox2.Items(0).ToString
            drx.Close()
            xcommand.Dispose()
        End If

    End Sub
End Class
