' Shows and edits the header text and running text stored in the setting_tampilan table through
' TextBox1 and TextBox2. Every database call goes through execute_commandsql, which reconnects
' through konek_database on each call and, for reads, fills the two boxes directly. The button
' field carries the mode between clicks: ubah_Click sets it to 2 and unlocks the boxes, then
' simpan_Click builds the SQL for that mode, clears and relocks the form, and reloads through
' refreshall. The instansi_Active_True and instansi_Active_False helpers flip read-only and button
' states, and autorisasi_user then decides whether ubah is enabled.
Imports MySql.Data.MySqlClient
Public Class tulisan_jalan
    Dim item As ListViewItem
    ''' <summary>
    ''' Mode flag shared by the click handlers: 10 means viewing and 2 means editing. simpan_Click
    ''' acts only on 1 or 2, so any other value saves nothing.
    ''' </summary>
    Dim button As Byte
    Dim id As Integer
    Dim old_instansi As String
    Dim cek_valid As Boolean
    Dim limit_awal As Integer = 0
    Dim limit_akhir As Integer = 1
    Dim jumlah_record As Integer = 0
    Dim interval As Integer = 1000
    Dim commandsql_umum As String
    Dim commandsql_umumqount As String
    Public Function konek_database() As Boolean
        ' The connection file is read once per field; the value "rusak" means it could not be
        ' read, and fields 1 to 4 split on "|" hold server, user, password and port.
        If cek_file_koneksi("vndlnx.dll") Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                Dim server, username, password, port As String
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                If connect_database1(server, username, password, port) Then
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
        ' The Tag holds "|"-separated fields. A first field of "0" blocks editing for this user.
        If Split(Menu_Utama.ButtonItem86.Tag, "|")(0) = "0" Then
            ubah.Enabled = False
        Else
            ubah.Enabled = True
        End If
    End Function
    ''' <summary>
    ''' Locks the boxes for viewing. It does not re-enable tambah, ubah or hapus; ubah is enabled
    ''' later by autorisasi_user.
    ''' </summary>
    Public Function instansi_Active_True() As Boolean
        TextBox1.ReadOnly = True
        TextBox2.ReadOnly = True
        batal.Enabled = False
        simpan.Enabled = False
        refresh1.Enabled = True
    End Function
    Public Function instansi_Active_False() As Boolean
        TextBox1.ReadOnly = False
        TextBox2.ReadOnly = False
        tambah.Enabled = False
        ubah.Enabled = False
        hapus.Enabled = False
        batal.Enabled = True
        simpan.Enabled = True
    End Function
    Public Function instansi_text_kosong() As Boolean
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Function
    ''' <summary>
    ''' jenis_query picks the branch: "select" loads the boxes, "count" returns a number, and any
    ''' other kind just executes the statement.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim Command As MySqlCommand
        Dim i As Integer
        Dim Reader As MySqlDataReader
        Dim hasil As String = ""
        ' The shared conn is closed first because Open on an already open connection throws, and
        ' an earlier call may have left it open.
        conn.Close()
        If konek_database() Then
            conn.Open()
            Command = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"
                    Reader = Command.ExecuteReader
                    i = 0
                    ' If several rows come back, the last one read is what the boxes keep. With no
                    ' rows, the boxes keep whatever they held before.
                    While Reader.Read
                        TextBox1.Text = Reader.GetString("tulisan_header")
                        TextBox2.Text = Reader.GetString("tulisan_jalan")
                    End While
                    Reader.Close()
                    Command.Dispose()
                    hasil = "done"
                Case "count"
                    jumlah_record = Command.ExecuteScalar
                    ' Str puts a leading space before non-negative numbers, so a count of 3 comes
                    ' back as " 3", not "3".
                    hasil = Str(jumlah_record)
                    Command.Dispose()
                ' insert, update, delete and "navigasi" all land here. The reader is opened only
                ' to run the statement and is closed at once without reading.
                Case Else
                    Reader = Command.ExecuteReader
                    Reader.Close()
                    Command.Dispose()
                    hasil = "done"
            End Select
            conn.Close()
        Else
            ' Reached when the connection file is missing, reads as "rusak", or connect_database1
            ' fails. No SQL runs in that case.
            hasil = "fail"
        End If
        Return hasil
    End Function

    Private Sub setting_tampilan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Left = 0
            .Top = 0
            .Height = 190
            .Width = 550
        End With
        ' Starts in viewing mode, so simpan does nothing until ubah switches the mode.
        button = 10
        instansi_text_kosong()
        limit_awal = 0
        limit_akhir = interval
        Dim commandsql As String
        commandsql = "select * from setting_tampilan"
        instansi_Active_True()
        If execute_commandsql(commandsql, "select", "") = "done" Then
            instansi_Active_True()
        End If
        autorisasi_user()
        logging("Open form of running text")
    End Sub

    Private Sub ubah_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ubah.Click
        ' Editing is allowed when either box has text. When both are empty, the form instead
        ' offers tambah.
        If TextBox1.Text <> "" Or TextBox2.Text <> "" Then
            button = 2
            instansi_Active_False()
            TextBox1.Focus()
        Else
            hapus.Enabled = False
            ubah.Enabled = False
            tambah.Enabled = True
        End If
    End Sub

    Private Sub hapus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hapus.Click
        Dim cek_delete As Boolean
        Dim commandDelete As String
        cek_delete = True
        Dim tanya As Integer
        If TextBox1.Text <> "" Or TextBox2.Text <> "" Then
            tanya = MsgBox("Anda yakin Record ini akan dihapus?", vbQuestion + vbYesNo, "Konfirmasi Data")
            If tanya = vbNo Then
                Exit Sub
            Else
                ' There is no WHERE clause, so this removes every row in setting_tampilan.
                commandDelete = "delete from setting_tampilan "
                If execute_commandsql(commandDelete, "delete", "") = "done" Then
                    instansi_text_kosong()
                    refreshall()
                    MsgBox("Record Sudah Terhapus", MsgBoxStyle.Information, "Konfirmasi")
                Else
                    refreshall()
                    MsgBox("Record Tidak bisa di hapus", MsgBoxStyle.Information, "Konfirmasi")
                End If
            End If
        Else
            hapus.Enabled = False
            ubah.Enabled = False
            tambah.Enabled = True
            MsgBox("Maaf Record Tidak Ada", MsgBoxStyle.Information, "Konfirmasi Data ")
        End If
        ' This runs only when commandsql_umumqount holds text. Its "navigasi" kind falls to the
        ' plain execute branch.
        If commandsql_umumqount <> "" Then execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub refresh1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refresh1.Click
        refreshall()
        autorisasi_user()
    End Sub
    ''' <summary>
    ''' Returns False when the reload does not report "done"; in that case the boxes keep their
    ''' previous values and autorisasi_user is skipped.
    ''' </summary>
    Public Function refreshall()
        conn.Close()
        Dim commandsql As String
        commandsql = "select * from setting_tampilan "
        If execute_commandsql(commandsql, "select", "") = "done" Then
        Else
            Return False
        End If
        autorisasi_user()
        Return True
    End Function
    ''' <summary>
    ''' Drops unsaved edits by clearing the boxes, then reloads the stored values from the table.
    ''' </summary>
    Private Sub batal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles batal.Click
        button = 10
        instansi_text_kosong()
        instansi_Active_True()
        refreshall()
    End Sub

    Private Sub keluar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles keluar.Click
        Me.Close()
    End Sub
    Private Sub simpan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles simpan.Click
        Dim commandsql As String
        Select Case button
            Case 1
                ' EscapeString escapes the typed text so quotes and backslashes cannot end the SQL
                ' string literal early.
                commandsql = "insert into setting_tampilan (tulisan_header,tulisan_jalan) values ('" & MySqlHelper.EscapeString(TextBox1.Text) & "','" & MySqlHelper.EscapeString(TextBox2.Text) & "')"
                execute_commandsql(commandsql, "insert", "")
                logging("add data running text [" & TextBox1.Text & "," & TextBox2.Text & "]")
            Case 2
                ' There is no WHERE clause, so every row gets the same header and running text.
                commandsql = "update setting_tampilan set tulisan_header='" & MySqlHelper.EscapeString(TextBox1.Text) & "',tulisan_jalan='" & MySqlHelper.EscapeString(TextBox2.Text) & "'"
                execute_commandsql(commandsql, "update", "")
                logging("edit data running text [" & TextBox1.Text & "," & TextBox2.Text & "] ")
        End Select
        ' The boxes are cleared before refreshall so that they show only what was actually stored.
        ' If the reload fails, they stay empty.
        instansi_text_kosong()
        instansi_Active_True()
        refreshall()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Select Case e.KeyChar
            Case ChrW(13)
                TextBox2.Focus()
            ' Typing a single quote only beeps here, and Enter in TextBox1 moves the cursor to
            ' TextBox2.
            Case "'"
                Beep()
                e.KeyChar = ""
                Exit Sub
        End Select
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Same quote handling as TextBox1. Enter has no special action in this box.
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
            Exit Sub
        End If
    End Sub
End Class
