' Connects to MySQL with settings read from a connection file, and lets an authorised user turn
' the text in TextBox1 into a key shown in TextBox2. On load the form clears both boxes, enables
' or disables the generate button from the user's permission, and logs the opening. Generating a
' key also writes the entered text to the log. The class also has a prefix-based running-process
' check and an MD5 hashing helper.
Imports MySql.Data.MySqlClient
Imports System.Text
Imports System.Security.Cryptography

Public Class generate


    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory()
    End Function

    ''' <summary>
    ''' Filled by konek_database on success and hold the settings last read from the file.
    ''' </summary>
    Private username_lokal, password_lokal, server_lokal, port_lokal As String
    Public Function konek_database() As Boolean
        ' A missing file returns False silently, and a "rusak" result shows an error. Otherwise
        ' fields 1 to 4 of the "|"-separated text are server, user, password and port, and field 0
        ' is not used. For example, "a|db1|root|pw|3306" gives server db1 and port 3306. The file
        ' is read again for each field, and fewer than five fields throws.
        If connect.cek_file_koneksi("vndlnx.dll") = True Then
            If connect.baca_file_koneksi("vndlnx.dll") = "rusak" Then
                MsgBox("Koneksi Gagal", 48 + 16, "Konfirmasi Data")
                Return False
            Else
                Dim server_db As String = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(1)
                Dim username_db As String = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(2)
                Dim password_db As String = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(3)
                Dim port_db As String = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(4)
                username_lokal = username_db
                password_lokal = password_db
                server_lokal = server_db
                port_lokal = port_db
                If connect.connect_database1(server_db, username_db, password_db, port_db) = True Then
                    Return True
                Else
                    MsgBox("Koneksi Gagal", 48 + 16, "Konfirmasi Data")
                    Return False
                End If
            End If
        Else
            Return False
        End If
    End Function
    Function autorisasi_user() As Boolean
        ' Only the first "|" field of the menu item's Tag counts: "0" disables key generation and
        ' any other value enables it. The function always returns True.
        Select Case Split(CType(Menu_Utama.ButtonItem53.Tag, String), "|")(0)
            Case "0"
                Button3.Enabled = False
            Case Else
                Button3.Enabled = True
        End Select
        Return True
    End Function

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Mid from position 4 drops the first three characters, so "ABC12345" encrypts "12345" and
        ' input of three characters or fewer encrypts an empty string.
        TextBox2.Text = connect.EncryptString(Mid(TextBox1.Text, 4))
        global1.logging("generate key " & TextBox1.Text)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close() ' ends ShowDialog: Mono leaves the menu disabled after a bare Dispose
        Me.Dispose()
    End Sub

    Private Sub backup_data_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = ""
        TextBox2.Text = ""
        autorisasi_user()
        global1.logging("Open form of keygen")
    End Sub

    Public Function IsProcessRunning(ByVal name As String) As Boolean


        Dim clsProcess As System.Diagnostics.Process


        For Each clsProcess In System.Diagnostics.Process.GetProcesses
            ' Prefix match, case-sensitive: "note" matches "notepad". The check stops at the first
            ' match.
            If clsProcess.ProcessName.StartsWith(name) Then
                Return True
            End If
        Next

        Return False


    End Function
    ''' <summary>
    ''' Hashes the UTF-16 bytes, so the same text in another encoding gives a different value. The
    ''' 16-byte MD5 digest becomes a 24-character Base64 string.
    ''' </summary>
    Private Function GenerateHash(ByVal SourceText As String) As String


        'Create an encoding object to ensure the encoding standard for the source text.
        Dim Ue As New UnicodeEncoding


        'Retrieve a byte array based on the source text
        Dim ByteSourceText As Byte() = Ue.GetBytes(SourceText)


        'Instantiate an MD5 Provider object.
        Dim MD5 As New MD5CryptoServiceProvider


        'Compute the hash value from the source.
        Dim ByteHash As Byte() = MD5.ComputeHash(ByteSourceText)


        'And convert it to a String Representation
        Return Convert.ToBase64String(ByteHash)


    End Function

End Class
