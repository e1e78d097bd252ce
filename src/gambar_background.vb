' Lets the signed-in user keep a background picture in the master_background table: add it,
' replace it, delete it, view it and export it to a file. Every database step first reconnects
' through konek_database, which reads host, user, password and port from a local connection file.
' Queries are bound to the user name taken from the first "|" field of Menu_Utama.Tag. Stored
' bytes are shown by writing them to dsx.BMP in the temp folder and loading that file into
' PictureBox1 or ImageList1, and the file is deleted when the form closes. The button field tells
' simpan_foto whether to insert (1, set by tambah_foto) or update (2, set by ubah_foto), while
' foto_active_true and foto_active_false switch the buttons between browsing and editing.
Imports Scripting
Imports System.Drawing
Imports System.IO
Imports MySql.Data.MySqlClient
Public Class gambar_background
    Dim curImage As Image = Nothing
    ''' <summary>
    ''' Path chosen in ambil_foto, or empty when nothing was picked; simpan_foto reads it to decide
    ''' whether new image bytes must be loaded.
    ''' </summary>
    Dim curFileName As String = Nothing
    Dim tipefilename As String = Nothing
    Dim index_foto As Integer = 0
    Dim commandsql_umum As String
    Dim commandsql_umumqount As String
    Dim item As ListViewItem
    ''' <summary>
    ''' Last scalar result stored by execute_commandsql for the "count" and "navigasi" query kinds.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    Dim nomor_id As Integer


    ''' <summary>
    ''' Returns True only when the connection file exists, its text is not "rusak", and
    ''' connect_database1 accepts the four fields; a missing file returns False with no message.
    ''' </summary>
    Public Function konek_database() As Boolean
        Dim lokasi_file_koneksi As String
        Dim sama_anda As String
        Dim username, server, port, password As String
        Dim cek_status As Boolean
        lokasi_file_koneksi = "vndlnx.dll"
        If cek_file_koneksi(lokasi_file_koneksi) = True Then
            If (baca_file_koneksi(lokasi_file_koneksi) = "rusak") Then
                MsgBox("Koneksi Gagal", MsgBoxStyle.Information, "Information Data")
                Return False
            Else
                ' Fields 1 to 4 of the "|"-separated text give host, user, password and
                ' port in that order; field 0 is not used.
                server = Split(baca_file_koneksi(lokasi_file_koneksi), "|")(1)
                username = Split(baca_file_koneksi(lokasi_file_koneksi), "|")(2)
                password = Split(baca_file_koneksi(lokasi_file_koneksi), "|")(3)
                port = Split(baca_file_koneksi(lokasi_file_koneksi), "|")(4)
                cek_status = connect_database1(server, username, password, port)

                If cek_status Then
                    Return True
                Else
                    MsgBox("Koneksi Gagal", MsgBoxStyle.Information, "Information Data")
                    Return False
                End If

            End If
        Else
            Return False
        End If
    End Function
    Public Function autorisasi_user() As Boolean
        ' A "0" in the first field means no editing rights, so change, delete and export stay off
        ' whatever is stored; tambah_foto is not touched here and keeps the state foto_active_true
        ' gave it.
        If Split(Menu_Utama.ButtonItem85.Tag, "|")(0) = "0" Then
            ubah_foto.Enabled = False
            hapus_foto.Enabled = False
            simpan_gambar1.Enabled = False

        Else
            ' With rights, they follow whether the user has a stored picture, as foto_active_true
            ' sets them.
            Dim ada_foto As Boolean = Val(execute_commandsql("select count(*) from master_background where username = @username", "count", "")) <> 0
            ubah_foto.Enabled = ada_foto
            hapus_foto.Enabled = ada_foto
            simpan_gambar1.Enabled = ada_foto

        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Browsing mode: add is enabled only when the user has no stored row, and the other three
    ''' buttons only when one exists. autorisasi_user runs last so missing rights override that
    ''' choice.
    ''' </summary>
    Public Function foto_active_true()
        batal_foto.Enabled = False
        simpan_foto.Enabled = False
        Dim str As String
        str = "select count(*) from master_background where username = @username"

        If Val(execute_commandsql(str, "count", "")) <> 0 Then
            tambah_foto.Enabled = False
            ubah_foto.Enabled = True
            hapus_foto.Enabled = True
            simpan_gambar1.Enabled = True
        Else
            tambah_foto.Enabled = True
            ubah_foto.Enabled = False
            hapus_foto.Enabled = False
            simpan_gambar1.Enabled = False
            PictureBox1.Tag = Nothing
            PictureBox1.Image = Nothing

        End If

        ambil_foto.Visible = False
        autorisasi_user()


        Return True
    End Function
    ''' <summary>
    ''' Editing mode: only cancel, save and the file picker are usable until simpan_foto or
    ''' batal_foto returns to browsing.
    ''' </summary>
    Public Function foto_active_false()
        tambah_foto.Enabled = False
        ubah_foto.Enabled = False
        hapus_foto.Enabled = False
        batal_foto.Enabled = True
        simpan_foto.Enabled = True
        ambil_foto.Visible = True
        simpan_gambar1.Enabled = False
        Return True
    End Function
    ''' <summary>
    ''' Closes and reconnects the shared conn, then runs the text by kind: "count" returns Str of
    ''' the scalar, "navigasi" stores it and returns "done", "select" returns "", and any other kind
    ''' runs a reader and returns "done". A failed connection returns "fail".
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim result As String = ""
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            Dim cmd As MySqlCommand = New MySqlCommand(commandsql, conn)
            If InStr(commandsql, "@username") > 0 Then
                cmd.Parameters.AddWithValue("@username", Split(Menu_Utama.Tag, "|")(0))
            End If
            Dim reader As MySqlDataReader
            Select Case jenis_query
                Case "select"

                Case "count"
                    jumlah_record = cmd.ExecuteScalar
                    ' Str gives a leading space for non-negative numbers, so a count of 1 returns
                    ' " 1". Callers turn it back with Val or an implicit Integer conversion, both
                    ' giving 1.
                    result = Str(jumlah_record)
                    cmd.Dispose()

                Case "navigasi"
                    jumlah_record = cmd.ExecuteScalar
                    cmd.Dispose()
                    result = "done"
                Case Else
                    reader = cmd.ExecuteReader
                    reader.Close()
                    cmd.Dispose()
                    result = "done"
            End Select

            conn.Close()
            conn2.Close()
        Else
            result = "fail"
        End If
        Return result
    End Function
    ''' <summary>
    ''' Lets the user pick an image. Loading it into PictureBox1 checks that it can be read as a
    ''' picture. curFileName is set only after a successful load, so a failed load leaves it empty
    ''' from tambah_foto or ubah_foto.
    ''' </summary>
    Private Sub ambil_foto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ambil_foto.Click
        Dim fsobj As New FileSystemObjectClass
        On Error GoTo ErrorHandler
        With OpenFileDialog1
            .CheckFileExists = True
            .ShowReadOnly = False
            .Filter = _
               "All Files|*.*|Bitmap Files (*)|*.bmp;*.gif;*.jpg"
            ' FilterIndex is 1-based, so 2 preselects the bmp, gif and jpg group rather than All
            ' Files.
            .FilterIndex = 2
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                PictureBox1.Load(.FileName)
                PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
                curFileName = OpenFileDialog1.FileName
            Else
                curFileName = ""
            End If
        End With
        Exit Sub
