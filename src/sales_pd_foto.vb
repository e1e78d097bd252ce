' Shows and edits the photos stored as byte blobs in the flora_kecamatan_foto table for one
' record, whose key and caption come from the form's Tag. Load counts the matching rows and, when
' there are any, tampil_foto loads the row at the index held in PictureBox1.Tag, writes its bytes
' to gambar.BMP in the temp folder and shows that file. The add and change buttons set the button
' mode and unlock file picking. simpan_foto then inserts or updates a row through a data adapter
' and command builder, and the delete button removes the row in nomor_id. The temp file is deleted
' when the form closes.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Data
Public Class sales_pd_foto

    Dim curImage As Image = Nothing
    Dim curFileName As String = Nothing
    Dim tipefilename As String = Nothing
    Dim index_foto As Integer = 0
    ''' <summary>
    ''' Key taken from the first Tag segment; every count, select and insert ties photos to it
    ''' through nomor_identitas.
    ''' </summary>
    Dim nomor_pengikat1 As String
    Dim commandsql_umum As String
    Dim commandsql_umumqount As String
    Dim item As ListViewItem
    ''' <summary>
    ''' Set by the "count" and "navigasi" query kinds in execute_commandsql.
    ''' </summary>
    Dim jumlah_record As Integer = 0
    ''' <summary>
    ''' Edit mode read by simpan_foto_Click: 1 is set by tambah_foto, 2 by ubah_foto, and 10 after a
    ''' save, cancel or display.
    ''' </summary>
    Dim button As Byte
    ''' <summary>
    ''' System temp folder, filled in Load; gambar.BMP under it caches the bytes of the photo on
    ''' screen, which cancel and "save image" reuse.
    ''' </summary>
    Dim path_temp As String
    Dim buttonToolTip As ToolTip = New ToolTip
    Dim counter_gambar As Integer = 0
    ''' <summary>
    ''' The nomor of the row tampil_foto last showed; delete and update both target this row.
    ''' </summary>
    Dim nomor_id As Integer
    ''' <summary>
    ''' Returns False without a message when cek_file_koneksi fails, and with a message when the
    ''' file reads as "rusak" or connect_database1 fails.
    ''' </summary>
    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            Dim server As String
            Dim password As String
            Dim username As String
            Dim port As String

            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                MsgBox("Koneksi Gagal", MsgBoxStyle.Information, "Konfirmasi Data")
                Return False
            Else
                ' The file is read again for each field and split on "|", with index 0 skipped;
                ' "x|srv|usr|pw|3306" gives server srv, username usr, password pw and port 3306.
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                If connect_database1(server, username, password, port) = True Then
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
    ''' <summary>
    ''' Switches to browsing mode: save and cancel are off, add is on, the file picker is hidden,
    ''' and change, delete and export are on only while the record has at least one photo.
    ''' </summary>
    Public Function foto_active_true()
        batal_foto.Enabled = False
        simpan_foto.Enabled = False
        Dim commandsql As String
        commandsql = "select count(*) from flora_kecamatan_foto where nomor_identitas = '" & MySqlHelper.EscapeString(nomor_pengikat1) & "' order by nomor asc"

        ' Val reads the " 3" that Str returns, and reads "fail" as 0, so a failed connection
        ' counts as no photos.
        If Val(execute_commandsql(commandsql, "count", "")) <> 0 Then
            ubah_foto.Enabled = True
            hapus_foto.Enabled = True
            simpan_gambar1.Enabled = True
        Else
            ubah_foto.Enabled = False
            hapus_foto.Enabled = False
            simpan_gambar1.Enabled = False
            PictureBox1.Tag = Nothing
            PictureBox1.Image = Nothing
        End If

        tambah_foto.Enabled = True
        ambil_foto.Visible = False

        Return True
    End Function
    ''' <summary>
    ''' Switches to editing mode, which is the reverse of foto_active_true: only save, cancel and
    ''' the file picker can be used.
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
    Public Function foto_text_kosong()

        Return True
    End Function
    Public Function foto_datafield()

        Return True
    End Function
    ''' <summary>
    ''' Runs one statement on a fresh connection and returns text: "fail" when konek_database fails,
    ''' the row count for "count", and "done" for the other kinds.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim eksekusi_data As MySqlCommand
        Dim eksekusi_data_reader As MySqlDataReader
        Dim hasil As String
        hasil = ""
        ' The connection is closed first so the Open below never runs on a connection that is
        ' already open.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            eksekusi_data = New MySqlCommand(commandsql, conn)
            Select Case jenis_query
                ' The "select" kind never runs the command; it only reports "done".
                Case "select"
                    hasil = "done"
                    Exit Select
                Case "count"

                    jumlah_record = eksekusi_data.ExecuteScalar
                    ' Str adds a leading space for non-negative numbers, so 3 becomes " 3";
                    ' callers pass the result through Val or a numeric conversion.
                    hasil = Str(jumlah_record)
                    eksekusi_data.Dispose()

                    Exit Select
                Case "navigasi"

                    jumlah_record = eksekusi_data.ExecuteScalar
                    eksekusi_data.Dispose()
                    hasil = "done"

                    Exit Select
                Case Else
                    ' Any other kind, such as the "delete" passed by hapus_foto, runs through a
                    ' reader that is closed right away, so nothing is returned.
                    eksekusi_data_reader = eksekusi_data.ExecuteReader()
                    eksekusi_data_reader.Close()
                    eksekusi_data.Dispose()
                    hasil = "done"
                    Exit Select
            End Select
            conn.Close()
            conn2.Close()

        Else

            hasil = "fail"
        End If
        Return hasil
    End Function
    Private Sub ambil_foto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ambil_foto.Click
        Dim FSO As Scripting.FileSystemObject = New Scripting.FileSystemObjectClass

        On Error GoTo label_error
        With OpenFileDialog1
            .CheckFileExists = True
            .ShowReadOnly = False
            .Filter = "All Files|*.*|Bitmap Files (*)|*.bmp;*.gif;*.jpg"
            .FilterIndex = 2
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Only the chosen file is shown here; curFileName keeps its path so simpan_foto
                ' can read the bytes later. Cancelling the dialog leaves it empty.
                PictureBox1.Load(.FileName())
                PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
                curFileName = OpenFileDialog1.FileName
            Else
                curFileName = ""

            End If
        End With
        Exit Sub
