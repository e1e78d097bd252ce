' Module connect, the connection dialog and the shared helpers.
Public Class ConnectTests

    <Fact>
    Public Sub ConnectDatabase1_ConnectsWithGoodSettingsAndRefusesAWrongPassword()
        TestDb.Connect()
        Assert.False(ZalneLia.connect.connect_database1(TestDb.Host, TestDb.User, "wrong" & TestDb.Pass, TestDb.Port))
        Assert.True(ZalneLia.connect.connect_database1(TestDb.Host, TestDb.User, TestDb.Pass, TestDb.Port))
        Assert.Equal(ConnectionState.Closed, ZalneLia.connect.conn.State)
        ZalneLia.connect.conn.Open()
        Assert.Equal("direct_selling", New MySqlCommand("select database()", ZalneLia.connect.conn).ExecuteScalar())
        ZalneLia.connect.conn.Close()
    End Sub

    <Fact>
    Public Sub BacaFileKoneksi_GivesTheTextOrRusak()
        Dim dir As String = ZalneLia.connect.App_Path()
        IO.File.WriteAllText(dir & "zl_test_good.dll", "x|h|u|p|3306")
        IO.File.WriteAllText(dir & "zl_test_short.dll", "x|h|u|p")
        Assert.Equal("x|h|u|p|3306", ZalneLia.connect.baca_file_koneksi("zl_test_good.dll"))
        Assert.Equal("rusak", ZalneLia.connect.baca_file_koneksi("zl_test_short.dll"))
        Assert.False(ZalneLia.connect.cek_file_koneksi("zl_test_none.dll"))
        Assert.Equal("rusak", ZalneLia.connect.baca_file_koneksi("zl_test_none.dll"))
    End Sub

    <Fact>
    Public Sub ConnectDatabaseDialog_SavesWorkingSettingsForTheReader()
        IO.File.WriteAllText(ZalneLia.connect.App_Path() & "vndlnx.dll", "x|broken")
        Try
            Dim f As New connect_database
            f.Show()
            f.TextBox1.Text = TestDb.Host : f.TextBox2.Text = TestDb.User : f.TextBox3.Text = TestDb.Pass : f.TextBox4.Text = TestDb.Port
            f.ok.PerformClick()
            Assert.Equal("1", f.hasil_koneksi)
            Assert.Equal("|" & TestDb.Host & "|" & TestDb.User & "|" & TestDb.Pass & "|" & TestDb.Port, ZalneLia.connect.baca_file_koneksi("vndlnx.dll"))
        Finally
            TestDb.Connect()
        End Try
    End Sub

    <Theory>
    <InlineData(0, "Nol")>
    <InlineData(15, "Lima Belas")>
    <InlineData(111, "Seratus Sebelas")>
    <InlineData(1250, "Seribu Dua Ratus Lima Puluh")>
    <InlineData(21000, "Dua Puluh Satu Ribu")>
    <InlineData(1500000, "Satu Juta Lima Ratus Ribu")>
    <InlineData(2001005, "Dua Juta Seribu Lima")>
    Public Sub Terbilang_SpellsIndonesianWords(n As Double, words As String)
        Assert.Equal(words, New Terbilang1().Terbilang(n))
    End Sub

    <Fact>
    Public Sub ListViewComparer_SortsAmountsDatesAndText()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("id-ID")
        Try
            Dim lv As New ListView
            lv.CreateControl()
            For Each row In {"200.000|03/01/2024|b", "30|15/12/2023|c", "1.500.000|01/02/2024|a"}
                lv.Items.Add(New ListViewItem(Split(row, "|")))
            Next
            Dim kolom = Function(i As Integer) String.Join(" ", lv.Items.Cast(Of ListViewItem).Select(Function(x) x.SubItems(i).Text))
            lv.ListViewItemSorter = New ListViewComparer(0, SortOrder.Descending)
            lv.Sort()
            Assert.Equal("1.500.000 200.000 30", kolom(0))
            lv.ListViewItemSorter = New ListViewComparer(1, SortOrder.Ascending)
            lv.Sort()
            Assert.Equal("15/12/2023 03/01/2024 01/02/2024", kolom(1))
            lv.ListViewItemSorter = New ListViewComparer(2, SortOrder.Ascending)
            lv.Sort()
            Assert.Equal("a b c", kolom(2))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub GenerateActivate_AcceptsTheKeygenKeyOnly()
        TestDb.Connect()
        ZalneLia.My.Forms.Menu_Utama.Tag = "tester|x|h|p|k|g|ADM|0"
        Dim f As New generate_activate
        f.Show()
        Using m As New MsgBoxCatcher()
            f.TextBox2.Text = "0000000000"
            f.Button3.PerformClick()
            Assert.Equal("", f.value)
            Assert.Single(m.Seen)
        End Using
        ' the Keygen screen, given the request code shown
        Dim g As New generate
        g.Show()
        g.TextBox1.Text = f.TextBox1.Text
        g.Button3.PerformClick()
        f.TextBox2.Text = g.TextBox2.Text
        f.Button3.PerformClick()
        Assert.Equal("1", f.value)
        g.Close()
    End Sub
End Class
