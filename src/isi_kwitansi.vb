' A Windows form that shows and edits the texts printed on receipts, stored in the isi_kwitansi
' table, through five text boxes. Every database call goes through execute_commandsql, which
' reconnects from the connection file on each call and, for a select, copies the row columns
' straight into the text boxes. The button field carries the mode from ubah_Click to simpan_Click,
' which builds an insert or update from it. After each save, cancel or refresh the boxes are
' relocked and reloaded, and autorisasi_user runs last because the lock helpers do not restore the
' edit button themselves.
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports DevComponents.DotNetBar

Public Class isi_kwitansi
    Dim item As ListViewItem
    ''' <summary>
    ''' Edit mode read by simpan_Click: 1 builds an insert and 2 builds an update. It is set to 2 by
    ''' ubah_Click, and to 10 on load and cancel, which makes simpan run no query.
    ''' </summary>
    Dim button As Byte
    Dim id As Integer
    Dim old_instansi As String
    Dim cek_valid As Boolean
    Dim limit_awal As Integer = 0
    Dim limit_akhir As Integer = 1
    ''' <summary>
    ''' Filled only by the count branch of execute_commandsql.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    Dim interval As Integer = 1000
    Dim commandsql_umum, commandsql_umumqount As String
    ''' <summary>
    ''' Returns False when the connection file is absent, when its reader reports "rusak", or when
    ''' connect_database1 fails. The file is read once per field.
    ''' </summary>
    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") Then
            Dim server As String
            Dim username As String
            Dim password As String
            Dim port As String

            If baca_file_koneksi("vndlnx.dll") = "rusak" Then

                Return False
            Else
                ' Fields 1 to 4 of the pipe-separated connection file are server, user, password
                ' and port. Field 0 is not used here.
                server = (Split((baca_file_koneksi("vndlnx.dll")), "|")(1))
                username = (Split((baca_file_koneksi("vndlnx.dll")), "|")(2))
                password = (Split((baca_file_koneksi("vndlnx.dll")), "|")(3))
                port = (Split((baca_file_koneksi("vndlnx.dll")), "|")(4))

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
    ''' <summary>
    ''' Reads the first pipe-separated field of the main menu button's Tag. "0" disables editing,
    ''' and any other value enables it.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem78.Tag, "|")(0) = "0" Then
            ubah.Enabled = False


        Else
            ubah.Enabled = True

        End If
    End Function
    ''' <summary>
    ''' Locks the boxes and save/cancel but leaves tambah, ubah and hapus untouched, so callers run
    ''' autorisasi_user afterwards to restore the edit button.
    ''' </summary>
    Public Function instansi_Active_True() As Boolean
        TextBox1.ReadOnly = True
        TextBox2.ReadOnly = True
        TextBox3.ReadOnly = True

        TextBox4.ReadOnly = True
        TextBox5.ReadOnly = True

        batal.Enabled = False
        simpan.Enabled = False
        refresh1.Enabled = True

    End Function
    ''' <summary>
    ''' Unlocks the boxes and disables add, edit and delete, so only simpan or batal can end the
    ''' edit.
    ''' </summary>
    Public Function instansi_Active_False() As Boolean

        TextBox1.ReadOnly = False
        TextBox2.ReadOnly = False
        TextBox3.ReadOnly = False

        TextBox4.ReadOnly = False
        TextBox5.ReadOnly = False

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

        TextBox4.Text = ""
        TextBox5.Text = ""


    End Function
    ''' <summary>
    ''' Returns "done" after a select or a non-query statement, the record count for "count", and
    ''' "fail" when no connection could be made. nama_tabel is not read.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim sqlCmd As MySqlCommand
        Dim hasil As String = ""
        Dim sqlReader As MySqlDataReader
        Dim i As Integer
        Dim hasilcount As Integer
        ' The shared connection is closed first, because opening one that is already open throws.
        conn.Close()

        If konek_database() Then
            conn.Open()


            sqlCmd = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                Case "select"

                    sqlReader = sqlCmd.ExecuteReader()

                    i = 0
                    ' Each row read overwrites the boxes, so with several rows the last one stays
                    ' shown. Column 3 is skipped, and columns 4 and 5 fill TextBox4 and TextBox5.
                    While sqlReader.Read
                        TextBox1.Text = sqlReader.GetString(0)
                        TextBox2.Text = sqlReader.GetString(1)
                        TextBox3.Text = sqlReader.GetString(2)
                        TextBox4.Text = sqlReader.GetString(4)
                        TextBox5.Text = sqlReader.GetString(5)

                        i += 1
                    End While
                    sqlReader.Close()
                    sqlCmd.Dispose()
                    hasil = "done"

                Case "count"

                    hasilcount = sqlCmd.ExecuteScalar()
                    jumlah_record = hasilcount

                    ' Str adds a leading space for non-negative numbers, so a count of 5 returns "
                    ' 5" rather than "5".
                    hasil = Str(jumlah_record)
                    sqlCmd.Dispose()


                Case Else

                    ' Inserts, updates, deletes and the "navigasi" call land here, and their
                    ' result is not checked beyond reaching "done".
                    sqlReader = sqlCmd.ExecuteReader()
                    sqlReader.Close()
                    sqlCmd.Dispose()
                    hasil = "done"
            End Select
            conn.Close()
        Else
            hasil = "fail"
        End If


        Return hasil
    End Function

    Private Sub isi_kwitansi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sqlquery As String

        Me.Left = 0
        Me.Top = 0
        Me.Height = 190
        Me.Width = 550

        ' Mode 10 means a later simpan click runs no query until ubah_Click sets mode 2.
        button = 10
        instansi_text_kosong()
        limit_awal = 0
        limit_akhir = interval

        ' This loads the stored texts into the boxes as the form opens.
        sqlquery = "select * from isi_kwitansi"
        instansi_Active_True()


        If execute_commandsql(sqlquery, "select", "") = "done" Then
            instansi_Active_True()


        End If
        autorisasi_user()
        logging("Open form of content of kwitansi")
    End Sub

    Private Sub ubah_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ubah.Click
        ' Editing is allowed only when at least one of the first three boxes has text. Otherwise
        ' the form falls back to allowing only add.
        If TextBox1.Text <> "" Or TextBox2.Text <> "" Or TextBox3.Text <> "" Then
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
        Dim sqlquery As String
        Dim hasilexecute As Boolean
        Dim proses As Boolean
        Dim tanya As Integer
        hasilexecute = True
        proses = True

        If TextBox1.Text <> "" Or TextBox2.Text <> "" Or TextBox3.Text <> "" Then
            tanya = MsgBox("Anda yakin Record ini akan dihapus?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Konfirmasi Data")
            If tanya = MsgBoxResult.No Then
                Exit Sub
            Else

                ' The statement has no filter, so confirming removes every row in the table.
                sqlquery = "delete from isi_kwitansi "
                If execute_commandsql(sqlquery, "delete", "") = "done" Then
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

        ' Runs the stored count query through the non-select branch only when one has been set.
        If commandsql_umumqount <> "" Then
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        End If

    End Sub
    Private Sub refresh1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refresh1.Click

        refreshall()
        autorisasi_user()
    End Sub

    ''' <summary>
    ''' Returns True only when the reload reports "done". Its return type is left as Object.
    ''' </summary>
    Public Function refreshall()
        conn.Close()
        If execute_commandsql("select * from isi_kwitansi ", "select", "") = "done" Then
            Return True
        Else
            Return False
        End If


    End Function

    Private Sub batal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles batal.Click
        button = 10
        instansi_text_kosong()
        instansi_Active_True()
        refreshall()
        autorisasi_user()

    End Sub

    Private Sub keluar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles keluar.Click
        Me.Close()
    End Sub

    Private Sub simpan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles simpan.Click
        Dim sqlquery As String
        Dim hasilexecute As Boolean
        Dim proses As Boolean
        hasilexecute = True
        proses = True

        ' When button is neither 1 nor 2, nothing is written, but the boxes are still cleared and
        ' reloaded below.
        Select Case button
            Case 1
                sqlquery = "insert into isi_kwitansi (judul_kwitansi,nama_penanggung_jawab,note,kota_penerbitan_kwitansi,note2) values ('" & MySqlHelper.EscapeString(TextBox1.Text) & "','" & MySqlHelper.EscapeString(TextBox2.Text) & "','" & MySqlHelper.EscapeString(TextBox3.Text) & "','" & MySqlHelper.EscapeString(TextBox4.Text) & "','" & MySqlHelper.EscapeString(TextBox5.Text) & "')"

                execute_commandsql(sqlquery, "insert", "")


                logging("add data content of kwitansi [" & TextBox1.Text & "," & TextBox2.Text & "]")
            Case 2

                ' The update has no filter, so every row in the table receives the same five
                ' values.
                sqlquery = "update isi_kwitansi set judul_kwitansi='" & MySqlHelper.EscapeString(TextBox1.Text) & "',nama_penanggung_jawab='" & MySqlHelper.EscapeString(TextBox2.Text) & "',note='" & MySqlHelper.EscapeString(TextBox3.Text) & "',kota_penerbitan_kwitansi='" & MySqlHelper.EscapeString(TextBox4.Text) & "',note2='" & MySqlHelper.EscapeString(TextBox5.Text) & "'"

                execute_commandsql(sqlquery, "update", "")

                logging("edit data content of kwitansi [" & TextBox1.Text & "," & TextBox2.Text & "] ")

        End Select
        ' The boxes are cleared and then refilled by refreshall, so they end up showing what the
        ' database holds rather than what was typed.
        instansi_text_kosong()
        instansi_Active_True()
        refreshall()
        autorisasi_user()

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter moves focus to the next box, and an apostrophe is refused with a beep. TextBox4
        ' and TextBox5 have no such handler and rely on the escaping in simpan_Click.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            TextBox2.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""

        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            TextBox3.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""

        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            ' Enter in the third box leaves the text boxes and moves focus to the toolbar.
            ToolStrip1.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""

        End If
    End Sub


End Class
