' Maintains one company record in the MySQL table master_perusahaan through three text boxes for
' nama_perusahaan, alamat and pimpinan. Every query goes through execute_commandsql, which
' reconnects with konek_database each time; a "select" copies the row's columns into TextBox1 to
' TextBox3. The button field holds the current mode: ubah_Click sets it to 2, and simpan_Click
' turns the escaped text into an insert (1) or an update (2). After a save or cancel, the form
' clears and locks the boxes, and refreshall reloads the record. refreshall then enables tambah,
' ubah or hapus depending on whether any box received text, and autorisasi_user may disable ubah
' and hapus again.
Imports MySql.Data.MySqlClient
Public Class master_perusahaan
    Private item As ListViewItem
    ''' <summary>
    ''' Mode read by simpan_Click: 1 inserts, 2 updates, and any other value (Load and batal set 10)
    ''' skips both and only resets the form.
    ''' </summary>
    Private button As Byte
    Private id As Integer
    Private old_instansi As String
    Private cek_valid As Boolean
    ''' <summary>
    ''' The paging window starts at 0; Load sets limit_akhir to interval, which is 1000.
    ''' </summary>
    Private limit_awal As Integer = 0
    Private limit_akhir As Integer = 1
    Private jumlah_record As Integer = 0
    Private interval As Integer = 1000
    Private commandsql_umum As String
    ''' <summary>
    ''' When non-empty, hapus_Click runs this text as a non-select query after a delete attempt.
    ''' </summary>
    Private commandsql_umumqount As String

    ''' <summary>
    ''' Returns False when the file is absent, when reading it yields "rusak", or when
    ''' connect_database1 fails. Otherwise the content is split on "|" and fields 1 to 4 become
    ''' server, username, password and port, with field 0 skipped. The file is read again for each
    ''' field.
    ''' </summary>
    Public Function konek_database() As Boolean
        'melakukan autokoneksi
        Dim server As String
        Dim username As String
        Dim password As String
        Dim port As String

        If cek_file_koneksi("vndlnx.dll") Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                If connect.connect_database1(server, username, password, port) Then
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
        'jika isi adalah "0" berarti user tidak berhak melakukan perubahan pada konfigurasi
        'jadi fungsi ubah dan hapus disable
        If Split(CStr(Menu_Utama.ButtonItem17.Tag), "|")(0) = "0" Then
            ubah.Enabled = False
            hapus.Enabled = False

        Else
            ubah.Enabled = True
        End If
        Return True
    End Function

    ''' <summary>
    ''' Locks the boxes and disables batal/simpan but leaves tambah, ubah and hapus alone, since
    ''' refreshall sets those after loading.
    ''' </summary>
    Public Function instansi_Active_True() As Boolean
        TextBox1.ReadOnly = True
        TextBox2.ReadOnly = True
        TextBox3.ReadOnly = True

        batal.Enabled = False
        simpan.Enabled = False
        refresh1.Enabled = True

    End Function
    ''' <summary>
    ''' Unlocks the boxes and leaves only batal and simpan enabled, so the user must save or cancel
    ''' to leave edit mode.
    ''' </summary>
    Public Function instansi_Active_False() As Boolean
        TextBox1.ReadOnly = False
        TextBox2.ReadOnly = False
        TextBox3.ReadOnly = False

        tambah.Enabled = False
        ubah.Enabled = False
        hapus.Enabled = False
        batal.Enabled = True
        simpan.Enabled = True

    End Function
    Public Function instansi_text_kosong() As Boolean
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
    End Function
    ''' <summary>
    ''' jenis_query picks the path. "select" writes columns 0 to 2 of each row into the boxes, so
    ''' with several rows the last one wins. "count" stores ExecuteScalar in jumlah_record and
    ''' returns Str(), which has a leading space, for example 5 gives " 5". Any other value simply
    ''' executes. It returns "fail" only when reconnecting fails, and query errors surface as
    ''' exceptions.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim cmd As MySqlCommand
        Dim i As Integer
        Dim reader As MySqlDataReader
        Dim hasil As String = ""
        ' Closing first lets the Open below succeed even if an earlier call left the connection
        ' open.
        connect.conn.Close()
        If konek_database() Then
            connect.conn.Open()
            cmd = New MySqlCommand(commandsql, connect.conn)
            Select Case jenis_query
                Case "select"
                    Try
                        reader = cmd.ExecuteReader()
                        i = 0
                        While reader.Read()
                            TextBox1.Text = reader.GetString(0)
                            TextBox2.Text = reader.GetString(1)
                            TextBox3.Text = reader.GetString(2)
                        End While
                    Finally
                        ' The Finally runs even if a read throws, releasing the reader and
                        ' connection before the exception leaves the method.
                        If reader IsNot Nothing Then reader.Close()
                        cmd.Dispose()
                        connect.conn.Close()
                    End Try
                    hasil = "done"
                Case "count"
                    jumlah_record = CInt(cmd.ExecuteScalar())
                    hasil = Str(jumlah_record)
                    cmd.Dispose()
                Case Else
                    reader = cmd.ExecuteReader()
                    reader.Close()
                    cmd.Dispose()
                    hasil = "done"
            End Select
            connect.conn.Close()
        Else
            hasil = "fail"
        End If
        Return hasil
    End Function
    Private Sub master_perusahaan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim commandsql As String
        With Me
            .Left = 0
            .Top = 0
            .Height = 190
            .Width = 550
        End With
        button = 10
        instansi_text_kosong()
        limit_awal = 0
        limit_akhir = interval

        commandsql = "select * from master_perusahaan"

        ' Locking before the query keeps the form read-only even if the select returns "fail".
        instansi_Active_True()
        If execute_commandsql(commandsql, "select", "") = "done" Then
            instansi_Active_True()
        End If

        autorisasi_user()
        logging("Open form of company")
    End Sub

    Private Sub ubah_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ubah.Click
        button = 2
        instansi_Active_False()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Deletion is offered only when some box shows data, and answering No returns before the
    ''' trailing query runs.
    ''' </summary>
    Private Sub hapus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hapus.Click
        Dim commandsql As String
        Dim pesan As Integer
        If TextBox1.Text <> "" Or TextBox2.Text <> "" Or TextBox3.Text <> "" Then
            pesan = MsgBox("Anda yakin Record ini akan dihapus?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Konfirmasi Data")
            If pesan = vbNo Then
                Exit Sub
            Else
                commandsql = "delete from master_perusahaan "
                If execute_commandsql(commandsql, "delete", "") = "done" Then
                    refreshall()
                    MsgBox("Record Sudah Terhapus", MsgBoxStyle.Information, "Konfirmasi")
                Else
                    refreshall()
                    MsgBox("Record Tidak bisa di hapus", MsgBoxStyle.Information, "Konfirmasi")
                End If
            End If
        Else
            ' With nothing displayed there is nothing to delete or edit, so only adding stays
            ' available.
            hapus.Enabled = False
            ubah.Enabled = False
            tambah.Enabled = True
            MsgBox("Maaf Record Tidak Ada", MsgBoxStyle.Information, "Konfirmasi Data ")
        End If
        ' Runs after both the delete path and the empty-record path, but not after a No answer.
        If Not String.IsNullOrEmpty(commandsql_umumqount) Then execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub refresh1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refresh1.Click
        refreshall()
        ' refreshall may have enabled ubah and hapus, so permissions are reapplied afterwards.
        autorisasi_user()
    End Sub
    ''' <summary>
    ''' Returns False without touching the buttons if the select fails. Otherwise any non-empty box
    ''' enables ubah/hapus and disables tambah, and all-empty boxes do the reverse. The boxes are
    ''' not cleared here, so callers clear them first.
    ''' </summary>
    Public Function refreshall()
        Dim commandsql As String
        connect.conn.Close()
        commandsql = "select * from master_perusahaan "
        If execute_commandsql(commandsql, "select", "") = "done" Then

        Else
            Return False
        End If
        If TextBox1.Text <> "" Or TextBox2.Text <> "" Or TextBox3.Text <> "" Then
            ubah.Enabled = True
            hapus.Enabled = True
            tambah.Enabled = False
        Else
            ubah.Enabled = False
            hapus.Enabled = False
            tambah.Enabled = True
        End If
        Return True
    End Function
    Private Sub batal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles batal.Click
        button = 10
        ' Clearing first matters because a select writes the boxes only when a row comes back.
        ' With an empty table, stale text would otherwise remain and enable ubah/hapus.
        instansi_text_kosong()
        instansi_Active_True()
        refreshall()
    End Sub

    Private Sub keluar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles keluar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Text is passed through MySqlHelper.EscapeString before it is placed inside quotes.
    ''' Afterwards the form is cleared and reloaded, so what it shows is what the database returned.
    ''' </summary>
    Private Sub simpan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles simpan.Click

        Select Case button
            Case 1
                Dim commandsql As String

                commandsql = "insert into master_perusahaan (nama_perusahaan,alamat,pimpinan) values ('" _
                & MySqlHelper.EscapeString(TextBox1.Text) _
                & "','" & MySqlHelper.EscapeString(TextBox2.Text) & "','" & MySqlHelper.EscapeString(TextBox3.Text) & "')"
                execute_commandsql(commandsql, "insert", "")
                logging("add data company [" & TextBox1.Text & "]")
            Case 2
                Dim commandsql As String

                commandsql = "update master_perusahaan set nama_perusahaan='" _
                & MySqlHelper.EscapeString(TextBox1.Text) _
                & "',alamat='" & MySqlHelper.EscapeString(TextBox2.Text) & "',pimpinan='" & MySqlHelper.EscapeString(TextBox3.Text) & "'"

                execute_commandsql(commandsql, "update", "")
                ' The log entry records the new values, not the ones replaced.
                logging("edit data company [" & TextBox1.Text & "," _
                & TextBox2.Text & "," _
                & TextBox3.Text & "]" _
                )
        End Select
        instansi_text_kosong()
        instansi_Active_True()

        refreshall()

    End Sub
#Region "textbox_event"
    ''' <summary>
    ''' Enter moves focus to the next box. A typed apostrophe beeps and is replaced with Chr(0),
    ''' which drops the keystroke, but pasted text is not filtered here.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = Chr(13) Then
            TextBox2.Focus()
        ElseIf CStr(e.KeyChar) = "'" Then
            Beep()
            e.KeyChar = Chr(0)

        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = Chr(13) Then
            TextBox3.Focus()
        ElseIf CStr(e.KeyChar) = "'" Then
            Beep()
            e.KeyChar = Chr(0)

        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If e.KeyChar = Chr(13) Then
            ' Enter in the last box moves focus to the toolbar, where the save and cancel buttons
            ' are reached.
            ToolStrip1.Focus()
        ElseIf CStr(e.KeyChar) = "'" Then
            Beep()
            e.KeyChar = Chr(0)

        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
#End Region

End Class
