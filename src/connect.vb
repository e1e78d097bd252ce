Imports MySql.Data.MySqlClient
''' <summary>
''' The program's connections to database direct_selling and the settings file they come from:
''' vndlnx.dll in the program folder, fields split by "|": 0 unused, 1 host, 2 user, 3 password, 4 port.
''' Every konek_database reads it with baca_file_koneksi and hands fields 1-4 to connect_database1.
''' </summary>
Module connect
    ' Always there: callers Close them before connecting and Open them after.
    Public conn As New MySqlConnection
    Public conn2 As New MySqlConnection
    Public conn3 As New MySqlConnection
    ' Set by report_deliveryman_assignment when a row is selected.
    Public isi_form As Boolean
    ' Connection string of the last successful connect_database1 that reached all three connections.
    Private koneksi_terakhir As String = ""

    Public Function App_Path() As String
        Dim lokasi As String = AppDomain.CurrentDomain.BaseDirectory
        If Not lokasi.EndsWith(IO.Path.DirectorySeparatorChar) Then lokasi = lokasi & IO.Path.DirectorySeparatorChar
        Return lokasi
    End Function

    Public Function cek_file_koneksi(ByVal name As String) As Boolean
        Return IO.File.Exists(App_Path() & name)
    End Function

    ''' <summary>
    ''' The whole text of the settings file, or "rusak" when it is missing, unreadable or has fewer than 5 fields.
    ''' </summary>
    Public Function baca_file_koneksi(ByVal name As String) As String
        Try
            Dim isi As String = IO.File.ReadAllText(App_Path() & name)
            If Split(isi, "|").Length < 5 Then Return "rusak"
            Return isi
        Catch
            Return "rusak"
        End Try
    End Function

    ''' <summary>
    ''' Points conn, conn2 and conn3 at direct_selling on host:port and tests that the server answers.
    ''' It runs before nearly every query, so with the same settings as the last success it returns True
    ''' at once. It closes no connection; one that is open keeps its settings until the next call.
    ''' </summary>
    Public Function connect_database1(ByVal server As String, ByVal user As String, ByVal password As String, ByVal port As String) As Boolean
        Dim sb As New MySqlConnectionStringBuilder
        Try
            sb.Server = server
            sb.Port = CUInt(Trim(port))
            sb.UserID = user
            sb.Password = password
            sb.Database = "direct_selling"
            ' The code was written for MySQL 5 and keeps '0000-00-00' dates: read as a value they come back
            ' as DateTime.MinValue (year 1) instead of throwing, which inquiry_statement_of_account_detail
            ' tests for (Allow Zero Datetime would give MySqlDateTime values that CDate cannot take).
            sb.ConvertZeroDateTime = True
            ' process_approve_kwitansi numbers rows with "SET @N := ..." / "@N := @N + 1".
            sb.AllowUserVariables = True
        Catch
            Return False
        End Try
        If sb.ConnectionString = koneksi_terakhir Then Return True
        Try
            Using uji As New MySqlConnection(sb.ConnectionString)
                uji.Open()
            End Using
        Catch
            Return False
        End Try
        Dim semua As Boolean = True
        For Each c As MySqlConnection In {conn, conn2, conn3}
            If c.State = ConnectionState.Closed Then
                c.ConnectionString = sb.ConnectionString
            Else
                semua = False
            End If
        Next
        If semua Then koneksi_terakhir = sb.ConnectionString
        Return True
    End Function

    ''' <summary>
    ''' The supervisor-key transform of the Keygen screen (generate) and of generate_activate:
    ''' the first 5 bytes of the SHA-256 of the text, as 10 upper-case hex digits. One-way and deterministic.
    ''' </summary>
    Public Function EncryptString(ByVal s As String) As String
        Dim hash() As Byte = Security.Cryptography.SHA256.Create().ComputeHash(Text.Encoding.UTF8.GetBytes(s))
        Return BitConverter.ToString(hash, 0, 5).Replace("-", "")
    End Function
End Module
