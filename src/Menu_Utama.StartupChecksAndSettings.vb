Imports System.IO
Imports System.Net

Partial Public Class Menu_Utama
    Inherits System.Windows.Forms.Form

    Private Sub ButtonItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem16.Click
        ' Each menu handler follows this pattern: TopLevel must be False before a Form can be
        ' added to another control's Controls collection, otherwise Add throws; Dock Fill and no
        ' border make the child look like part of the main window.
        Panel1.Controls.Clear()
        Dim x As New report_log
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub

    Private Sub ButtonItem33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem33.Click
        ' Same embedding pattern; the new master_group form replaces whatever child Panel1 held.
        Panel1.Controls.Clear()
        Dim x As New master_group
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub

    Private Sub ButtonItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem14.Click
        ' Same embedding pattern, hosting a new master_karyawan instance.
        Panel1.Controls.Clear()
        Dim x As New master_karyawan
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub

    Private Sub ButtonItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem15.Click
        ' Same embedding pattern, hosting a new backup_data instance.
        Panel1.Controls.Clear()
        Dim x As New backup_data
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub
    ''' <summary>
    ''' Detaches the image first so the panel never paints a disposed image; disposing also releases
    ''' the lock Image.FromFile keeps on its ds temp file, which lets tampil_background delete and
    ''' reuse that file later.
    ''' </summary>
    Private Sub lepas_background()
        Dim lama As Image = Panel1.BackgroundImage
        Panel1.BackgroundImage = Nothing
        If lama IsNot Nothing Then lama.Dispose()
    End Sub
    ''' <summary>
    ''' Reads check_update from master_login and, inside the configured day window, compares the
    ''' server copy of ZalneLia.exe with the local one via UrlExists, showing an information message
    ''' when the server's is newer.
    ''' </summary>
    Private Sub cek_file_update()
        Dim list_version As String = "|||"
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim rd As MySql.Data.MySqlClient.MySqlDataReader
        Dim sql As String
        Dim versi_terkini As String = "0"
        connect.conn.Open()
        sql = "select *from master_login "
        cmd = New MySql.Data.MySqlClient.MySqlCommand(sql, connect.conn)
        rd = cmd.ExecuteReader
        ' Every row overwrites list_version, so only the last row read by the reader is used.
        Do While rd.Read
            list_version = rd.GetString("check_update")
        Loop
        rd.Close()
        cmd.Dispose()
        connect.conn.Close()
        ' Close does not return from this sub; an empty value becomes "|||" below and a "|||"
        ' value becomes "||||||", and both give an empty field 3, so the sub exits there.
        If list_version = "" Or list_version = "|||" Then
            Me.Close()
        End If
        If list_version = "" Or list_version = "|||" Then
            Me.Close()
        End If
        ' Padding guarantees at least four Split elements, e.g. "5|10" becomes "5|10|||", whose
        ' field 3 is "" and so ends the check instead of indexing past the array.
        list_version = list_version + "|||"
        If Split(list_version, "|")(3) = "Not Active" Or Split(list_version, "|")(3) = "" Then
            Exit Sub
        End If
        If Split(list_version, "|")(2) = "" Then
            Exit Sub
        End If
        Dim interval_update1, interval_update2, validasi As String
        interval_update1 = Split(list_version, "|")(0)
        interval_update2 = Split(list_version, "|")(1)
        validasi = Split(list_version, "|")(2)
        ' Inclusive day-of-month window, e.g. start 5 and end 10: day 7 continues, day 12 exits; a
        ' window such as 25..5 never matches because both bounds must hold.
        If Int(Format(Now, "dd")) >= Int(interval_update1) And Int(Format(Now, "dd")) <= Int(interval_update2) Then
        Else
            Exit Sub
        End If
        Dim updates As String = ""
        ' Field 2 is used as the server base address, so the probed URL is that base followed by
        ' /updateds/ZalneLia.exe.
        updates = Split(list_version, "|")(2) & "/updateds/ZalneLia.exe"
        Dim mywebClient As New Net.WebClient
        If UrlExists(updates) Then
            MsgBox("Your Program is Old Version, Please Contact Your Administrator", MsgBoxStyle.Information, "Information")
        End If
    End Sub
    ''' <summary>
    ''' Starts one asynchronous download per URL into folderPath, naming each file after the last
    ''' segment of the URL, and returns before any download finishes; each WebClient is separate so
    ''' the completion handler can unhook and dispose exactly the one that finished.
    ''' </summary>
    Private Sub DownloadFiles(filePaths As IEnumerable(Of String), folderPath As String)


        ' Download each file
        For Each filePath In filePaths
            Dim client = New WebClient()
            AddHandler client.DownloadFileCompleted, AddressOf WebClient_DownloadFileCompleted
            client.DownloadFileAsync(New Uri(filePath), Path.Combine(folderPath, Path.GetFileName(filePath)))
        Next
    End Sub
    Private Sub WebClient_DownloadFileCompleted(sender As Object, e As ComponentModel.AsyncCompletedEventArgs)
        Dim client = CType(sender, WebClient)


        ' Unhooking before Dispose leaves no handler reference on a client that is no longer used.
        RemoveHandler client.DownloadFileCompleted, AddressOf WebClient_DownloadFileCompleted

        client.Dispose()
    End Sub
    ''' <summary>
    ''' Returns True only when the HTTP response's Last-Modified is later than the timestamp of the
    ''' local ZalneLia.exe, which is looked up relative to the current directory.
    ''' </summary>
    Private Function UrlExists(ByVal url As String) As Boolean

        Dim request As WebRequest = WebRequest.Create(url)

        Try


            ' Any exception from the request, a non-HTTP response, an error status, or a missing
            ' local file skips the comparison and leaves the result False.
            UrlExists = False


            request = WebRequest.Create(url)

            Using response As System.Net.HttpWebResponse = CType(request.GetResponse(), System.Net.HttpWebResponse)
            ' Equal or newer local timestamps count as up to date; only a strictly newer server
            ' file yields True.
            If FileDateTime("ZalneLia.exe") >= response.LastModified Then
                UrlExists = False
            ElseIf FileDateTime("ZalneLia.exe") < response.LastModified Then
                UrlExists = True
            End If
            End Using

        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Reads early_lock_collection from master_login and, inside the configured day window, checks
    ''' outstanding_collection_lock for the current or next month; field 2 selects that month and
    ''' any value other than "Current Month" or "Next Month" ends the check.
    ''' </summary>
    Private Sub cek_lock_target_collection()
        Dim list_version As String = "|||"
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim rd As MySql.Data.MySqlClient.MySqlDataReader
        Dim sql As String
        Dim cabang As String = "0"
        connect.conn.Open()
        sql = "select *from master_login "
        cmd = New MySql.Data.MySqlClient.MySqlCommand(sql, connect.conn)
        rd = cmd.ExecuteReader
        Do While rd.Read
            list_version = rd.GetString("early_lock_collection")
        Loop
        rd.Close()
        cmd.Dispose()
        connect.conn.Close()
        ' As in cek_file_update, Close does not leave the sub; an empty or "|||" value produces an
        ' empty field 3 after padding and exits there.
        If list_version = "" Or list_version = "|||" Then
            Me.Close()
        End If
        If list_version = "" Or list_version = "|||" Then
            Me.Close()
        End If
        list_version = list_version + "|||"
        If Split(list_version, "|")(3) = "Not Active" Or Split(list_version, "|")(3) = "" Then
            Exit Sub
        End If
        Dim interval_update1, interval_update2, validasi As String
        interval_update1 = Split(list_version, "|")(0)
        interval_update2 = Split(list_version, "|")(1)
        validasi = Split(list_version, "|")(2)
        If Int(Format(Now, "dd")) >= Int(interval_update1) And Int(Format(Now, "dd")) <= Int(interval_update2) Then
            'ok
        Else
            Exit Sub
        End If
        Dim sql1 As String

        ' The connection is opened only in the branches that go on to query, so the unknown-mode
        ' exit leaves it closed.
        If validasi = "Current Month" Then
            connect.conn.Open()
            ' ADM users get every master_cabang branch that has no lock row for the target month
            ' and year; other users get at most one lock row for their own branch, matched by LIKE
            ' against Tag field 6.
            If Split(Me.Tag, "|")(6) = "ADM" Then
                sql1 = "select kode_cabang from master_cabang as a where not exists (select distinct(cabang) as cabang2 from outstanding_collection_lock as b where (month = '" & bulan(Month(Now), "angka") & "' and year = '" & Year(Now) & "') and a.kode_cabang = b.cabang)"
            Else
                sql1 = "select * from outstanding_collection_lock where (month = '" & bulan(Month(Now), "angka") & "' and year = '" & Year(Now) & "') and   cabang like @cabang limit 1"
            End If

        ElseIf validasi = "Next Month" Then 'jika bulan desember lihat data januari tahun depan
            ' December rolls over to month 1 of the following year, so the query uses Year(Now) +
            ' 1; every other month just adds one to the month.
            If Month(Now) = 12 Then
                connect.conn.Open()
                If Split(Me.Tag, "|")(6) = "ADM" Then
                    sql1 = "select kode_cabang from master_cabang as a where not exists (select distinct(cabang) as cabang2 from outstanding_collection_lock as b where (month = '" & bulan("1", "angka") & "' and year = '" & Year(Now) + 1 & "') and a.kode_cabang = b.cabang)"
                Else
                    sql1 = "select * from outstanding_collection_lock where (month = '" & bulan("1", "angka") & "' and year = '" & Year(Now) + 1 & "') and   cabang like @cabang limit 1"
                End If
            Else
                connect.conn.Open()
                If Split(Me.Tag, "|")(6) = "ADM" Then
                    sql1 = "select kode_cabang  from master_cabang as a where not exists (select distinct(cabang) as cabang2 from outstanding_collection_lock as b where (month = '" & bulan(Month(Now) + 1, "angka") & "' and year = '" & Year(Now) & "') and a.kode_cabang = b.cabang)"
                Else
                    sql1 = "select * from outstanding_collection_lock where (month = '" & bulan(Month(Now) + 1, "angka") & "' and year = '" & Year(Now) & "') and   cabang like @cabang limit 1"
                End If
            End If

        Else
            Exit Sub
        End If
        cmd = New MySql.Data.MySqlClient.MySqlCommand(sql1, connect.conn)
        ' The parameter is added for both query shapes; the ADM queries contain no @cabang
        ' placeholder, so it only affects the branch-user query.
        cmd.Parameters.AddWithValue("@cabang", Split(Me.Tag, "|")(6))
        rd = cmd.ExecuteReader
        Do While rd.Read
            ' For ADM the unlocked branch codes are joined into "A, B, C"; for branch users any
            ' returned row sets the marker "1", meaning the lock already exists.
            If Split(Me.Tag, "|")(6) = "ADM" Then
                If cabang = "0" Then
                    cabang = rd.GetString("kode_cabang")
                Else
                    cabang = cabang + ", " + rd.GetString("kode_cabang")
                End If
            Else

                ' jika bukan adm, buat 1 saja.. agar dia masuk ke if berikutnya lalu di skip
                cabang = "1"
            End If

        Loop
        rd.Close()
        cmd.Dispose()
        connect.conn.Close()
        ' "0" means no rows: for ADM every branch is already locked, so nothing is shown, while a
        ' branch user has no lock and is prompted; any other value except "1" is the ADM list of
        ' unlocked branches.
        If cabang = "0" Then
            If Split(Me.Tag, "|")(6) = "ADM" Then
            Else
                MsgBox("Please, Lock Target Collection !!!!!", MsgBoxStyle.Information, "Information")
            End If
        ElseIf cabang <> "1" Then
            'hq 
            MsgBox("Please, Lock Target Collection ( Branch : " & cabang & ") !!!!!", MsgBoxStyle.Information, "Information")

        Else
            Exit Sub
        End If



    End Sub
    ''' <summary>
    ''' Loads the background image stored for the user in Tag field 0, or clears the panel
    ''' background when the user has no row or konek_database returns False.
    ''' </summary>
    Private Sub tampil_background()
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim sSQL As String
        Dim s As Integer = 0
        sSQL = "select count(*) from master_background where username = @username"
        connect.conn.Open()
        cmd = New MySql.Data.MySqlClient.MySqlCommand(sSQL, connect.conn)
        cmd.Parameters.AddWithValue("@username", Split(Me.Tag, "|")(0))
        ' ExecuteScalar returns the count boxed as a number; it is converted to Integer on
        ' assignment, and zero selects the clearing branch below.
        s = cmd.ExecuteScalar
        cmd.Dispose()
        If Not s = 0 Then

            ' Closed before konek_database so every branch below starts from a closed connection
            ' and opens or closes it itself.
            connect.conn.Close()
            If konek_database() = True Then
                ' Releasing the old image first frees its ds temp file, so the loop below can
                ' usually delete and reuse ds1.
                lepas_background()
                Panel1.Refresh()

                connect.conn.Open()
                Dim SQLcmd As String = "select * from master_background where username = @username"

                Dim myDataAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter(SQLcmd, connect.conn)
                myDataAdapter.SelectCommand.Parameters.AddWithValue("@username", Split(Me.Tag, "|")(0))

                Dim myCommandBuilder As New MySql.Data.MySqlClient.MySqlCommandBuilder(myDataAdapter)

                Dim myDataSet As New DataSet()
                myDataAdapter.Fill(myDataSet, "MyImages")
                Dim myDataRow As DataRow
                ' Only the first matching row is used when a user has several background rows.
                myDataRow = myDataSet.Tables("MyImages").Rows(0)
                Dim MyData() As Byte
                MyData = myDataRow("background")
                Dim size As Long
                ' UBound is the last index, one less than the length, e.g. a 1000-byte blob gives
                ' 999, so the Write below uses size + 1 to copy all 1000 bytes.
                size = UBound(MyData)
                Dim a As Boolean = True
                Dim i As Integer = 1
                Do While a = True

                    ' Image.FromFile keeps its file open while the image is in use, so an earlier
                    ' ds file still in use cannot be overwritten. A free one is deleted and reused,
                    ' one in use is skipped, e.g. ds3.BMP when ds1 and ds2 are still open.
                    If System.IO.File.Exists(path_temp + "/ds" + i.ToString + ".BMP") Then
                        Try
                            ' A successful delete leaves i unchanged, so the next pass finds the
                            ' file gone and writes the image under the same name.
                            System.IO.File.Delete(path_temp & "\ds" + i.ToString + ".BMP")
                        Catch ex As Exception
                            i = i + 1
                        End Try
                    Else
                        Dim mstream As New System.IO.FileStream(path_temp & "\ds" + i.ToString + ".BMP", System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite)
                        mstream.Write(MyData, 0, size + 1)
                        'Write the data stream e Byte Array
                        mstream.Close()
                        'Close the file
                        mstream = Nothing
                        'Clean up
                        Panel1.BackgroundImage = Image.FromFile(path_temp & "/ds" + i.ToString + ".BMP")
                        ' The image stays tied to the ds file it was read from until
                        ' lepas_background disposes it.
                        Panel1.Refresh()
                        a = False
                    End If
                Loop
                myCommandBuilder = Nothing
                myDataSet = Nothing
                myDataAdapter = Nothing
                connect.conn.Close()
            Else
                lepas_background()
                Panel1.Refresh()
                connect.conn.Close()
            End If

        Else
            ' No stored background for this user: any previous image is released and the panel
            ' shows none.
            lepas_background()
            Panel1.Refresh()
            connect.conn.Close()
        End If

    End Sub
    Private Sub ButtonItem32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem32.Click
        ' Modal on the form's default instance, so this handler blocks until the password dialog
        ' closes.
        perubahan_password.ShowDialog()
    End Sub

    Private Sub ButtonItem39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem39.Click
        ' The exit is logged first because End stops the process at once without raising the
        ' forms' closing events.
        logging("Exit Program")
        End

    End Sub


    Private Sub ButtonItem85_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem85.Click
        ' Same embedding pattern, hosting a new gambar_background instance.
        Panel1.Controls.Clear()
        Dim x As New gambar_background
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()
    End Sub

    Private Sub ButtonItem86_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem86.Click
        Panel1.Controls.Clear()
        ' Same embedding pattern, hosting a new tulisan_jalan instance.
        Dim x As New tulisan_jalan
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()
    End Sub



    Private Sub ButtonItem87_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem87.Click
        Panel1.Controls.Clear()
        ' Same embedding pattern, hosting a new report_sales_analysis instance.
        Dim x As New report_sales_analysis
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub

    Private Sub ButtonItem89_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem89.Click
        Panel1.Controls.Clear()
        ' Same embedding pattern, hosting a new maintenance_collection instance.
        Dim x As New maintenance_collection
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub

    Private Sub ButtonItem88_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem88.Click
        Panel1.Controls.Clear()
        ' Same embedding pattern, hosting a new report_collection_analysis instance.
        Dim x As New report_collection_analysis
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub

    Private Sub ButtonItem90_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem90.Click
        Panel1.Controls.Clear()
        ' Same embedding pattern, hosting a new entry_inventory_transactions instance.
        Dim x As New entry_inventory_transactions
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub


    Private Sub ButtonItem91_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem91.Click
        Panel1.Controls.Clear()
        ' Same embedding pattern, hosting a new process_inventory_transactions_posting instance.
        Dim x As New process_inventory_transactions_posting
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub

    Private Sub ButtonItem92_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem92.Click
        Panel1.Controls.Clear()
        ' Same embedding pattern, hosting a new entry_credit_notes instance.
        Dim x As New entry_credit_notes
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub

    Private Sub ButtonItem93_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem93.Click
        Panel1.Controls.Clear()
        ' Same embedding pattern, hosting a new process_credit_notes_posting instance.
        Dim x As New process_credit_notes_posting
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub



    Private Sub ButtonItem95_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem95.Click
        Panel1.Controls.Clear()
        ' Same embedding pattern, hosting a new report_inventory_transaction instance.
        Dim x As New report_inventory_transaction
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub

    Private Sub ButtonItem96_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem96.Click
        Panel1.Controls.Clear()
        ' Same embedding pattern, hosting a new process_yearly_closing instance.
        Dim x As New process_yearly_closing
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub



    Private Sub ButtonItem97_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem97.Click
        Panel1.Controls.Clear()
        ' Same embedding pattern, hosting a new nomor_bank instance.
        Dim x As New nomor_bank
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub


    Private Sub ButtonItem99_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem99.Click
        Panel1.Controls.Clear()
        ' Same embedding pattern, hosting a new scheme_incentive_2in1 instance.
        Dim x As New scheme_incentive_2in1
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub

    Private Sub ButtonItem100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem100.Click
        Panel1.Controls.Clear()
        ' Same embedding pattern, hosting a new scheme_bonus_2in1 instance.
        Dim x As New scheme_bonus_2in1
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub

    Private Sub ButtonItem101_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem101.Click
        Panel1.Controls.Clear()
        ' Same embedding pattern, hosting a new scheme_incentive_lain_2in1 instance.
        Dim x As New scheme_incentive_lain_2in1
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub

    Private Sub ButtonItem102_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem102.Click
        Panel1.Controls.Clear()
        ' Same embedding pattern, hosting a new scheme_month_target_2in1 instance.
        Dim x As New scheme_month_target_2in1
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub



    Private Sub ButtonItem103_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem103.Click
        Panel1.Controls.Clear()
        ' Same embedding pattern, hosting a new scheme_bonus_semester_2in1 instance.
        Dim x As New scheme_bonus_semester_2in1
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub

    Private Sub ButtonItem104_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem104.Click
        Panel1.Controls.Clear()
        ' Same embedding pattern, hosting a new scheme_bonus_year_2in1 instance.
        Dim x As New scheme_bonus_year_2in1
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub

    Private Sub ButtonItem105_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem105.Click
        Panel1.Controls.Clear()
        ' Same embedding pattern, hosting a new incentive_bonus_2in1 instance; each click builds a
        ' new form instead of reusing an earlier one.
        Dim x As New incentive_bonus_2in1
        x.TopLevel = False
        Panel1.Controls.Add(x)
        x.Dock = DockStyle.Fill
        x.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        x.Show()
        x.BringToFront()
        x.Focus()

    End Sub


End Class