ErrorHandler:
        If Err.Number = 481 Then
            MsgBox("Maaf Format foto tidak sesuai", MsgBoxStyle.Information, "Information Data")
        Else
            MsgBox("Maaf Format foto tidak sesuai atau file terlalu besar", MsgBoxStyle.Information, "Information Data")
        End If
    End Sub

    ''' <summary>
    ''' Mode 2 replaces the existing row. curFileName is cleared so simpan_foto can tell whether a
    ''' new file was chosen or only the row should be re-saved.
    ''' </summary>
    Private Sub ubah_foto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ubah_foto.Click
        button = 2
        foto_active_false()
        OpenFileDialog1.FileName = ""
        curFileName = ""
    End Sub
    ''' <summary>
    ''' 1 means a new row is being added, 2 means the stored row is being changed, and 10 is set
    ''' after a save, cancel or display.
    ''' </summary>
    Dim button As Byte
    ''' <summary>
    ''' After a Yes, deletes every master_background row for the user, then returns to browsing and
    ''' rebuilds the image list. If the delete does not return "done", the form stays in its current
    ''' button state.
    ''' </summary>
    Private Sub hapus_foto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hapus_foto.Click
        Dim pesan As Integer
        pesan = MsgBox("Are you sure this background will be deleted?", MsgBoxStyle.YesNo, "Information")
        If pesan = MsgBoxResult.No Then
            Exit Sub
        End If
        Dim str As String
        conn.Close()
        If konek_database() = True Then
            conn.Open()


            str = "delete from master_background where username = @username"
            If execute_commandsql(str, "delete", "") = "done" Then
                MsgBox("Done", MsgBoxStyle.Information, "Information")
            Else
                Exit Sub
            End If
            PictureBox1.Tag = Nothing
            Call foto_active_true()
            Call refresh_list()
        Else
            foto_active_true()
        End If
    End Sub

    ''' <summary>
    ''' Saves according to button and curFileName: mode 1 with no file does nothing. Mode 2 with no
    ''' file re-saves row 0 with only the user name. Otherwise the file bytes go into the background
    ''' column of a new row (mode 1) or of row 0 (mode 2). Afterwards the form shows the stored
    ''' picture and refreshes the list.
    ''' </summary>
    Private Sub simpan_foto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles simpan_foto.Click
        Dim MyData As MySqlDataAdapter    ' store connect.connect and control commandsql
        Dim MyDataSet As DataSet        ' stores info from DB

        Dim aRow As DataRow           ' element in the virtual table inside da localDB
        Dim MyImageFileStream As System.IO.FileStream
        Dim MyImageData As [Byte]()
        If curFileName = "" Or curFileName Is Nothing Then
            If button = 1 Then
                Exit Sub
            End If
        End If
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            MyData = New MySqlDataAdapter("Select * from master_background where username = @username", conn)
            MyData.SelectCommand.Parameters.AddWithValue("@username", Split(Menu_Utama.Tag, "|")(0))

            ' vital piece of code - creates the commandsqlS to push back into db
            Dim cmdBuilder As MySqlCommandBuilder = New MySqlCommandBuilder(MyData)
            MyDataSet = New DataSet()
            ' Adds the table's key information during Fill, which the command builder needs to
            ' generate the UPDATE for an edited row.
            MyData.MissingSchemaAction = MissingSchemaAction.AddWithKey
            If (curFileName = "" Or curFileName Is Nothing) And button = 2 Then
                ' kl ga ubah foto
                MyData.Fill(MyDataSet, "MyImages")
                Dim myrow As DataRow
                myrow = Nothing
                myrow = MyDataSet.Tables("MyImages").Rows(0)

                myrow("username") = Split(Menu_Utama.Tag, "|")(0)
                ' CInt of the Tag picks the row; Tag is 0 after a load with data, and
                ' CInt(Nothing) is also 0, so this is the same row 0 edited above.
                MyDataSet.Tables("MyImages").Rows(CInt(PictureBox1.Tag)).EndEdit()
                MyData.Update(MyDataSet, "MyImages")

            Else

                '======== pil 2 ganti gambar atau pil 1 foto baru - masukan gambar  - awal
                MyImageFileStream = New System.IO.FileStream(curFileName, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Read)
                ' VB array bounds are upper indices, so a 1024-byte file needs ReDim to 1023 to
                ' get exactly 1024 slots.
                ReDim MyImageData(MyImageFileStream.Length - 1)
                MyImageFileStream.Read(MyImageData, 0, MyImageFileStream.Length)
                MyImageFileStream.Close()
                MyData.Fill(MyDataSet, "MyImages")
                aRow = Nothing

                ' A new row is built from the filled table's schema for mode 1; mode 2 edits the
                ' first row returned for this user in place.
                If button = 1 Then
                    aRow = MyDataSet.Tables("MyImages").NewRow
                ElseIf button = 2 Then
                    aRow = MyDataSet.Tables("MyImages").Rows(0)
                End If


                aRow("username") = Split(Menu_Utama.Tag, "|")(0)
                aRow("background") = MyImageData
                If button = 2 Then

                    MyDataSet.Tables("MyImages").Rows(0).EndEdit()
                ElseIf button = 1 Then
                    MyDataSet.Tables("MyImages").Rows.Add(aRow)

                End If
                ' The builder's generated INSERT or UPDATE pushes the added or modified row back
                ' to master_background.
                MyData.Update(MyDataSet, "MyImages")
                MyImageFileStream = Nothing
            End If
            ' pil 2 ganti gambar atau pil 1 foto baru -AKHIR
            cmdBuilder = Nothing
            MyDataSet = Nothing
            MyData = Nothing
            conn.Close()

            '=== setelah disimpan tampilkan foto yang sudah disimpan di pictureboxh awal
            Call foto_active_true()
            Call tampil_foto()



        Else
            Call foto_active_true()
            PictureBox1.Tag = Nothing
        End If

        Call refresh_list()

        button = 10

    End Sub

    ''' <summary>
    ''' Returns to browsing. When a stored picture was shown (Tag set), it reloads the temp copy of
    ''' that picture, replacing any preview from ambil_foto.
    ''' </summary>
    Private Sub batal_foto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles batal_foto.Click
        foto_active_true()
        If PictureBox1.Tag Is Nothing Then
        Else
            PictureBox1.Load(path_temp & "/dsx.BMP")
            PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage

        End If
     
        button = 10
    End Sub
    ''' <summary>
    ''' Shows the row chosen by PictureBox1.Tag: its background bytes are written to dsx.BMP and
    ''' loaded from there. With no rows, or no connection, the box is cleared.
    ''' </summary>
    Private Sub tampil_foto()

        Dim str As String
        str = "select count(*) from master_background where username = @username"
        If Val(execute_commandsql(str, "count", "")) <> 0 Then
            foto_active_true()
            conn.Close()
            If konek_database() = True Then
                PictureBox1.Image = Nothing

                conn.Open()
                Dim myData As MySqlDataAdapter = New MySqlDataAdapter("select * from master_background where username = @username", conn)
                myData.SelectCommand.Parameters.AddWithValue("@username", Split(Menu_Utama.Tag, "|")(0))
                Dim cmdBuilder As MySqlCommandBuilder = New MySqlCommandBuilder(myData)
                Dim myDataSet As New DataSet()
                myData.Fill(myDataSet, "MyImages")

                Dim aRow As DataRow = myDataSet.Tables("MyImages").Rows(CInt(PictureBox1.Tag))

                Dim MyBytes() As Byte = aRow("background")
                ' UBound is the last index, so 2048 bytes give UBound 2047 and dLen 2048, the full
                ' length to write.
                Dim dLen As Long = UBound(MyBytes) + 1
                ' GetTempPath ends with a separator, so "\dsx.BMP" here and "/dsx.BMP" in the Load
                ' calls both name the same file in the temp folder.
                Dim fstr As New IO.FileStream(path_temp & "\dsx.BMP", IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite)
                fstr.Write(MyBytes, 0, CInt(dLen))
                fstr.Close()
                fstr = Nothing

                cmdBuilder = Nothing
                myDataSet = Nothing
                myData = Nothing
                conn.Close()

                PictureBox1.Load(path_temp & "/dsx.BMP")
                PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage

            Else
                PictureBox1.Image = Nothing
                PictureBox1.Refresh()
            End If
        Else
            foto_active_true()
            PictureBox1.Image = Nothing
            PictureBox1.Refresh()
        End If


        button = 10
    End Sub
    ''' <summary>
    ''' Removes the temp copy. On Error Resume Next ignores a file that is already gone, since this,
    ''' FormClosed and ToolStripButton1 may all try.
    ''' </summary>
    Private Sub gambar_background_foto_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        On Error Resume Next
        Kill(path_temp & "\dsx.BMP")
    End Sub

    Private Sub gambar_background_foto_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        On Error Resume Next
        Kill(path_temp & "\dsx.BMP")
    End Sub
    Dim path_temp As String
    Private buttonToolTip As New ToolTip()
    ''' <summary>
    ''' path_temp must be set first because tampil_foto and refresh_list write the temp file. Tag 0
    ''' selects the first stored row, and autorisasi_user runs last so the user's rights decide the
    ''' final button state.
    ''' </summary>
    Private Sub gambar_background_foto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        path_temp = System.IO.Path.GetTempPath()

        buttonToolTip.ToolTipTitle = "Fungsi Tombol"
        buttonToolTip.UseFading = True
        buttonToolTip.UseAnimation = True
        buttonToolTip.IsBalloon = True
        buttonToolTip.ShowAlways = True

        buttonToolTip.AutoPopDelay = 5000
        buttonToolTip.InitialDelay = 1000
        buttonToolTip.ReshowDelay = 500

        buttonToolTip.IsBalloon = True
        Dim str As String
        str = "select count(*) from master_background where  username = @username"
        Dim jumlah_data As Integer = execute_commandsql(str, "count", "")
        If jumlah_data <> 0 Then
            PictureBox1.Tag = 0
            Call tampil_foto()
        Else
            foto_active_true()
            PictureBox1.Tag = Nothing
            PictureBox1.Image = Nothing
        End If
        refresh_list()
        autorisasi_user()

    End Sub
    ''' <summary>
    ''' Exports by copying the current temp dsx.BMP over the chosen file. What it copies is whatever
    ''' refresh_list or tampil_foto wrote there last.
    ''' </summary>
    Private Sub simpan_gambar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles simpan_gambar1.Click
        Dim fsobj As New FileSystemObjectClass
        On Error GoTo ErrorHandler
        With SaveFileDialog1
            .Filter = _
               "All Files|*.*|Bitmap Files (*)|*.bmp;*.gif;*.jpg"
            .FilterIndex = 2
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                System.IO.File.Copy(path_temp & "\dsx.BMP", .FileName, True)
            End If
        End With
        Exit Sub
