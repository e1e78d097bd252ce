' Sign-in, the main menu's start, and the settings and office screens. The user t10 (group T10-GROUP:
' only Office > Company and Setting > Background, branch JKT) is made afresh for each test.
Public Class OfficeTests
    Public Sub New()
        Exec("delete from master_karyawan where username = 't10'")
        Exec("insert into master_karyawan (username, password1, group1, branch) values ('t10', password('t10pass'), 'T10-GROUP', 'JKT')")
        Exec("delete from master_group where group_name = 'T10-GROUP'")
        Exec("insert into master_group (group_name, office_company, setting_background) values ('T10-GROUP', '1|1|1|1|1', '1|1|1|1|1')")
    End Sub

    ' acts on the first shown form that matches (a dialog the code opens modally): once, or with again, on every tick
    ' while it stays open (a busy machine may show the file dialog before it takes input)
    Private Shared Sub WhenShown(match As Func(Of Form, Boolean), act As Action(Of Form), Optional again As Boolean = False)
        Dim t As New Timer With {.Interval = 50}
        Dim done = False
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso match(x))
                               If f IsNot Nothing Then
                                   If Not again Then t.Stop() : t.Dispose()
                                   done = True : act(f)
                               ElseIf done Then
                                   t.Stop() : t.Dispose()
                               End If
                           End Sub
        t.Start()
    End Sub

    <Fact> Public Sub SignIn_StampsTheLastLoginAndWritesTheLog()
        Exec("update master_karyawan set login_terakhir = '2000-01-01' where username = 't10'")
        Exec("delete from log_admin where admin_id = 't10'")
        Dim mulai = CDate(Scalar("select now()")).AddSeconds(-1)
        Using mb As New MsgBoxCatcher()
            SignIn("", "", mb)
            Assert.Contains("Sorry, Access Denied", mb.Seen)
            SignIn("t10", "t10pass", mb)
            Assert.Equal("Login as t10", ZalneLia.My.Forms.Menu_Utama.ToolStripStatusLabel2.Text)
        End Using
        Assert.True(CDate(Scalar("select login_terakhir from master_karyawan where username = 't10'")) >= mulai)
        Assert.Equal(1L, CLng(Scalar("select count(*) from log_admin where admin_id = 't10' and action = 'Login to program'")))
    End Sub

    <Fact> Public Sub MenuLoad_ShowsTheCompanyAndHidesBarsAndTabsWithNoButtonLeft()
        Using mb As New MsgBoxCatcher()
            SignIn("t10", "t10pass", mb)
            Dim menu = ZalneLia.My.Forms.Menu_Utama
            Assert.Equal(Scalar("select kode_perusahaan from master_login"), menu.StatusStrip.Tag)
            Assert.True(menu.ButtonItem17.Visible)    ' office_company
            Assert.False(menu.ButtonItem16.Visible)   ' office_log_program = "0|0|0|0|0"
            Assert.Equal("0", menu.RibbonBar6.Tag)    ' Office bar keeps Company
            Assert.Equal("1", menu.RibbonBar17.Tag)   ' Notes bar: nothing left
            Assert.False(menu.RibbonBar17.Visible)
            Assert.True(menu.Kantor.Visible)
            Assert.False(menu.RibbonTabItem7.Visible) ' Tools: Keygen, Nomor Inv Kwt, Tranfer Old Data all hidden
            Assert.False(menu.RibbonTabItem2.Visible) ' Entry
        End Using
    End Sub

    <Fact> Public Sub MenuLoad_WarnsOfUnlockedBranchesAndOfANewerProgramOnTheServer()
        Dim lama = CStr(Scalar("select concat(early_lock_collection, '#', check_update) from master_login"))
        Dim folder = Environment.CurrentDirectory
        Dim listener = New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start() : Dim port = CType(listener.LocalEndpoint, Net.IPEndPoint).Port : listener.Stop()
        Dim http As New Net.HttpListener
        http.Prefixes.Add("http://127.0.0.1:" & port & "/")
        http.Start()
        Dim asked As String = ""
        Threading.Tasks.Task.Run(Sub()
                                     Dim c = http.GetContext()
                                     asked = c.Request.Url.AbsolutePath
                                     c.Response.Headers.Add("Last-Modified", Date.UtcNow.AddDays(1).ToString("R"))
                                     c.Response.Close()
                                 End Sub)
        Exec("insert into master_cabang (kode_cabang, nama_cabang) values ('T10', 'Cabang T10')")
        Exec("update master_login set early_lock_collection = '1|31|Current Month|Active', check_update = @p0", "1|31|http://127.0.0.1:" & port & "|Active")
        Try
            ' the program compares the server's copy with ZalneLia.exe in the current folder (its own folder)
            Environment.CurrentDirectory = ZalneLia.connect.App_Path()
            Using mb As New MsgBoxCatcher()
                SignIn("admin", "admin", mb)
                Assert.Contains(mb.Seen, Function(s) s.StartsWith("Please, Lock Target Collection ( Branch : ") AndAlso s.Contains("T10"))
                Assert.Contains("Your Program is Old Version, Please Contact Your Administrator", mb.Seen)
            End Using
            Assert.Equal("/updateds/ZalneLia.exe", asked)
        Finally
            Environment.CurrentDirectory = folder
            http.Close()
            Exec("delete from master_cabang where kode_cabang = 'T10'")
            Exec("update master_login set early_lock_collection = @p0, check_update = @p1", Split(lama, "#")(0), Split(lama, "#")(1))
        End Try
    End Sub

    <Fact> Public Sub RunningText_EditedThenShownAtTheNextSignIn()
        Dim lama = CStr(Scalar("select concat(tulisan_header, '#', tulisan_jalan) from setting_tampilan"))
        Try
            Dim page = OpenFromMenu(Of ZalneLia.tulisan_jalan)(AdminMenu().ButtonItem86)
            page.ubah.PerformClick()
            page.TextBox1.Text = "T10 header"
            page.TextBox2.Text = "T10 running text"
            page.simpan.PerformClick()
            Assert.Equal("T10 header#T10 running text", Scalar("select concat(tulisan_header, '#', tulisan_jalan) from setting_tampilan"))
            Using mb As New MsgBoxCatcher()
                SignIn("admin", "admin", mb)
                Dim menu = ZalneLia.My.Forms.Menu_Utama
                Assert.Equal(".: T10 header :.", menu.Text)
                Dim jalan = menu.ToolStripStatusLabel.Text
                Assert.Contains("T10 running text", jalan & jalan)   ' its timer rotates the text
            End Using
        Finally
            Exec("update setting_tampilan set tulisan_header = @p0, tulisan_jalan = @p1", Split(lama, "#")(0), Split(lama, "#")(1))
        End Try
    End Sub

    <Fact> Public Sub Background_StoredForTheUserAndShownAtTheNextSignIn()
        Exec("delete from master_background where username = 't10'")
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "t10_background.bmp")
        Using b As New Drawing.Bitmap(40, 30)
            b.Save(file, Drawing.Imaging.ImageFormat.Bmp)
        End Using
        Try
            Using mb As New MsgBoxCatcher()
                SignIn("t10", "t10pass", mb)
                Dim menu = ZalneLia.My.Forms.Menu_Utama
                ClickItem(menu.ButtonItem85)
                Application.DoEvents()
                Dim page = menu.Panel1.Controls.OfType(Of ZalneLia.gambar_background)().First()
                Dim ubahHapusEkspor = Function() {page.ubah_foto.Enabled, page.hapus_foto.Enabled, page.simpan_gambar1.Enabled}
                Assert.Equal({False, False, False}, ubahHapusEkspor())   ' nothing stored yet to replace, delete or export
                page.tambah_foto.PerformClick()
                ' the user types the file's name in the open dialog and clicks Open
                WhenShown(Function(f) f.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm",
                          Sub(f)
                              Dim bf = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                              CType(GetType(FileDialog).GetField("fileNameComboBox", bf).GetValue(page.OpenFileDialog1), ComboBox).Text = file
                              CType(GetType(FileDialog).GetField("openSaveButton", bf).GetValue(page.OpenFileDialog1), Button).PerformClick()
                          End Sub, again:=True)
                page.ambil_foto.PerformClick()
                page.simpan_foto.PerformClick()
                Assert.Equal(New IO.FileInfo(file).Length, CLng(Scalar("select length(background) from master_background where username = 't10'")))
                Assert.Equal(40, page.PictureBox1.Image.Width)
                Assert.Equal({True, True, True}, ubahHapusEkspor())
                SignIn("t10", "t10pass", mb)
                menu = ZalneLia.My.Forms.Menu_Utama
                Assert.Equal(40, menu.Panel1.BackgroundImage.Width)
            End Using
        Finally
            Exec("delete from master_background where username = 't10'")
        End Try
    End Sub

    <Fact> Public Sub Company_Edited()
        Dim lama = CStr(Scalar("select concat(nama_perusahaan, '#', alamat, '#', pimpinan) from master_perusahaan"))
        Try
            Dim page = OpenFromMenu(Of ZalneLia.master_perusahaan)(AdminMenu().ButtonItem17)
            page.ubah.PerformClick()
            page.TextBox1.Text = "PT T10"
            page.TextBox2.Text = "Jl. T10 no. 1"
            page.TextBox3.Text = "Pak T10"
            page.simpan.PerformClick()
            Assert.Equal("PT T10#Jl. T10 no. 1#Pak T10", Scalar("select concat(nama_perusahaan, '#', alamat, '#', pimpinan) from master_perusahaan"))
            Assert.Equal("PT T10", page.TextBox1.Text)
        Finally
            Dim v = Split(lama, "#")
            Exec("update master_perusahaan set nama_perusahaan = @p0, alamat = @p1, pimpinan = @p2", v(0), v(1), v(2))
        End Try
    End Sub

    <Fact> Public Sub MenuSwitch_DisposesTheScreenItLeaves()
        Dim page = OpenFromMenu(Of ZalneLia.master_perusahaan)(AdminMenu().ButtonItem17)
        Dim nextPage = OpenFromMenu(Of ZalneLia.isi_kwitansi)(AdminMenu().ButtonItem264)
        Assert.True(page.IsDisposed)
        Assert.False(nextPage.IsDisposed)
    End Sub

    <Fact> Public Sub ContentOfKwitansi_Edited()
        Dim kolom = "concat(judul_kwitansi, '#', nama_penanggung_jawab, '#', note, '#', kota_penerbitan_kwitansi, '#', note2)"
        Dim lama = Split(CStr(Scalar("select " & kolom & " from isi_kwitansi")), "#")
        Try
            Dim page = OpenFromMenu(Of ZalneLia.isi_kwitansi)(AdminMenu().ButtonItem264)
            page.ubah.PerformClick()
            page.TextBox1.Text = "KWITANSI T10"
            page.TextBox2.Text = "Bu T10"
            page.TextBox3.Text = "Polos T10"
            page.TextBox4.Text = "Jakarta"
            page.TextBox5.Text = "Cetak T10"
            page.simpan.PerformClick()
            Assert.Equal("KWITANSI T10#Bu T10#Polos T10#Jakarta#Cetak T10", Scalar("select " & kolom & " from isi_kwitansi"))
            Assert.Equal("Cetak T10", page.TextBox5.Text)
        Finally
            Exec("update isi_kwitansi set judul_kwitansi = @p0, nama_penanggung_jawab = @p1, note = @p2, kota_penerbitan_kwitansi = @p3, note2 = @p4", lama(0), lama(1), lama(2), lama(3), lama(4))
        End Try
    End Sub

    <Fact> Public Sub Log_ListedByPagesPrintedAndCleared()
        Exec("delete from log_admin where action = 'T10-page'")
        For i = 1 To 101
            Exec("insert into log_admin (tanggal, admin_id, action) values (now(), 'admin', 'T10-page')")
        Next
        Dim page = OpenFromMenu(Of ZalneLia.report_log)(AdminMenu().ButtonItem16)
        page.ComboBox1.Text = "Action"
        page.TextBox1.Text = "T10-page"
        page.Button1.PerformClick()
        Assert.Equal(100, page.ListView1.Items.Count)
        Assert.Equal("1 - 100 dari 101", page.ToolStripLabel1.Text)
        page.next1.PerformClick()
        Assert.Equal(1, page.ListView1.Items.Count)
        Assert.Equal("T10-page", page.ListView1.Items(0).SubItems(2).Text)
        ' 200 rows, an exact multiple of the page: the last page holds rows 101 to 200
        Exec("insert into log_admin (tanggal, admin_id, action) select now(), 'admin', 'T10-page' from seq_1_to_99")
        page.Button1.PerformClick()
        page.last1.PerformClick()
        Assert.Equal(100, page.ListView1.Items.Count)
        Assert.Equal("101 - 200 dari 200", page.ToolStripLabel1.Text)
        Dim printed As String = ""
        Dim viewer As Action(Of Form) = Sub(f)
                                            printed = CType(f, ZalneLia.form_cetak).CrystalReportViewer2.SummaryText
                                            f.Close()
                                        End Sub
        WhenShown(Function(f) TypeOf f Is ZalneLia.form_cetak, viewer)
        page.Button2.PerformClick()
        Assert.Contains("log_cetak.rpt", printed)
        Assert.Contains("{log_admin.action} like '*T10-page*'", printed)
        ' printed again without a filter: the viewer keeps no formula of the first print
        page.TextBox1.Text = "" : page.DateTimePicker1.Checked = False : printed = ""
        WhenShown(Function(f) TypeOf f Is ZalneLia.form_cetak, viewer)
        page.Button2.PerformClick()
        Assert.Contains("log_cetak.rpt", printed)
        Assert.DoesNotContain("{log_admin", printed)
        ' a search text holding "|" or a quote, listed and printed whole
        Exec("insert into log_admin (tanggal, admin_id, action) values (now(), 'admin', 'T10|it''s')")
        page.TextBox1.Text = "T10|it's"
        WhenShown(Function(f) TypeOf f Is ZalneLia.form_cetak, viewer)
        page.Button2.PerformClick()
        Assert.Equal("T10|it's", page.ListView1.Items(0).SubItems(2).Text)
        Assert.Contains("{log_admin.action} like '*T10?it''s*'", printed)
        Using mb As New MsgBoxCatcher()
            page.ToolStripButton1.PerformClick()
            Assert.Equal({"Are you sure ?", "Done"}, mb.Seen.ToArray())
        End Using
        Assert.Equal(0, page.ListView1.Items.Count)
        Assert.Equal(0L, CLng(Scalar("select count(*) from log_admin where action = 'T10-page'")))
        Assert.Equal("Clear Log", Scalar("select action from log_admin order by tanggal desc limit 1"))
    End Sub

    <Fact> Public Sub RepairDatabase_RunsTheCheck()
        Dim mulai = CDate(Scalar("select now()")).AddSeconds(-1)
        Dim menu = AdminMenu()
        Using mb As New MsgBoxCatcher()
            WhenShown(Function(f) TypeOf f Is ZalneLia.repair_database, Sub(f) CType(f, ZalneLia.repair_database).Button3.PerformClick())
            ClickItem(menu.ButtonItem205)
            Assert.Contains("Repair Database Success", mb.Seen)
        End Using
        Assert.Equal(1L, CLng(Scalar("select count(*) from log_admin where action = 'Repair Database [Success]' and tanggal >= @p0", mulai)))
    End Sub

    ' another mysqlcheck and the repair wait on a table another session holds locked; the repair's connection is
    ' then ended on the server, so its mysqlcheck exits with an error while the other one keeps waiting
    <Fact> Public Sub RepairDatabase_AFailedCheckIsReportedAsFailed()
        Dim menu = AdminMenu()
        Dim kunci As New MySqlConnection("server=" & TestDb.Host & ";port=" & TestDb.Port & ";user id=" & TestDb.User & ";password=" & TestDb.Pass & ";database=direct_selling")
        kunci.Open()
        Call New MySqlCommand("lock tables area write", kunci).ExecuteNonQuery()
        Dim lain = Diagnostics.Process.Start(ZalneLia.connect.App_Path() & "mysqlcheck.exe", "--user=" & TestDb.User & " --password=" & TestDb.Pass & " --host=" & TestDb.Host & " --port=" & TestDb.Port & " direct_selling area")
        Dim selesai As New Threading.ManualResetEvent(False)
        Dim pemutus As New Threading.Thread(Sub()
                                                Dim id As Object = Nothing
                                                Do While id Is Nothing
                                                    Threading.Thread.Sleep(100)
                                                    id = Scalar("select id from information_schema.processlist where info like 'REPAIR TABLE%'")
                                                Loop
                                                Exec("kill " & CStr(id))
                                                If Not selesai.WaitOne(15000) Then lain.Kill()   ' a repair still waiting on the other one is let go
                                            End Sub)
        pemutus.Start()
        Try
            Using mb As New MsgBoxCatcher()
                WhenShown(Function(f) TypeOf f Is ZalneLia.repair_database,
                          Sub(f)
                              CType(f, ZalneLia.repair_database).Button3.PerformClick()
                              If f.Visible Then f.Close()
                          End Sub)
                ClickItem(menu.ButtonItem205)
                Assert.Equal({"Repair Database Failed"}, mb.Seen)
            End Using
            Assert.False(lain.HasExited)
        Finally
            selesai.Set() : pemutus.Join()
            If Not lain.HasExited Then lain.Kill()
            Call New MySqlCommand("unlock tables", kunci).ExecuteNonQuery()   ' Close only hands the session back to the pool
            kunci.Close()
        End Try
    End Sub

    <Fact> Public Sub LoginForm_WithAnUnusableSettingsFile_OpensTheConnectionDialog()
        IO.File.WriteAllText(ZalneLia.connect.App_Path() & "vndlnx.dll", "rusak")
        Dim login As New ZalneLia.LoginForm
        Try
            Using mb As New MsgBoxCatcher()
                WhenShown(Function(f) TypeOf f Is ZalneLia.connect_database,
                          Sub(f)
                              Dim d = CType(f, ZalneLia.connect_database)
                              d.TextBox1.Text = TestDb.Host : d.TextBox2.Text = TestDb.User : d.TextBox3.Text = TestDb.Pass : d.TextBox4.Text = TestDb.Port
                              d.ok.PerformClick()
                          End Sub)
                login.Show()
                Assert.Equal({"Sorry, Database Have not Connected"}, mb.Seen.ToArray())
            End Using
            Assert.Equal("|" & TestDb.Host & "|" & TestDb.User & "|" & TestDb.Pass & "|" & TestDb.Port, ZalneLia.connect.baca_file_koneksi("vndlnx.dll"))
            Assert.True(login.Visible)
        Finally
            login.Close()
            TestDb.Connect()
        End Try
    End Sub
End Class
