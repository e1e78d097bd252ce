' Master data screens opened from the admin's menu: area, customer, province, prospect, 2 / 1.
' Test rows: province T11 (and T1E) with one regency, district and two villages, price list 911.
Public Class MasterTests
    Const AREA As String = "T1101001001"

    ' the region rows no screen of this source makes, a price list, and none of the rows a test saved before
    Private Shared Sub Wilayah()
        TestDb.Connect()
        For Each t In {"area", "master_provinsi", "master_kabupaten", "master_kecamatan", "master_desa"}
            Exec("delete from " & t & " where kode_provinsi in ('T11', 'T1E')")
        Next
        Exec("delete from prospect where area_code like 'T11%'")
        Exec("delete from price_list where price_list_number = '911'")
        Exec("insert into master_provinsi (kode_provinsi, nama_provinsi) values ('T11', 'T11 PROVINSI')")
        Exec("insert into master_kabupaten (kode_provinsi, kode_kabupaten, nama_kabupaten) values ('T11', '01', 'T11 KABUPATEN')")
        Exec("insert into master_kecamatan (kode_provinsi, kode_kabupaten, kode_kecamatan, nama_kecamatan) values ('T11', '01', '001', 'T11 KECAMATAN')")
        Exec("insert into master_desa (kode_provinsi, kode_kabupaten, kode_kecamatan, kode_desa, nama_desa) values ('T11', '01', '001', '001', 'T11 DESA SATU'), ('T11', '01', '001', '002', 'T11 DESA DUA')")
        Exec("insert into price_list (price_list_number, term_code, term_name, product_code, product_name, price) values ('911', 'T11', 'CASH', 'T11', 'T11 PRODUK', 1000)")
    End Sub

    Private Shared Sub AddArea(code As String, desa As String)
        Exec("insert into area (area_code, kode_provinsi, kode_kabupaten, kode_kecamatan, kode_desa, price_list) values (@p0, 'T11', '01', '001', @p1, 911)", code, desa)
    End Sub

    ' the user leaves a field (its LostFocus handler runs)
    Private Shared Sub Leave(c As Control)
        GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Shared Sub Pick(c As ComboBox, text As String)
        c.SelectedIndex = c.Items.IndexOf(text)
    End Sub

    ' the area screen's search by area code
    Private Shared Sub Search(f As ZalneLia.area, code As String)
        f.ButtonX1.PerformClick()
        f.ComboBox14.Text = "Area Code"
        f.TextBox33.Text = code
        f.Cari.PerformClick()
    End Sub

    Private Shared Function Row(lv As ListView, text As String) As ListViewItem
        Return lv.Items.Cast(Of ListViewItem)().FirstOrDefault(Function(i) i.Text = text)
    End Function

    <Fact> Public Sub Area_SavedWithItsRegionCodesAndPriceList()
        Wilayah()
        Using mb As New MsgBoxCatcher()
            Dim f = OpenFromMenu(Of ZalneLia.area)(AdminMenu().ButtonItem42)
            f.tambah.PerformClick()
            Pick(f.ComboBox1, "T11 PROVINSI")
            Pick(f.ComboBox2, "T11 KABUPATEN")
            Pick(f.ComboBox3, "T11 KECAMATAN")
            f.ComboBox4.Text = "T11 DESA SATU"
            Leave(f.ComboBox4)
            f.ComboBox5.Text = "911"
            f.simpan.PerformClick()
            Assert.Empty(mb.Seen)
            Assert.Equal("T11|01|001|001|911", Scalar("select concat(kode_provinsi, '|', kode_kabupaten, '|', kode_kecamatan, '|', kode_desa, '|', price_list) from area where area_code = @p0", AREA))
            Search(f, AREA)
            Assert.Equal("T11 DESA SATU", Row(f.ListView1, AREA).SubItems(8).Text)
        End Using
    End Sub

    <Fact> Public Sub Area_RefusesAnEmptyRegionAndADuplicateLocation_DeleteAsksFirst()
        Wilayah()
        AddArea(AREA, "001")
        Using mb As New MsgBoxCatcher(DialogResult.No)
            Dim f = OpenFromMenu(Of ZalneLia.area)(AdminMenu().ButtonItem42)
            f.tambah.PerformClick()
            f.simpan.PerformClick()
            Pick(f.ComboBox1, "T11 PROVINSI")
            Pick(f.ComboBox2, "T11 KABUPATEN")
            Pick(f.ComboBox3, "T11 KECAMATAN")
            f.ComboBox4.Text = "T11 DESA SATU"
            Leave(f.ComboBox4)
            f.ComboBox5.Text = "911"
            f.simpan.PerformClick()
            Assert.Equal({"Please, Fill provinsi", "Invalid input"}, mb.Seen)
            Assert.Equal(1L, Scalar("select count(*) from area where kode_provinsi = 'T11'"))
            f.batal.PerformClick()
            Search(f, AREA)
            Row(f.ListView1, AREA).Selected = True
            f.hapus.PerformClick()
            Assert.Equal(1L, Scalar("select count(*) from area where kode_provinsi = 'T11'"))
        End Using
        Using mb As New MsgBoxCatcher()
            Dim f = OpenFromMenu(Of ZalneLia.area)(AdminMenu().ButtonItem42)
            Search(f, AREA)
            Row(f.ListView1, AREA).Selected = True
            f.hapus.PerformClick()
            Assert.Equal({"Are you sure this record will be deleted?", "Done"}, mb.Seen)
            Assert.Equal(0L, Scalar("select count(*) from area where kode_provinsi = 'T11'"))
        End Using
    End Sub

    <Fact> Public Sub Area_SortedThenSearchedAgain_DeletesTheChosenRow()
        Wilayah()
        AddArea(AREA, "001")
        AddArea(AREA.Replace("001001", "001002"), "002")
        Using mb As New MsgBoxCatcher()
            Dim f = OpenFromMenu(Of ZalneLia.area)(AdminMenu().ButtonItem42)
            Search(f, "T11")
            Dim sort = GetType(ListView).GetMethod("OnColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            sort.Invoke(f.ListView1, {New ColumnClickEventArgs(0)})
            sort.Invoke(f.ListView1, {New ColumnClickEventArgs(0)})
            f.Cari.PerformClick()
            Row(f.ListView1, AREA).Selected = True
            f.hapus.PerformClick()
            Assert.Equal("T1101001002", Scalar("select group_concat(area_code) from area where kode_provinsi = 'T11'"))
        End Using
    End Sub

    <Fact> Public Sub Area_SearchByVillageName_PagesThroughWhatItFinds()
        Wilayah()
        For i = 1 To 104
            AddArea("T11" & i.ToString("000"), "001")
        Next
        AddArea(AREA.Replace("001001", "001002"), "002")
        Using mb As New MsgBoxCatcher()
            Dim f = OpenFromMenu(Of ZalneLia.area)(AdminMenu().ButtonItem42)
            f.ButtonX1.PerformClick()
            f.ComboBox14.Text = "Desa"
            f.TextBox33.Text = "T11 DESA"
            f.Cari.PerformClick()
            Assert.Equal(100, f.ListView1.Items.Count)
            Assert.Equal("1 - 100 dari 105", f.ToolStripLabel4.Text)
            f.next1.PerformClick()
            Assert.Equal("101 - 105 dari 105", f.ToolStripLabel4.Text)
            Assert.Equal(5, f.ListView1.Items.Count)
            f.TextBox33.Text = "T11 DESA DUA"
            f.Cari.PerformClick()
            Assert.Equal({"T1101001002"}, f.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        End Using
        Exec("delete from area where kode_provinsi = 'T11'")
    End Sub

    ' the branch picker an ADM user gets on save: Cabang Jakarta
    Private Shared Function Cabang() As DialogAnswer(Of ZalneLia.pilihan_cabang)
        Return New DialogAnswer(Of ZalneLia.pilihan_cabang)(Sub(d)
                                                                 Pick(d.ComboBox1, "Cabang Jakarta")
                                                                 d.ok.PerformClick()
                                                             End Sub)
    End Function

    Private Shared Sub Search(f As ZalneLia.customer, code As String)
        f.ButtonX1.PerformClick()
        f.ComboBox14.Text = "Customer code"
        f.TextBox33.Text = code
        f.Cari.PerformClick()
    End Sub

    <Fact> Public Sub Customer_SavedWithItsGeneratedCode()
        Wilayah()
        AddArea(AREA, "001")
        Exec("delete from customer where location_code like 'T11%'")
        Exec("insert into customer (customer_code, customer_name_mr, location_code, cabang, registration_date) values (@p0, 'T11 LAMA', @p1, 'JKT', '2020-01-01')", AREA & "001002-000001", AREA & "001002")
        Using mb As New MsgBoxCatcher(), d = Cabang()
            Dim f = OpenFromMenu(Of ZalneLia.customer)(AdminMenu().ButtonItem2)
            f.tambah.PerformClick()
            f.TextBox15.Text = AREA
            f.TextBox5.Text = "1"
            f.TextBox6.Text = "2"
            f.TextBox2.Text = "T11 BUDI"
            f.simpan.PerformClick()
            Assert.Empty(mb.Seen)
            Dim code = AREA & "001002-000002"
            Assert.Equal("T11 BUDI|JKT|T11 DESA SATU, T11 KECAMATAN, T11 KABUPATEN, T11 PROVINSI|001", Scalar("select concat(customer_name_mr, '|', cabang, '|', location_text, '|', kode_desa) from customer where customer_code = @p0", code))
            Assert.Equal(1L, Scalar("select count(*) from prospect where prospect_code = @p0", AREA & "001002"))
            Search(f, code)
            Assert.NotNull(Row(f.ListView1, code))
        End Using
    End Sub

    ' the branch picker closed without a choice, on an add and on an edit: nothing is saved
    <Fact> Public Sub Customer_BranchPickerClosedWithoutAChoice_SavesNothing()
        Wilayah()
        AddArea(AREA, "001")
        Dim code = AREA & "001002-000001"
        Exec("delete from customer where location_code like 'T11%'")
        Exec("insert into customer (customer_code, customer_name_mr, location_code, cabang, registration_date) values (@p0, 'T11 LAMA', @p1, 'JKT', curdate())", code, AREA & "001002")
        Using mb As New MsgBoxCatcher(), d As New DialogAnswer(Of ZalneLia.pilihan_cabang)(Sub(x) x.Close())
            Dim f = OpenFromMenu(Of ZalneLia.customer)(AdminMenu().ButtonItem2)
            f.tambah.PerformClick()
            f.TextBox15.Text = AREA
            f.TextBox5.Text = "1"
            f.TextBox6.Text = "2"
            f.TextBox2.Text = "T11 BATAL"
            f.simpan.PerformClick()
        End Using
        Using mb As New MsgBoxCatcher(), d As New DialogAnswer(Of ZalneLia.pilihan_cabang)(Sub(x) x.Close())
            Dim f = OpenFromMenu(Of ZalneLia.customer)(AdminMenu().ButtonItem2)
            Search(f, code)
            Row(f.ListView1, code).Selected = True
            f.ubah.PerformClick()
            f.TextBox2.Text = "T11 BATAL"
            f.simpan.PerformClick()
        End Using
        Assert.Equal("T11 LAMA|JKT", Scalar("select group_concat(concat(customer_name_mr, '|', cabang)) from customer where location_code like 'T11%'"))
    End Sub

    <Fact> Public Sub Customer_RefusesAnEmptyAreaCode()
        TestDb.Connect()
        Exec("delete from customer where customer_name_mr = 'T11 KOSONG'")
        Using mb As New MsgBoxCatcher()
            Dim f = OpenFromMenu(Of ZalneLia.customer)(AdminMenu().ButtonItem2)
            f.tambah.PerformClick()
            f.TextBox2.Text = "T11 KOSONG"
            f.simpan.PerformClick()
            Assert.Equal({"Please fill area code"}, mb.Seen)
            Assert.Equal(0L, Scalar("select count(*) from customer where customer_name_mr = 'T11 KOSONG'"))
        End Using
    End Sub

    <Fact> Public Sub Customer_ListsTodaysCustomers_AllOnesThroughTheRegistrationFilter()
        TestDb.Connect()
        Exec("delete from customer where customer_code like 'T11-%'")
        Exec("insert into customer (customer_code, customer_name_mr, location_code, cabang, registration_date) values ('T11-HARI', 'T11 HARI INI', @p0, 'JKT', CURDATE()), ('T11-LAMA', 'T11 DULU', @p0, 'JKT', '2020-01-01')", AREA & "009009")
        Using mb As New MsgBoxCatcher()
            Dim f = OpenFromMenu(Of ZalneLia.customer)(AdminMenu().ButtonItem2)
            Assert.NotEqual(0, f.ListView1.Items.Count)
            Search(f, "T11-")
            Assert.Equal({"T11-HARI"}, f.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
            f.ToolStripComboBox1.SelectedItem = "All"
            f.Cari.PerformClick()
            Assert.Equal({"T11-HARI", "T11-LAMA"}, f.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        End Using
    End Sub

    <Fact> Public Sub Customer_Print_GoesThroughTheSortChoice()
        TestDb.Connect()
        Dim shown As String = ""
        Using mb As New MsgBoxCatcher(),
              sort As New DialogAnswer(Of ZalneLia.pilihan_cetak_sort_aja)(Sub(d)
                                                                               d.ComboBox1.Text = "Customer name"
                                                                               d.RadioButton2.Checked = True
                                                                               d.ok.PerformClick()
                                                                           End Sub),
              viewer As New DialogAnswer(Of ZalneLia.form_cetak)(Sub(d)
                                                                     shown = d.CrystalReportViewer2.SummaryText
                                                                     d.Close()
                                                                 End Sub)
            Dim f = OpenFromMenu(Of ZalneLia.customer)(AdminMenu().ButtonItem2)
            f.ButtonX1.PerformClick()
            f.ComboBox14.Text = "Customer name"
            f.TextBox33.Text = "T11"
            f.cetak.PerformClick()
        End Using
        Assert.Contains("Title: Print Of Customer", shown)
        Assert.Contains("customer_cetak.rpt", shown)
        Assert.Contains("Selection formula: ({customer.customer_name_mr} like '*T11*' or {customer.customer_name_mrs} like '*T11*')", shown)
        Assert.Contains("Sort 1: customer.customer_name_mr DescendingOrder", shown)
    End Sub

    <Fact> Public Sub Province_Edited_ADuplicateRefused()
        Wilayah()
        Exec("insert into master_provinsi (kode_provinsi, nama_provinsi) values ('T1E', 'T11 EDIT LAMA')")
        Using mb As New MsgBoxCatcher()
            Dim f = OpenFromMenu(Of ZalneLia.master_provinsi)(AdminMenu().ButtonItem43)
            Row(f.ListView1, "T1E").Selected = True
            f.ubah.PerformClick()
            f.TextBox2.Text = "T11 PROVINSI"
            f.simpan.PerformClick()
            f.TextBox2.Text = "T11 EDIT BARU"
            f.simpan.PerformClick()
            Assert.Equal({"Province code T1E or province name T11 PROVINSI already exist"}, mb.Seen)
            Assert.Equal("T11 EDIT BARU", Scalar("select nama_provinsi from master_provinsi where kode_provinsi = 'T1E'"))
            Assert.Equal("T11 EDIT BARU", Row(f.ListView1, "T1E").SubItems(1).Text)
        End Using
    End Sub

    <Fact> Public Sub Prospect_SavedWithTheAreaPickedFromTheAreaList()
        Wilayah()
        AddArea(AREA, "001")
        Using mb As New MsgBoxCatcher(),
              d As New DialogAnswer(Of ZalneLia.area_list)(Sub(l)
                                                               l.TextBox1.Text = AREA
                                                               l.Button1.PerformClick()
                                                               l.ListView1.Items(0).Selected = True
                                                               GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(l.ListView1, {New KeyPressEventArgs(Chr(13))})
                                                           End Sub)
            Dim f = OpenFromMenu(Of ZalneLia.prospect)(AdminMenu().ButtonItem4)
            f.tambah.PerformClick()
            f.Button2.PerformClick()
            Assert.Equal(AREA, f.ComboBox1.Text)
            f.TextBox2.Text = "3"
            f.TextBox3.Text = "4"
            f.TextBox4.Text = "25"
            f.simpan.PerformClick()
            Assert.Empty(mb.Seen)
            Assert.Equal("003004|25", Scalar("select concat(rtrw_code, '|', potensi_KK) from prospect where prospect_code = @p0", AREA & "003004"))
            Assert.NotNull(f.ListView1.Items.Cast(Of ListViewItem)().FirstOrDefault(Function(i) i.SubItems(1).Text = AREA & "003004"))
        End Using
    End Sub

    <Fact> Public Sub Promoter_Saved_AnEmptyCodeRefused()
        TestDb.Connect()
        Exec("delete from sales_twoinone where kode_twoinone = 'T11-21'")
        Using mb As New MsgBoxCatcher()
            Dim f = OpenFromMenu(Of ZalneLia.sales_twoinone)(AdminMenu().ButtonItem10)
            f.tambah.PerformClick()
            f.TextBox2.Text = "T11 PROMOTOR"
            f.TextBox3.Text = "3171000000000021"
            f.simpan.PerformClick()
            f.TextBox1.Text = "T11-21"
            f.simpan.PerformClick()
            Assert.Equal({"Please, Fill 2 in 1 code"}, mb.Seen)
            Assert.Equal("T11 PROMOTOR|3171000000000021|Kawin", Scalar("select concat(nama_twoinone, '|', nik, '|', status_perkawinan) from sales_twoinone where kode_twoinone = 'T11-21'"))
            Assert.NotNull(Row(f.ListView1, "T11-21"))
        End Using
    End Sub

    <Fact> Public Sub Promoter_EditUnderAMonthFirstCulture_KeepsTheDates()
        TestDb.Connect()
        Exec("delete from sales_twoinone where kode_twoinone = 'T11-22'")
        Exec("insert into sales_twoinone (kode_twoinone, nama_twoinone, tgl_lahir, registration_date) values ('T11-22', 'T11 TANGGAL', '1990-03-25', '2026-03-24')")
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Try
            Using mb As New MsgBoxCatcher()
                Dim f = OpenFromMenu(Of ZalneLia.sales_twoinone)(AdminMenu().ButtonItem10)
                Row(f.ListView1, "T11-22").Selected = True
                f.ubah.PerformClick()
                Assert.Equal(New Date(1990, 3, 25), f.DateTimePicker1.Value.Date)
                Assert.Equal(New Date(2026, 3, 24), f.DateTimePicker2.Value.Date)
                f.batal.PerformClick()
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub
End Class

' Acts once on the modal dialog of type T the code under test shows (sets its controls, clicks OK).
Friend NotInheritable Class DialogAnswer(Of T As Form) : Implements IDisposable
    Private ReadOnly _act As Action(Of T)
    Private ReadOnly _timer As New Timer() With {.Interval = 50}
    Public Sub New(act As Action(Of T))
        _act = act : AddHandler _timer.Tick, AddressOf Tick : _timer.Start()
    End Sub
    Private Sub Tick(sender As Object, e As EventArgs)
        Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso x.Modal)
        If f IsNot Nothing Then _timer.Stop() : _act(f)
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop() : _timer.Dispose()
    End Sub
End Class