ErrorHandler:
        If Err.Number = 481 Then
            MsgBox("Sorry, Image type is wrong", MsgBoxStyle.Information, "Information")
        Else
            MsgBox("Sorry, Image type is wrong or file size is too large", MsgBoxStyle.Information, "Information")
        End If
    End Sub


    Private Sub ambil_foto_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ambil_foto.MouseHover
        buttonToolTip.SetToolTip(Me.ambil_foto, "Take a picture")
    End Sub
    ''' <summary>
    ''' Increases once per refresh so image keys differ between rebuilds; for example, row 0 on the
    ''' second refresh gets key "20".
    ''' </summary>
    Dim counter_gambar As Integer = 0
    ''' <summary>
    ''' Rebuilds ImageList1 from every stored row of the user. Each row's bytes are written to
    ''' dsx.BMP and read back as a bitmap. The loop runs for as many rows as the separate count
    ''' query reported.
    ''' </summary>
    Private Sub refresh_list()
        ImageList1.Images.Clear()
        counter_gambar = counter_gambar + 1

        Dim str As String
        str = "select count(*) from master_background where username = @username"
        Dim cek_data As Integer
        cek_data = execute_commandsql(str, "count", "")
        If cek_data <> 0 Then
            conn.Close()
            If konek_database() = True Then
                conn.Open()
                Dim myData As MySqlDataAdapter = New MySqlDataAdapter("Select * from master_background where username = @username", conn)
                myData.SelectCommand.Parameters.AddWithValue("@username", Split(Menu_Utama.Tag, "|")(0))
                Dim cmdBuilder As MySqlCommandBuilder = New MySqlCommandBuilder(myData)
                Dim myDataSet As New DataSet

                myData.Fill(myDataSet, "MyImages")
                Dim aRow As DataRow
                Dim fstr As System.IO.FileStream

                For urutan As Integer = 0 To cek_data - 1
                    aRow = myDataSet.Tables("MyImages").Rows(urutan)
                    Dim MyBytes() As Byte = aRow("background")
                    Dim dLen As Long = UBound(MyBytes) + 1
                    fstr = New IO.FileStream(path_temp & "\dsx.BMP", IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite)
                    fstr.Write(MyBytes, 0, CInt(dLen))
                    fstr.Close()
                    fstr = Nothing
                    ImageList1.Images.Add(CStr(counter_gambar) & CStr(urutan), Bitmap.FromFile(path_temp & "/dsx.BMP"))

                Next
                cmdBuilder = Nothing
                myDataSet = Nothing
                myData = Nothing
                conn.Close()


            End If
        End If

    End Sub

    ''' <summary>
    ''' Deletes the temp file and disposes the form, which also raises the Disposed handler above.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        On Error Resume Next
        Kill(path_temp & "\dsx.BMP")
        Dispose()
    End Sub

    Private Sub tambah_foto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Mode 1 adds a new row. The preview and chosen file are cleared so simpan_foto exits unless
    ''' ambil_foto picks an image first.
    ''' </summary>
    Private Sub tambah_foto_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tambah_foto.Click
        button = 1
        foto_active_false()
        PictureBox1.Image = Nothing
        OpenFileDialog1.FileName = ""
        curFileName = ""
    End Sub
End Class