label_error:
        ' Error 481 gets the format-only message and every other error gets the format-or-size
        ' message; both leave curFileName as it was.
        If Err.Number = 481 Then
            MsgBox("Maaf Format foto tidak sesuai", MsgBoxStyle.Information, "Konfirmasi Data")
            Exit Sub
        Else
            MsgBox("Maaf Format foto tidak sesuai atau file terlalu besar", MsgBoxStyle.Information, "Konfirmasi Data")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Add mode clears the picture and the chosen path, so save will do nothing until a file is
    ''' picked.
    ''' </summary>
    Private Sub tambah_foto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tambah_foto.Click
        button = 1
        foto_active_false()
        foto_text_kosong()
        PictureBox1.Image = Nothing

        OpenFileDialog1.FileName = ""
        curFileName = ""
    End Sub

    ''' <summary>
    ''' Change mode keeps the current picture on screen, so cancel can restore it from gambar.BMP.
    ''' </summary>
    Private Sub ubah_foto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ubah_foto.Click
        button = 2
        foto_active_false()


        OpenFileDialog1.FileName = ""
        curFileName = ""
    End Sub

    ''' <summary>
    ''' Asks for confirmation and then deletes the row in nomor_id. If photos remain it shows the
    ''' first one, otherwise it clears the picture state.
    ''' </summary>
    Private Sub hapus_foto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hapus_foto.Click
        Dim resp As Integer
        Dim commandsql As String
        resp = MsgBox("Apakah anda yakin data ini akan di hapus ?", MsgBoxStyle.YesNo, "Konfirmasii Data")
        If resp = vbNo Then
            Exit Sub
        End If
        conn.Close()

        If konek_database() = True Then
            conn.Open()
            commandsql = "delete from flora_kecamatan_foto where nomor = " & nomor_id
            ' An empty Then branch: the method goes on only when execute_commandsql returns
            ' "done".
            If execute_commandsql(commandsql, "delete", "") = "done" Then Else Exit Sub

            commandsql = "select count(*) from flora_kecamatan_foto where  nomor_identitas = '" & MySqlHelper.EscapeString(nomor_pengikat1) & "' order by nomor asc"
            If Val(execute_commandsql(commandsql, "count", "")) <> 0 Then
                ' Index 0 tells tampil_foto to load the first remaining row.
                PictureBox1.Tag = 0
                tampil_foto()
            Else
                PictureBox1.Tag = Nothing

                foto_active_true()
            End If
        Else
            foto_active_true()
        End If

    End Sub

    ''' <summary>
    ''' Saves according to button: mode 1 inserts a new row, mode 2 replaces the file_foto of row
    ''' nomor_id, and mode 2 with no file writes the row back unchanged.
    ''' </summary>
    Private Sub simpan_foto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles simpan_foto.Click
        ' Adding with no file chosen stops here, before any connection is made.
        If curFileName = "" Or curFileName Is Nothing Then
            If button = 1 Then
                Exit Sub
            End If
        End If
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            If (curFileName = "" Or curFileName Is Nothing) And button = 2 Then
                Dim da As New MySqlDataAdapter("Select * From flora_kecamatan_foto where nomor = " & nomor_id, conn)
                Dim mcb As New MySqlCommandBuilder(da)

                Dim ds As New DataSet
                da.MissingSchemaAction = MissingSchemaAction.AddWithKey
                da.Fill(ds, "MyImages")
                Dim rw As DataRow = Nothing

                ' Rows(0) expects row nomor_id to be present in the filled table.
                rw = ds.Tables("MyImages").Rows(0)
                'Modify the record if it has been pulled from the DB.
                ds.Tables("MyImages").Rows(0).EndEdit()
                'Save the record.
                da.Update(ds, "MyImages")
                mcb = Nothing
                ds = Nothing
                da = Nothing

            ElseIf button = 1 Then
                ' For an insert the fill only loads the table schema and key (AddWithKey), so the
                ' command builder can build the INSERT for the new row.
                Dim da As New MySqlDataAdapter("Select * From flora_kecamatan_foto where nomor = " & nomor_id, conn)
                Dim mcb As New MySqlCommandBuilder(da)

                Dim ds As New DataSet
                da.MissingSchemaAction = MissingSchemaAction.AddWithKey


                Dim fs As New FileStream(curFileName, FileMode.OpenOrCreate, FileAccess.Read)
                ' The bound is the length minus one, so a 1000-byte file gives indices 0 to 999,
                ' which is exactly 1000 bytes.
                Dim imgbyte(fs.Length() - 1) As Byte

                fs.Read(imgbyte, 0, fs.Length)
                fs.Close()

                da.Fill(ds, "MyImages")
                Dim rw As DataRow = Nothing
                'Create a new row.
                rw = ds.Tables("MyImages").NewRow()
                ' Only nomor_identitas and file_foto are set; other columns take whatever the
                ' database supplies.
                rw.Item("nomor_identitas") = nomor_pengikat1

                rw.Item("file_foto") = imgbyte
                ds.Tables("MyImages").Rows.Add(rw)
                'Save the record.
                da.Update(ds, "MyImages")
                fs = Nothing
                mcb = Nothing
                ds = Nothing
                da = Nothing
            ElseIf button = 2 Then
                ' Same steps as the insert, except the fetched row is changed in place and the
                ' builder produces an UPDATE.
                Dim da As New MySqlDataAdapter("Select * From flora_kecamatan_foto where nomor = " & nomor_id, conn)
                Dim mcb As New MySqlCommandBuilder(da)

                Dim ds As New DataSet
                da.MissingSchemaAction = MissingSchemaAction.AddWithKey

                Dim fs As New FileStream(curFileName, FileMode.OpenOrCreate, FileAccess.Read)
                Dim imgbyte(fs.Length() - 1) As Byte
                fs.Read(imgbyte, 0, fs.Length)
                fs.Close()

                da.Fill(ds, "MyImages")
                Dim rw As DataRow = Nothing

                'Pul the current record from the DB.

                rw = ds.Tables("MyImages").Rows(0)


                rw.Item("file_foto") = imgbyte
                'Modify the record if it has been pulled from the DB.
                ds.Tables("MyImages").Rows(0).EndEdit()
                'Save the record.
                da.Update(ds, "MyImages")
                fs = Nothing
                mcb = Nothing
                ds = Nothing
                da = Nothing

            End If
            conn.Close()

            foto_active_true()
            tampil_foto()

        Else
            foto_active_true()
            PictureBox1.Tag = Nothing
        End If
        ' Sets mode 10 after every outcome, so no later save reuses mode 1 or 2.
        button = 10

    End Sub

    ''' <summary>
    ''' Cancel only restores the button states and, when a photo was on screen, reloads the cached
    ''' gambar.BMP over any file picked during editing.
    ''' </summary>
    Private Sub batal_foto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles batal_foto.Click
        foto_active_true()

        If PictureBox1.Tag Is Nothing Then
        Else
            PictureBox1.Load(path_temp & "\gambar.BMP")
            PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
        End If
        button = 10
    End Sub
    ''' <summary>
    ''' Shows the row at index PictureBox1.Tag among the record's photos, which are ordered by
    ''' nomor, and stores its nomor in nomor_id.
    ''' </summary>
    Private Sub tampil_foto()
        Dim commandsql As String
        commandsql = "select count(*) from flora_kecamatan_foto where  nomor_identitas = '" & MySqlHelper.EscapeString(nomor_pengikat1) & "'  order by nomor asc"

        If Val(execute_commandsql(commandsql, "count", "")) <> 0 Then
            foto_active_true()
            conn.Close()
            If konek_database() = True Then
                PictureBox1.Image = Nothing
                conn.Open()
                Dim count As Long
                Dim fs As FileStream
                Dim da As New MySqlDataAdapter("Select * From flora_kecamatan_foto where nomor_identitas = '" & MySqlHelper.EscapeString(nomor_pengikat1) & "'  order by nomor asc", conn)
                Dim mcb As New MySqlCommandBuilder(da)

                Dim ds As New DataSet
                da.Fill(ds, "MyImages")

                ' The Tag index must be within the filled rows; the callers set it to 0 only after
                ' counting more than zero rows.
                Dim rw As DataRow = ds.Tables("MyImages").Rows(PictureBox1.Tag)
                Dim b() As Byte = CType(rw.Item("file_foto"), Byte())
                nomor_id = CType(rw.Item("nomor"), Integer)
                ' count is the blob length: a blob with upper bound 999 writes 1000 bytes.
                count = UBound(b) + 1

                ' FileMode.Create overwrites the previous cached image, so the file always holds
                ' the photo now on screen.
                fs = New FileStream(path_temp & "\gambar.BMP", FileMode.Create, FileAccess.ReadWrite)
                fs.Write(b, 0, count)
                fs.Close()
                fs = Nothing
                mcb = Nothing
                ds = Nothing
                da = Nothing
                conn.Close()
                PictureBox1.Load(path_temp & "\gambar.BMP")
                PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
            Else
                PictureBox1.Image = Nothing
            End If

        Else
            foto_active_true()
            PictureBox1.Image = Nothing
        End If
        button = 10
    End Sub

    ''' <summary>
    ''' On Error Resume Next lets closing go on even when the temp file is missing or locked.
    ''' </summary>
    Private Sub aset_bendung_foto_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        On Error Resume Next
        File.Delete(path_temp & "\gambar.BMP")

    End Sub

    ''' <summary>
    ''' Same cleanup as Disposed; the file may already be gone, and that error is ignored.
    ''' </summary>
    Private Sub aset_bendung_foto_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        File.Delete(path_temp & "\gambar.BMP")
    End Sub


    ''' <summary>
    ''' The form expects Tag in the form "key|caption": "A12|Site" gives nomor_pengikat1 "A12" and
    ''' the title ".: Foto/Gambar [Site] :.".
    ''' </summary>
    Private Sub aset_bendung_foto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim commandsql As String

        nomor_pengikat1 = Split(Me.Tag, "|")(0)
        Me.Text = ".: Foto/Gambar [" & Split(Me.Tag, "|")(1) & "] :."
        path_temp = System.IO.Path.GetTempPath
        buttonToolTip.ToolTipTitle = "Fungsi Tombol"
        buttonToolTip.UseFading = True
        buttonToolTip.UseAnimation = True
        buttonToolTip.IsBalloon = True
        buttonToolTip.ShowAlways = True
        buttonToolTip.AutoPopDelay = 5000
        buttonToolTip.InitialDelay = 1000
        buttonToolTip.ReshowDelay = 500
        buttonToolTip.IsBalloon = True
        commandsql = "select count(*) from flora_kecamatan_foto where nomor_identitas = '" & MySqlHelper.EscapeString(nomor_pengikat1) & "'  order by nomor asc"
        Dim jumlah_foto As Integer
        ' The count text, such as " 2", is converted to an Integer when it is assigned.
        jumlah_foto = execute_commandsql(commandsql, "count", "")
        If jumlah_foto <> 0 Then
            PictureBox1.Tag = 0
            tampil_foto()
        Else
            foto_active_true()
            PictureBox1.Tag = Nothing
            PictureBox1.Image = Nothing

        End If


    End Sub

    ''' <summary>
    ''' Exports the cached photo by copying gambar.BMP to the chosen path; the True argument
    ''' overwrites an existing file.
    ''' </summary>
    Private Sub simpan_gambar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles simpan_gambar1.Click
        Dim FSO As Scripting.FileSystemObject = New Scripting.FileSystemObjectClass

        On Error GoTo label_error
        With SaveFileDialog1
            .Filter = "All Files|*.*|Bitmap Files (*)|*.bmp;*.gif;*.jpg"
            .FilterIndex = 2
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                File.Copy(path_temp & "\gambar.BMP", .FileName, True)
            End If
        End With
        Exit Sub
label_error:
        If Err.Number = 481 Then
            MsgBox("Maaf Format foto tidak sesuai", MsgBoxStyle.Information, "Konfirmasi Data")
            Exit Sub
        Else
            MsgBox("Maaf Format foto tidak sesuai atau file terlalu besar", MsgBoxStyle.Information, "Konfirmasi Data")
            Exit Sub
        End If
    End Sub

    Private Sub ambil_foto_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ambil_foto.MouseHover
        buttonToolTip.SetToolTip(ambil_foto, "Ambil File Foto/Gambar")
    End Sub

    ''' <summary>
    ''' Deletes the temp file and disposes the form, which raises Disposed and repeats that deletion
    ''' harmlessly.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        On Error Resume Next
        File.Delete(path_temp & "\gambar.BMP")
        Me.Dispose()
    End Sub
End Class
