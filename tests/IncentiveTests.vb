' Incentive and bonus: the scheme screens (Master Scheme) and the calculations (Incentive dan Bonus),
' run from the admin's menu on rows made here (codes and numbers start with T16-).
Public Class IncentiveTests

    ' Fills the named controls ("TextBox7=T16-A"; a CheckBox takes 1 or 0), as a user types them.
    Private Shared Sub Isi(f As Form, ParamArray isian() As String)
        For Each s In isian
            Dim p = s.Split("="c)
            Dim c = f.Controls.Find(p(0), True)(0)
            If TypeOf c Is CheckBox Then CType(c, CheckBox).Checked = (p(1) = "1") Else c.Text = p(1)
        Next
    End Sub

    Private Shared Sub Klik(f As Form, nama As String)
        CType(f.Controls.Find(nama, True)(0), Button).PerformClick()
    End Sub

    ' Opens a scheme screen from the menu, Add, fills the panel, Save; returns the screen.
    Private Shared Function SimpanSkema(Of T As Form)(item As Object, tabel As String, kunci As String, ParamArray isian() As String) As T
        Exec("delete from " & tabel & " where " & If(tabel.Contains("incentive"), "incentive_number", "bonus_number") & " = @p0", kunci)
        Dim f = OpenFromMenu(Of T)(item)
        Using mb As New MsgBoxCatcher()
            Klik(f, "tambah")
            Isi(f, isian)
            Klik(f, "simpan")
            Assert.Empty(mb.Seen)
        End Using
        Return f
    End Function

    Private Shared ReadOnly Triwulan As String() = {"TextBox1=2025", "ComboBox1=January", "TextBox4=2025", "ComboBox2=March",
        "TextBox5=2025", "ComboBox3=April", "TextBox6=2025", "ComboBox4=June", "TextBox8=2025", "ComboBox5=July",
        "TextBox9=2025", "ComboBox6=September", "TextBox10=2025", "ComboBox7=October", "TextBox11=2025", "ComboBox8=December",
        "TextBox2=1.000.000", "CheckBox1=1", "TextBox3=250.000"}

    <Fact> Public Sub SchemeBonusTriwulanDemo_SaveListsTheScheme()
        Dim f = SimpanSkema(Of ZalneLia.scheme_bonus_triwulan_demo)(AdminMenu().ButtonItem122, "scheme_bonus_triwulan_demo", "T16-TWD", Triwulan.Concat({"TextBox7=T16-TWD"}).ToArray())
        Assert.Equal(250000.0, Scalar("select bonus from scheme_bonus_triwulan_demo where bonus_number = 'T16-TWD' and target_per_bulan = 1000000 and value_cummulative = '1' and bulan_akhir_triwulan3 = 'September'"))
        Dim row = f.ListView1.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "T16-TWD")
        Assert.Equal("July", row.SubItems(10).Text)
        Assert.False(f.Panel1.Visible)
    End Sub

    <Fact> Public Sub SchemeBonusTriwulanDemoBooker_SaveListsTheScheme()
        Dim f = SimpanSkema(Of ZalneLia.scheme_bonus_triwulan_demo_booker)(AdminMenu().ButtonItem123, "scheme_bonus_triwulan_demo_booker", "T16-TWB", Triwulan.Concat({"TextBox7=T16-TWB"}).ToArray())
        Assert.Equal(250000.0, Scalar("select bonus from scheme_bonus_triwulan_demo_booker where bonus_number = 'T16-TWB' and target_per_bulan = 1000000 and year_awal_triwulan4 = '2025'"))
        Assert.Contains(f.ListView1.Items.Cast(Of ListViewItem)(), Function(i) i.Text = "T16-TWB" AndAlso i.SubItems(19).Text = "250.000")
        ' The same bonus number again, then an empty year: refused, the panel stays open, nothing saved.
        Using mb As New MsgBoxCatcher()
            Klik(f, "tambah")
            Isi(f, Triwulan.Concat({"TextBox7=T16-TWB"}).ToArray())
            Klik(f, "simpan")
            Isi(f, "TextBox7=T16-TWB2", "TextBox9=")
            Klik(f, "simpan")
            Assert.Equal({"This Rule, already exist", "Please fill Year"}, mb.Seen)
            Assert.True(f.Panel1.Visible)
            Klik(f, "batal")
        End Using
        Assert.Equal(1L, Scalar("select count(*) from scheme_bonus_triwulan_demo_booker where bonus_number like 'T16-TWB%'"))
    End Sub

    <Fact> Public Sub SchemeBonusYear2in1_SaveListsTheScheme()
        Dim f = SimpanSkema(Of ZalneLia.scheme_bonus_year_2in1)(AdminMenu().ButtonItem104, "scheme_bonus_year_2in1", "T16-Y2",
            "TextBox19=T16-Y2", "TextBox1=2025", "ComboBox1=January", "TextBox4=2025", "ComboBox2=June", "TextBox2=1.000.000",
            "TextBox5=2025", "ComboBox3=July", "TextBox6=2025", "ComboBox4=December", "TextBox7=2.000.000",
            "TextBox3=100.000", "TextBox8=150.000", "TextBox9=200.000", "TextBox13=300.000", "TextBox15=450.000", "TextBox17=600.000", "CheckBox1=1", "CheckBox2=0")
        Assert.Equal(2000000.0, Scalar("select target_per_bulan_interval2 from scheme_bonus_year_2in1 where bonus_number = 'T16-Y2' and masa_12bulan_200_bonus = 600000"))
        ' The cumulative choices (Interval I, Interval II) are the 6- and 12-month flags the calculations read.
        Assert.Equal("1/0", Scalar("select concat(masa_6bulan_value_cummulative, '/', masa_12bulan_value_cummulative) from scheme_bonus_year_2in1 where bonus_number = 'T16-Y2'"))
        Assert.Contains(f.ListView1.Items.Cast(Of ListViewItem)(), Function(i) i.Text = "T16-Y2")
    End Sub

    ' A bonus number with a quote, edited (Interval I from 2026) and added: stored as typed.
    <Fact> Public Sub SchemeBonusYear2in1_QuoteInBonusNumber_SavedAsTyped()
        Exec("delete from scheme_bonus_year_2in1 where bonus_number like 'T16-O''Neil-%'")
        Exec("insert into scheme_bonus_year_2in1 (bonus_number, year_awal_interval1, bulan_awal_interval1, year_akhir_interval1, bulan_akhir_interval1, target_per_bulan_interval1, year_awal_interval2, bulan_awal_interval2, year_akhir_interval2, bulan_akhir_interval2, target_per_bulan_interval2, masa_6bulan_100_bonus, masa_12bulan_100_bonus) values " &
             "(@p0, 2025, 'January', 2025, 'June', 1000000, 2025, 'July', 2025, 'December', 1000000, 100000, 300000)", "T16-O'Neil-1")
        Dim f = OpenFromMenu(Of ZalneLia.scheme_bonus_year_2in1)(AdminMenu().ButtonItem104)
        Using mb As New MsgBoxCatcher()
            Klik(f, "ButtonX1")
            f.ComboBox14.Text = "Bonus Number"
            f.TextBox33.Text = "O'Neil"
            f.Cari.PerformClick()
            f.ListView1.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "T16-O'Neil-1").Selected = True
            Klik(f, "ubah")
            Isi(f, "TextBox1=2026")
            Klik(f, "simpan")
            Klik(f, "tambah")
            Isi(f, "TextBox19=T16-O'Neil-2", "TextBox1=2025", "ComboBox1=January", "TextBox4=2025", "ComboBox2=June", "TextBox2=1.000.000",
                "TextBox5=2025", "ComboBox3=July", "TextBox6=2025", "ComboBox4=December", "TextBox7=1.000.000", "TextBox3=100.000", "TextBox13=300.000")
            Klik(f, "simpan")
            Assert.Empty(mb.Seen)
        End Using
        Assert.Equal("2026", Scalar("select year_awal_interval1 from scheme_bonus_year_2in1 where bonus_number = @p0", "T16-O'Neil-1").ToString())
        Assert.Equal(1L, Scalar("select count(*) from scheme_bonus_year_2in1 where bonus_number = @p0 and masa_12bulan_100_bonus = 300000", "T16-O'Neil-2"))
    End Sub

    ' A search text with a backslash before a quote, under each search choice and for Print: the
    ' list is shown (nothing matches), no error.
    <Fact> Public Sub SchemeBonusYear2in1_SearchWithBackslash_Lists()
        Dim f = OpenFromMenu(Of ZalneLia.scheme_bonus_year_2in1)(AdminMenu().ButtonItem104)
        Using mb As New MsgBoxCatcher()
            Klik(f, "ButtonX1")
            For Each pilihan In {"Bonus Number", "Year", "Month"}
                f.ComboBox14.Text = pilihan
                f.TextBox33.Text = "x\'"
                f.Cari.PerformClick()
                Assert.Empty(f.ListView1.Items)
                Assert.Equal("0 - 0 dari 0", f.ToolStripLabel4.Text)
                Using c As New Cetak(1)
                    f.cetak.PerformClick()
                    Assert.Contains("like '*x\''*'", c.Viewer)
                End Using
                Assert.Empty(f.ListView1.Items)
            Next
            Assert.Empty(mb.Seen)
        End Using
    End Sub

    <Fact> Public Sub SchemeBonusSemesterDemoBooker_SaveListsTheScheme()
        Dim f = SimpanSkema(Of ZalneLia.scheme_bonus_semester_demo_booker)(AdminMenu().ButtonItem118, "scheme_bonus_semester_demo_booker", "T16-SDB",
            "TextBox7=T16-SDB", "TextBox1=2025", "ComboBox1=January", "TextBox4=2025", "ComboBox2=June", "TextBox5=2025",
            "ComboBox3=July", "TextBox6=2025", "ComboBox4=December", "TextBox2=1.000.000", "TextBox3=500.000")
        Assert.Equal(500000.0, Scalar("select bonus from scheme_bonus_semester_demo_booker where bonus_number = 'T16-SDB' and target_per_bulan = 1000000"))
        Assert.Contains(f.ListView1.Items.Cast(Of ListViewItem)(), Function(i) i.Text = "T16-SDB")
        HapusSetelahUrut(f, "scheme_bonus_semester_demo_booker", "bonus_number", "T16-SDB", "T16-SDC")
    End Sub

    ' Adds the record lain beside pilih, sorts the list by number, descending, loads it again (Refresh) and deletes
    ' pilih: pilih goes, not lain (the keys stay with their rows).
    Private Shared Sub HapusSetelahUrut(f As Form, tabel As String, kolom As String, pilih As String, lain As String)
        Exec("delete from " & tabel & " where " & kolom & " = @p0", lain)
        Exec("insert into " & tabel & " (" & kolom & ") values (@p0)", lain)
        Dim lv = CType(f.Controls.Find("ListView1", True)(0), ListView)
        Raise(lv, "OnColumnClick", New ColumnClickEventArgs(0))
        Raise(lv, "OnColumnClick", New ColumnClickEventArgs(0))
        Using mb As New MsgBoxCatcher()
            Klik(f, "refresh1")
            lv.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = pilih).Selected = True
            Klik(f, "hapus")
        End Using
        Assert.Equal(lain, Scalar("select group_concat(" & kolom & ") from " & tabel & " where " & kolom & " in (@p0, @p1)", pilih, lain))
    End Sub

    <Fact> Public Sub SchemeBonusYearTm_SaveListsTheScheme()
        Dim f = SimpanSkema(Of ZalneLia.scheme_bonus_year_tm)(AdminMenu().ButtonItem127, "scheme_bonus_year_tm", "T16-YTM",
            "TextBox19=T16-YTM", "TextBox1=2025", "ComboBox1=January", "TextBox4=2025", "ComboBox2=June", "TextBox2=1.000.000",
            "TextBox5=2025", "ComboBox3=July", "TextBox6=2025", "ComboBox4=December", "TextBox7=2.000.000",
            "TextBox3=100.000", "TextBox8=150.000", "TextBox9=200.000", "TextBox13=300.000", "TextBox15=450.000", "TextBox17=600.000", "CheckBox2=1")
        Assert.Equal("1", Scalar("select masa_12bulan_value_cummulative from scheme_bonus_year_tm where bonus_number = 'T16-YTM' and masa_6bulan_150_bonus = 150000"))
        Assert.Contains(f.ListView1.Items.Cast(Of ListViewItem)(), Function(i) i.Text = "T16-YTM")
    End Sub

    <Fact> Public Sub SchemeIncentiveCanvasExtraTarget_SaveListsTheTarget()
        Exec("delete from scheme_incentive_canvas where incentive_number = 'T16-CV'")
        Exec("insert into scheme_incentive_canvas (incentive_number) values ('T16-CV')")
        Dim f = SimpanSkema(Of ZalneLia.scheme_incentive_canvas_extra_target)(AdminMenu().ButtonItem139, "scheme_incentive_canvas_extra_target", "T16-CV",
            "ComboBox2=T16-CV", "TextBox4=7.500.000")
        Assert.Equal(7500000.0, Scalar("select target_achievement from scheme_incentive_canvas_extra_target where incentive_number = 'T16-CV'"))
        Assert.Contains(f.ListView1.Items.Cast(Of ListViewItem)(), Function(i) i.Text = "T16-CV")
        HapusSetelahUrut(f, "scheme_incentive_canvas_extra_target", "incentive_number", "T16-CV", "T16-CW")
    End Sub
    ' Sales of promoter demo T16-PD1 in 2025 (posted unless said): January 2.000.000, February
    ' 1.500.000, March 7.000.000 (P1 10 x, P2 4 x) less a posted credit note of 1.000.000 (P1 2 x),
    ' and a rejected March order of 50.000.000 that counts nowhere. Net: 2.0 / 1.5 / 6.0 million.
    Private Shared Sub DataDemo(peran As String, kode As String)
        Dim no = kode & "-"
        For Each t In {"entry_actual_of_sales where nomor_sales_order", "entry_actual_of_sales_item where nomor", "entry_credit_notes where nomor", "entry_credit_notes_item where nomor"}
            Exec("delete from " & t & " like @p0", no & "%")
        Next
        Exec("delete from sales_" & peran & " where kode_" & peran & " = @p0", kode)
        Exec("insert into sales_" & peran & " (kode_" & peran & ", nama_" & peran & ") values (@p0, 'Promotor T16')", kode)
        For Each so In {"SO1|2025-01-15|1|T16-P1|4|2000000", "SO2|2025-02-10|1|T16-P2|3|1500000", "SO3|2025-03-10|1|T16-P1|10|5000000", "SO3|2025-03-10|1|T16-P2|4|2000000", "SO4|2025-03-12|2|T16-P1|100|50000000"}
            Dim x = so.Split("|"c)
            If Scalar("select count(*) from entry_actual_of_sales where nomor_sales_order = @p0", no & x(0)) = 0 Then
                Exec("insert into entry_actual_of_sales (nomor_sales_order, deli_date, status_actual_of_sales, " & peran & "_code) values (@p0, @p1, @p2, @p3)", no & x(0), x(1), x(2), kode)
            End If
            Exec("insert into entry_actual_of_sales_item (nomor, product_code, product_name, quantity, total) values (@p0, @p1, @p1, @p2, @p3)", no & x(0), x(3), x(4), x(5))
        Next
        Exec("insert into entry_credit_notes (nomor, credit_note_date, status, " & peran & "_code) values (@p0, '2025-03-20', '1', @p1)", no & "CN1", kode)
        Exec("insert into entry_credit_notes_item (nomor, product_code, product_name, quantity, total) values (@p0, 'T16-P1', 'T16-P1', 2, 1000000)", no & "CN1")
    End Sub

    ' The schemes T16-* of one role (demo, demo_booker or 2in1); cumulative sets the triwulan,
    ' semester and 6-month year flags.
    Private Shared Sub SkemaDemo(skema As String, kumulatif As String)
        For Each t In {"scheme_incentive_" & skema & " where incentive_number in ('T16-I', 'T16-L')", "scheme_incentive_lain_" & skema & " where incentive_number = 'T16-L'", "scheme_bonus_" & skema & " where bonus_number = 'T16-B'", "scheme_bonus_semester_" & skema & " where bonus_number = 'T16-S'", "scheme_bonus_year_" & skema & " where bonus_number = 'T16-Y'"}
            Exec("delete from " & t)
        Next
        Exec("insert into scheme_incentive_" & skema & " (incentive_number, product, operator, mulai_achievement, sampai_achievement, incentive) values " &
             "('T16-I', 'T16-P1', '<=', 0, 5000000, 10000), ('T16-I', 'T16-P1', '>', 0, 5000000, 25000), ('T16-I', 'T16-P2', '>=', 0, 0, 5000)")
        Exec("insert into scheme_incentive_lain_" & skema & " (incentive_number, product, title_incentive, incentive) values ('T16-L', 'T16-P1', 'Spiff', 3000), ('T16-L', 'T16-P1', 'Extra', 1000)")
        Exec("insert into scheme_bonus_" & skema & " (bonus_number, acuan_nilai_tertinggi, operator, mulai_achievement, sampai_achievement, nilai_persen, bonus_persen, bonus, bonus_prestasi) values " &
             "('T16-B', 0, '<', 0, 5000000, 0, 0, 100000, 0), ('T16-B', 0, '<=', 5000000, 10000000, 0, 0, 300000, 50000), ('T16-B', 1, '', 0, 10000000, 1, 5, 0, 0)")
        Exec("insert into scheme_bonus_semester_" & skema & " (bonus_number, year_awal_semester1, bulan_awal_semester1, year_akhir_semester1, bulan_akhir_semester1, year_awal_semester2, bulan_awal_semester2, year_akhir_semester2, bulan_akhir_semester2, target_per_bulan, value_cummulative, bonus) values " &
             "('T16-S', 2025, 'January', 2025, 'June', 2025, 'July', 2025, 'December', 1000000, @p0, 500000)", kumulatif)
        Exec("insert into scheme_bonus_year_" & skema & " (bonus_number, year_awal_interval1, bulan_awal_interval1, year_akhir_interval1, bulan_akhir_interval1, target_per_bulan_interval1, year_awal_interval2, bulan_awal_interval2, year_akhir_interval2, bulan_akhir_interval2, target_per_bulan_interval2, " &
             "masa_6bulan_100_bonus, masa_6bulan_150_bonus, masa_6bulan_200_bonus, masa_6bulan_value_cummulative, masa_12bulan_100_bonus, masa_12bulan_150_bonus, masa_12bulan_200_bonus, masa_12bulan_value_cummulative) values " &
             "('T16-Y', 2025, 'January', 2025, 'June', 1000000, 2025, 'July', 2025, 'December', 1000000, 100000, 150000, 200000, @p0, 300000, 450000, 600000, '1')", kumulatif)
        If skema <> "2in1" Then
            Exec("delete from scheme_bonus_triwulan_" & skema & " where bonus_number = 'T16-T'")
            Exec("insert into scheme_bonus_triwulan_" & skema & " (bonus_number, year_awal_triwulan1, bulan_awal_triwulan1, year_akhir_triwulan1, bulan_akhir_triwulan1, year_awal_triwulan2, bulan_awal_triwulan2, year_akhir_triwulan2, bulan_akhir_triwulan2, " &
                 "year_awal_triwulan3, bulan_awal_triwulan3, year_akhir_triwulan3, bulan_akhir_triwulan3, year_awal_triwulan4, bulan_awal_triwulan4, year_akhir_triwulan4, bulan_akhir_triwulan4, target_per_bulan, value_cummulative, bonus) values " &
                 "('T16-T', 2025, 'January', 2025, 'March', 2025, 'April', 2025, 'June', 2025, 'July', 2025, 'September', 2025, 'October', 2025, 'December', 1000000, @p0, 250000)", If(kumulatif = "1", "0", "1"))
        End If
    End Sub

    ' Sets the screen as the user does: the promoter, every section ticked, the T16 schemes, March 2025.
    Private Shared Sub IsiLayar(f As Form, kode As String)
        Isi(f, "ComboBox1=" & kode, "ComboBox5=T16-I", "ComboBox6=T16-L", "ComboBox7=T16-B", "ComboBox9=T16-S", "ComboBox10=T16-Y",
            "ComboBox11=March", "ComboBox12=March", "ComboBox13=March", "TextBox2=2025", "TextBox3=2025", "TextBox4=2025",
            "CheckBox1=1", "CheckBox2=1", "CheckBox3=1", "CheckBox5=1", "CheckBox6=1")
        If f.Controls.Find("ComboBox8", True).Length <> 0 Then Isi(f, "ComboBox8=T16-T", "CheckBox4=1")
    End Sub

    Private Shared Function Ringkas(f As Form, kode As String) As String()
        Dim lv = CType(f.Controls.Find("ListView2", True)(0), ListView)
        Return lv.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = kode).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text).ToArray()
    End Function

    ' Promotor Demo, March 2025, by hand: achievement 7.000.000 - 1.000.000 = 6.000.000.
    ' Incentive: P1 in the "> 5.000.000" tier 25.000 x (10 - 2) + P2 5.000 x 4 = 220.000.
    ' Other: P1 (3.000 + 1.000) x 8 = 32.000. Bonus: 6.000.000 in 5.000.000-10.000.000: 300.000 + prestasi 50.000.
    ' Triwulan I (not cumulative): 2.0, 1.5, 6.0 million all above 1.000.000: 250.000; II-IV no sales: 0.
    ' Semester I (cumulative): 9.500.000 above 6.000.000: 500.000; II: 0.
    ' Year: the best 6 months (cumulative) Jan-Jun 9.500.000 / 6.000.000 = 158%: the 150% bonus 150.000;
    ' 12 months 9.500.000 not above 12.000.000: 0. Total 1.502.000.
    <Fact> Public Sub IncentiveBonusDemo_Process_ComputesEachSectionOfThePromoter()
        DataDemo("pd", "T16-PD1")
        SkemaDemo("demo", "1")
        Dim f = OpenFromMenu(Of ZalneLia.incentive_bonus_demo)(AdminMenu().ButtonItem120)
        IsiLayar(f, "T16-PD1")
        Using mb As New MsgBoxCatcher()
            f.Button1.PerformClick()
            Assert.Empty(mb.Seen)
        End Using
        Assert.Equal({"T16-PD1", "Promotor T16", "220.000", "32.000", "300.000", "50.000", "250.000", "0", "0", "0", "500.000", "0", "150.000", "1.502.000"}, Ringkas(f, "T16-PD1"))
        Dim p1 = f.ListView1.Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(2).Text = "T16-P1")
        Assert.Equal({"10", "5.000.000", "2", "1.000.000", "", "25.000", "200.000"}, p1.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Skip(4).Select(Function(s) s.Text).ToArray())

        ' Print, "Not Show Detail": the summary list reaches the viewer through the detail report.
        ZalneLia.My.Forms.form_cetak.Tag = ""      ' as at a fresh start (the viewer keeps the Tag another screen's print left)
        Using c As New Cetak(2)
            f.Button2.PerformClick()
            Assert.Contains("Report: incentive_bonus_demo_detail_cetak", c.Viewer)
            Assert.Contains("Rows: 1 (table ListViewData)", c.Viewer)
        End Using
    End Sub

    ' Demo Booker, same sales under db_code, the schemes not cumulative (triwulan cumulative):
    ' Triwulan I 9.500.000 above 3.000.000: 250.000; Semester I needs every month above 1.000.000 and
    ' April-June have none: 0; year 6 months: no run of 6 months all reached: 0; 12 months: 0.
    ' 220.000 + 32.000 + 300.000 + 50.000 + 250.000 = 852.000.
    <Fact> Public Sub IncentiveBonusDemoBooker_Process_NotCumulativeNeedsEveryMonthOnTarget()
        DataDemo("db", "T16-DB1")
        SkemaDemo("demo_booker", "0")
        Dim f = OpenFromMenu(Of ZalneLia.incentive_bonus_demo_booker)(AdminMenu().ButtonItem121)
        IsiLayar(f, "T16-DB1")
        Using mb As New MsgBoxCatcher()
            f.Button1.PerformClick()
            Assert.Empty(mb.Seen)
        End Using
        Assert.Equal({"T16-DB1", "Promotor T16", "220.000", "32.000", "300.000", "50.000", "250.000", "0", "0", "0", "0", "0", "0", "852.000"}, Ringkas(f, "T16-DB1"))
        Assert.Contains(f.ListView1.Items.Cast(Of ListViewItem)(), Function(i) i.SubItems(3).Text = "Semester I" AndAlso i.SubItems(4).Text = "April" AndAlso i.SubItems(8).Text = "No Target")
    End Sub

    ' 2 in 1, Process by Period 01/01/2025 - 31/03/2025, with one more February order of P3 (no
    ' incentive scheme) for 1.000.000: achievement 11.500.000 - 1.000.000 = 10.500.000.
    ' Incentive: P1 25.000 x (14 - 2) + P2 5.000 x 7 + P3 0 = 335.000. Other: P1 4.000 x 12 = 48.000.
    ' Bonus: above the top tier (10.000.000), 5% of 10.500.000 = 525.000, no prestasi.
    ' Semester I 10.500.000 above 6.000.000: 500.000; year: Jan-Jun 175%: 150.000. Total 1.558.000.
    ' A first date after the second is refused.
    <Fact> Public Sub IncentiveBonus2in1_ProcessByPeriod_TakesThePeriodAndRefusesAReversedOne()
        DataDemo("twoinone", "T16-2A")
        Exec("insert into entry_actual_of_sales (nomor_sales_order, deli_date, status_actual_of_sales, twoinone_code) values ('T16-2A-SO5', '2025-02-20', '1', 'T16-2A')")
        Exec("insert into entry_actual_of_sales_item (nomor, product_code, product_name, quantity, total) values ('T16-2A-SO5', 'T16-P3', 'T16-P3', 1, 1000000)")
        SkemaDemo("2in1", "1")
        Dim f = OpenFromMenu(Of ZalneLia.incentive_bonus_2in1)(AdminMenu().ButtonItem105)
        IsiLayar(f, "T16-2A")
        Using mb As New MsgBoxCatcher()
            f.DateTimePicker1.Value = New Date(2025, 3, 31)
            f.DateTimePicker2.Value = New Date(2025, 1, 1)
            f.Button3.PerformClick()
            Assert.Contains("Please Check Period (The first date is greater than the second date)", mb.Seen)
            Assert.Equal(0, f.ListView2.Items.Count)
            f.DateTimePicker1.Value = New Date(2025, 1, 1)
            f.DateTimePicker2.Value = New Date(2025, 3, 31)
            f.Button3.PerformClick()
            Assert.Single(mb.Seen)
        End Using
        Assert.Equal({"T16-2A", "Promotor T16", "335.000", "48.000", "525.000", "0", "500.000", "0", "150.000", "1.558.000"}, Ringkas(f, "T16-2A"))
        Assert.Equal("Incentive [ 01/01/2025 - 31/03/2025 ] :", f.ListView1.Items(0).Text)
    End Sub

    ' Rows of March 2024 (branch JKT, codes T21-), the lock row the incentive sections ask
    ' for, and paid receipts "kolom|code|no|installment|kredit|pay" (billing_detail, posted to an LHI).
    Private Shared Sub DataMaret2024(ParamArray kw() As String)
        For Each t In {"billing where nomor_sales_order", "billing_detail where nomor_sales_order", "entry_post_verification_order where nomor_sales_order",
                       "outstanding_collection_lock where customer_code", "outstanding_collection_detail_lock where customer_code", "entry_collection_item where nomor",
                       "entry_collection where nomor", "collection_target_key where collector_code", "operation_collector where kode_collector",
                       "operation_verificator where kode_verificator", "operation_coordinator where kode_coordinator"}
            Exec("delete from " & t & " like '%T21-%'")
        Next
        For Each t In {"scheme_incentive_collector", "scheme_incentive_collector_lain", "scheme_incentive_verifikator_sp_verifikasi", "scheme_incentive_verifikator_collection"}
            Exec("delete from " & t & " where incentive_number like 'T21-%'")
        Next
        For Each t In {"scheme_bonus_collector", "scheme_bonus_verifikator", "scheme_bonus_coordinator"}
            Exec("delete from " & t & " where bonus_number like 'T21-%'")
        Next
        Exec("insert into outstanding_collection_lock (customer_code, category, month, year, cabang) values ('T21-C0', 'CA', 'March', 2024, 'JKT')")
        For Each k In kw
            Dim x = k.Split("|"c)
            Exec("insert into billing (nomor_sales_order) values (@p0)", x(2))
            Exec("insert into billing_detail (nomor_sales_order, kuitansi_number, installment, kredit, pay, lhi_no, collection_date, " & x(0) & "_code) values (@p0, @p0, @p1, @p2, @p3, 'T21-LHI', '2024-03-15', @p4)", x(2), x(3), x(4), x(5), x(1))
        Next
    End Sub

    ' Opens a calculation screen from the menu, March 2024 in branch JKT for all, Process; no message.
    Private Shared Function ProsesMaret2024(Of T As Form)(item As Object, ParamArray isian() As String) As T
        Dim f = OpenFromMenu(Of T)(item)
        For Each c As ComboBox In f.Controls.Find("ComboBox2", True) : c.SelectedItem = "Cabang Jakarta" : Next
        Isi(f, isian.Concat({"ComboBox1=all", "ComboBox11=March", "TextBox2=2024", "CheckBox1=1"}).ToArray())
        Using mb As New MsgBoxCatcher()
            Klik(f, "Button1")
            Assert.Empty(mb.Seen)
        End Using
        Return f
    End Function

    ' Collector, March 2024. Incentive T21-I: CA 0-1.000.000 2.000 paid / 500 failed a kwitansi, CL above 0
    ' 3.000 / 1.000. CL1: K1 CA 500.000 paid, K2 CA 400.000 unpaid, K3 CL 600.000 paid: 2.000 - 500 + 3.000
    ' = 4.500 (2 paid, 1 failed); CL2: K4 CA 300.000 paid: 2.000. Other T21-L, 1.000 a kwitansi of 500.000
    ' and more: CL1 2.000, CL2 0. Bonus T21-B on pay against the target: CL1 1.100.000 of 2.000.000 = 55%,
    ' 1.000.000 and more, 50% and more: 50.000; CL2 300.000 of 1.000.000 = 30%, under 1.000.000, 0-50%:
    ' 20.000. Totals 56.500 and 22.000; each collector's Total All is its own. CL3 pays 200.000 and has no
    ' target: 0%, no bonus (not CL2's 30%, which paid 20.000).
    <Fact> Public Sub IncentiveBonusCollector_Process_SummaryHasEachCollectorsIncentive()
        DataMaret2024()
        Exec("insert into operation_collector (kode_collector, nama_collector) values ('T21-CL1', 'Kolektor Satu'), ('T21-CL2', 'Kolektor Dua'), ('T21-CL3', 'Kolektor Tiga')")
        For Each k In {"C1|CL1|K1|2|500000|CA|1", "C2|CL1|K2|3|400000|CA|0", "C3|CL1|K3|4|600000|CL|1", "C4|CL2|K4|2|300000|CA|1"}
            Dim x = k.Split("|"c)
            Exec("insert into outstanding_collection_lock (customer_code, category, month, year, cabang) values (@p0, @p1, 'March', 2024, 'JKT')", "T21-" & x(0), x(5))
            Exec("insert into outstanding_collection_detail_lock (customer_code, collector_code, invoice_number, kwitansi_number, installment, total, month, year, cabang) values (@p0, @p1, @p2, @p2, @p3, @p4, 'March', 2024, 'JKT')", "T21-" & x(0), "T21-" & x(1), "T21-" & x(2), x(3), x(4))
            If x(6) = "1" Then Exec("insert into entry_collection_item (nomor, invoice_number, kwitansi_number, installment, pay) values (@p0, @p1, @p1, @p2, @p3)", "JKT-T21-" & x(1), "T21-" & x(2), x(3), x(4))
        Next
        Exec("insert into entry_collection (nomor, collector_code, bank_date, status_LHI) values ('JKT-T21-CL1', 'T21-CL1', '2024-03-15', '1'), ('JKT-T21-CL2', 'T21-CL2', '2024-03-15', '1'), ('JKT-T21-CL3', 'T21-CL3', '2024-03-15', '1')")
        Exec("insert into entry_collection_item (nomor, invoice_number, kwitansi_number, installment, pay) values ('JKT-T21-CL3', 'T21-K5', 'T21-K5', 2, 200000)")
        Exec("insert into collection_target_key (month, year, collector_code, total, category, cabang) values ('March', 2024, 'T21-CL1', 2000000, 'CA', 'JKT'), ('March', 2024, 'T21-CL2', 1000000, 'CA', 'JKT')")
        Exec("insert into scheme_incentive_collector (incentive_number, category, operator_value_kuitansi, value_kuitansi_bawah, value_kuitansi_atas, mulai_angsuran, sampai_angsuran, incentive, incentive_per, non_target, non_target_per) values " &
             "('T21-I', 'CA', '<=', 0, 1000000, 2, 12, 2000, 'kwitansi', 500, 'kwitansi'), ('T21-I', 'CL', '>', 0, 0, 2, 12, 3000, 'kwitansi', 1000, 'kwitansi')")
        Exec("insert into scheme_incentive_collector_lain (incentive_number, operator, kwitansi_value_up, mulai_angsuran, sampai_angsuran, incentive) values ('T21-L', '>=', '500000', 2, 12, 1000)")
        Exec("insert into scheme_bonus_collector (bonus_number, operator_range, mulai_range_achievement, sampai_range_achievement, operator, mulai_achievement, sampai_achievement, bonus) values " &
             "('T21-B', '>=', 0, 1000000, '>=', 0, 50, 50000), ('T21-B', '<', 0, 1000000, '<', 0, 50, 20000), ('T21-B2', '>=', 0, 1000000, '>=', 0, 50, 50000), ('T21-B2', '<=', 0, 1000000, '<=', 90, 100, 77000), " &
             "('T21-B3', '<=', 0, 1000000, '<=', 0, 20, 11000), ('T21-B3', '<=', 0, 1000000, '<=', 21, 100, 22000)")
        Dim f = ProsesMaret2024(Of ZalneLia.incentive_bonus_collector)(AdminMenu().ButtonItem160, "ComboBox5=T21-I", "ComboBox6=T21-L", "ComboBox7=T21-B", "CheckBox2=1", "CheckBox3=1")
        Assert.Equal({"T21-CL1", "Kolektor Satu", "4.500", "2.000", "50.000", "0", "0", "0", "0", "56.500"}, Ringkas(f, "T21-CL1"))
        Assert.Equal({"T21-CL2", "Kolektor Dua", "2.000", "0", "20.000", "0", "0", "0", "0", "22.000"}, Ringkas(f, "T21-CL2"))
        Assert.Equal({"T21-CL3", "Kolektor Tiga", "0", "0", "0", "0", "0", "0", "0", "0"}, Ringkas(f, "T21-CL3"))
        Dim rows = f.ListView4.Items.Cast(Of ListViewItem)().ToList()
        For Each k In {"T21-CL1|2|1|4.500", "T21-CL2|1|0|2.000"}
            Dim x = k.Split("|"c)
            Dim total = rows(rows.FindIndex(Function(r) r.Text = x(0) AndAlso r.SubItems(1).Text = "CL") + 1)
            Assert.Equal({"Total All", "", "", x(1), x(2), x(3)}, total.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Skip(3).Select(Function(s) s.Text).ToArray())
        Next
        ' T21-B2: CL1 (1.100.000, 55%) gets 50.000 as before; CL2's 300.000 is in the second row's
        ' range but its 30% is not in the 90-100% band: no bonus, and the detail print goes on.
        BonusDiLuarPita(f, "ComboBox7=T21-B2", "T21-CL1|50.000|56.500", "T21-CL2|0|2.000")
        ' T21-B3, two bands of one range: CL2's 30% fails the first (0-20%) and is paid by the second.
        BonusDiLuarPita(f, "ComboBox7=T21-B3", "T21-CL2|22.000|24.000")
        ' CL2 alone, Other Incentive on: the same three-cell bonus row updates its summary row.
        Isi(f, "ComboBox1=T21-CL2 - Kolektor Dua")
        BonusDiLuarPita(f, "ComboBox7=T21-B2", "T21-CL2|0|2.000")
        ' CL3 alone: its percentage against its (missing) target as for all, 0%, not 200.000 / 1.000.000 = 20%.
        Isi(f, "ComboBox1=T21-CL3 - Kolektor Tiga")
        BonusDiLuarPita(f, "ComboBox7=T21-B", "T21-CL3|0|0")
        ' Its copy incentive_bonus_collector_back (no menu entry), Incentive T21-I2 whose CA row is '= 500.000':
        ' CL1's paid K1 2.000 + K3 3.000 = 5.000; CL2 and CL3 their own 0, CL3 no bonus; alone as for all.
        Exec("insert into scheme_incentive_collector (incentive_number, category, operator_value_kuitansi, value_kuitansi_bawah, value_kuitansi_atas, mulai_angsuran, sampai_angsuran, incentive, incentive_per, non_target, non_target_per) values " &
             "('T21-I2', 'CA', '=', 500000, 500000, 2, 12, 2000, 'kwitansi', 500, 'kwitansi'), ('T21-I2', 'CL', '>', 0, 0, 2, 12, 3000, 'kwitansi', 1000, 'kwitansi')")
        Using mb As New MsgBoxCatcher()
            Dim b As New ZalneLia.incentive_bonus_collector_back
            b.Show()
            b.ComboBox2.SelectedItem = "Cabang Jakarta"
            Dim soll = {"T21-CL1|Kolektor Satu|5.000|0|50.000|0|0|0|0|55.000", "T21-CL2|Kolektor Dua|0|0|20.000|0|0|0|0|20.000", "T21-CL3|Kolektor Tiga|0|0|0|0|0|0|0|0"}
            For Each kol In {"T21-CL1 - Kolektor Satu", "T21-CL3 - Kolektor Tiga", "all"}
                Isi(b, "ComboBox1=" & kol, "ComboBox11=March", "TextBox2=2024", "ComboBox5=T21-I2", "ComboBox7=T21-B", "CheckBox1=1", "CheckBox2=0", "CheckBox3=1")
                Klik(b, "Button1")
                Assert.Equal(If(kol = "all", soll, soll.Where(Function(r) kol.StartsWith(Split(r, "|")(0)))), b.ListView2.Items.Cast(Of ListViewItem)().Where(Function(i) i.Text.StartsWith("T21-CL")).Select(Function(i) String.Join("|", Ringkas(b, i.Text))))
            Next
            Isi(b, "ComboBox7=T21-B3")
            Klik(b, "Button1")
            Assert.Equal("22.000", Ringkas(b, "T21-CL2")(4))
            Assert.Empty(mb.Seen)
            b.Close()
        End Using
    End Sub

    ' Verificator, March 2024 (percent of achievement = pay of first installments / 1.000.000).
    ' VR1: first installments 600.000 and 400.000 paid, an SP rejected (status 2) and one accepted,
    ' installment 2 of 300.000 paid; VR2: first installment 800.000. Incentive T21-SP: SP ACC of
    ' 500.000 and more 5.000, SP REJECT 1.000: VR1 5.000 + 1.000 = 6.000, VR2 5.000. Other T21-VC,
    ' installments 2-12 2.000: VR1 2.000. Bonus T21-VB: VR1 1.000.000 = 100%: 100.000; VR2 80%,
    ' under 1.000.000, 0-100%: 40.000. Totals 108.000 and 45.000.
    <Fact> Public Sub IncentiveBonusVerificator_Process_SummaryOfEachVerificator()
        DataMaret2024("verificator|T21-VR1|T21-V1|1|600000|600000", "verificator|T21-VR1|T21-V2|1|400000|400000", "verificator|T21-VR1|T21-V3|2|300000|300000", "verificator|T21-VR2|T21-V4|1|800000|800000")
        Exec("insert into operation_verificator (kode_verificator, nama_verificator) values ('T21-VR1', 'Vera'), ('T21-VR2', 'Vino')")
        Exec("insert into entry_post_verification_order (nomor_sales_order, verificator_code, veri_date, status_post_verificator) values ('T21-P1', 'T21-VR1', '2024-03-10', '2'), ('T21-P2', 'T21-VR1', '2024-03-10', '1')")
        Exec("insert into scheme_incentive_verifikator_sp_verifikasi (incentive_number, sp_verifikasi, operator, mulai_value_sp, sampai_value_sp, incentive) values ('T21-SP', 'SP ACC', '>=', 0, '500000', 5000), ('T21-SP', 'SP REJECT', '', 0, '0', 1000)")
        Exec("insert into scheme_incentive_verifikator_collection (incentive_number, mulai_angsuran, sampai_angsuran, incentive) values ('T21-VC', 2, 12, 2000)")
        Exec("insert into scheme_bonus_verifikator (bonus_number, operator_range, mulai_range_achievement, sampai_range_achievement, operator, mulai_achievement, sampai_achievement, bonus) values " &
             "('T21-VB', '>=', 0, 1000000, '>=', 0, 100, 100000), ('T21-VB', '<', 0, 1000000, '<', 0, 100, 40000), ('T21-VB2', '<=', 0, 1000000, '<=', 90, 100, 33000), " &
             "('T21-VB3', '<=', 0, 1000000, '<=', 0, 50, 11000), ('T21-VB3', '<=', 0, 1000000, '<=', 51, 100, 22000)")
        Dim f = ProsesMaret2024(Of ZalneLia.incentive_bonus_verifikator)(AdminMenu().ButtonItem161, "ComboBox5=T21-SP", "ComboBox6=T21-VC", "ComboBox7=T21-VB", "CheckBox2=1", "CheckBox3=1")
        Assert.Equal({"T21-VR1", "Vera", "6.000", "2.000", "100.000", "0", "0", "0", "0", "108.000"}, Ringkas(f, "T21-VR1"))
        Assert.Equal({"T21-VR2", "Vino", "5.000", "0", "40.000", "0", "0", "0", "0", "45.000"}, Ringkas(f, "T21-VR2"))
        ' T21-VB2 (up to 1.000.000, 90-100%): VR1 at 100% gets 33.000; VR2's 800.000 is in the range but
        ' its 80% is not in the band: no bonus, and Process and the detail print go on.
        BonusDiLuarPita(f, "ComboBox7=T21-VB2", "T21-VR1|33.000|41.000", "T21-VR2|0|5.000")
        ' T21-VB3, two bands of one range: VR2's 80% fails the first (0-50%) and is paid by the second.
        BonusDiLuarPita(f, "ComboBox7=T21-VB3", "T21-VR2|22.000|27.000")
    End Sub

    ' Processes again with the bonus scheme given ("ComboBox7=T21-B2"), checks "code|bonus|total" of each summary row, and
    ' prints Show Detail.
    Private Shared Sub BonusDiLuarPita(f As Form, skema As String, ParamArray hasil() As String)
        Isi(f, skema)
        Using mb As New MsgBoxCatcher()
            Klik(f, "Button1")
            Assert.Empty(mb.Seen)
        End Using
        For Each h In hasil
            Dim x = h.Split("|"c)
            Assert.Equal({x(1), x(2)}, {Ringkas(f, x(0))(4), Ringkas(f, x(0))(9)})
        Next
        ZalneLia.My.Forms.form_cetak.Tag = ""
        Using c As New Cetak(1)
            Klik(f, "Button2")
            Assert.Contains("Report: incentive_bonus_colection_cetak", c.Viewer)
        End Using
    End Sub

    ' Coordinator, March 2024, bonus on fully paid installments after the first (percent = pay /
    ' 1.000.000): CO1 700.000 + 800.000 = 1.500.000 = 150% (its first installment of 500.000 and a
    ' part payment of 300.000 of 500.000 do not count); CO2 600.000 = 60%. T21-CB: 1.000.000 and more,
    ' 100% and more 150.000; under 1.000.000, 0-100% 60.000. T21-CB2: CO1 as in T21-CB; CO2's 600.000 is
    ' in the second row's range (up to 1.000.000) but its 60% is not in the 90-100% band: no bonus.
    <Fact> Public Sub IncentiveBonusCoordinator_Process_BonusOfEachCoordinator()
        DataMaret2024("coordinator|T21-CO1|T21-O1|2|700000|700000", "coordinator|T21-CO1|T21-O2|3|800000|800000", "coordinator|T21-CO1|T21-O3|1|500000|500000",
               "coordinator|T21-CO1|T21-O4|4|500000|300000", "coordinator|T21-CO2|T21-O5|2|600000|600000")
        Exec("insert into operation_coordinator (kode_coordinator, nama_coordinator) values ('T21-CO1', 'Cora'), ('T21-CO2', 'Coki')")
        Exec("insert into scheme_bonus_coordinator (bonus_number, operator_range, mulai_range_achievement, sampai_range_achievement, operator, mulai_achievement, sampai_achievement, bonus) values " &
             "('T21-CB', '>=', 0, 1000000, '>=', 0, 100, 150000), ('T21-CB', '<', 0, 1000000, '<', 0, 100, 60000), ('T21-CB2', '>=', 0, 1000000, '>=', 0, 100, 150000), ('T21-CB2', '<=', 0, 1000000, '<=', 90, 100, 33000), " &
             "('T21-CB3', '<=', 0, 1000000, '<=', 0, 50, 11000), ('T21-CB3', '<=', 0, 1000000, '<=', 51, 100, 22000)")
        Dim f = ProsesMaret2024(Of ZalneLia.incentive_bonus_coordinator)(AdminMenu().ButtonItem162, "ComboBox5=T21-CB")
        Assert.Equal({"T21-CO1", "Cora", "0", "0", "150.000", "0", "0", "0", "0", "150.000"}, Ringkas(f, "T21-CO1"))
        Assert.Equal({"T21-CO2", "Coki", "0", "0", "60.000", "0", "0", "0", "0", "60.000"}, Ringkas(f, "T21-CO2"))
        BonusDiLuarPita(f, "ComboBox5=T21-CB2", "T21-CO1|150.000|150.000", "T21-CO2|0|0")
        ' T21-CB3, two bands of one range: CO2's 60% fails the first (0-50%) and is paid by the second.
        BonusDiLuarPita(f, "ComboBox5=T21-CB3", "T21-CO2|22.000|22.000")
    End Sub

    ' Answers the print choice (pilihan_cetak, the radio button given) and closes the viewer,
    ' keeping what it showed.
    Private NotInheritable Class Cetak : Implements IDisposable
        Public Viewer As String = ""
        Private ReadOnly _pilih As Integer
        Private ReadOnly _timer As New Timer() With {.Interval = 50}
        Public Sub New(pilih As Integer)
            _pilih = pilih : AddHandler _timer.Tick, AddressOf Tick : _timer.Start()
        End Sub
        Private Sub Tick(sender As Object, e As EventArgs)
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If Not f.Visible Then
                ElseIf TypeOf f Is ZalneLia.pilihan_cetak Then
                    CType(f, ZalneLia.pilihan_cetak).RadioButton2.Checked = (_pilih = 2)
                    CType(f, ZalneLia.pilihan_cetak).ok.PerformClick()
                ElseIf TypeOf f Is ZalneLia.form_cetak Then
                    Viewer = CType(f, ZalneLia.form_cetak).CrystalReportViewer2.SummaryText
                    f.Close()
                End If
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            _timer.Stop() : _timer.Dispose()
        End Sub
    End Class

    ' Team Manager T21-TM1, posted sales 2025 (one line each, unit_price): January 5.000.000, February
    ' 4.000.000, March 1.000.000 + 2.000.000 (total 1.800.000), April-June 1.100.000, July-December 100.000 each, all of
    ' T21-P1. Incentive, March: 3.000.000 / target 2.000.000 = 150% >= 100: 10.000 x 2 lines = 20.000.
    ' Year (cumulative, 1.000.000 a month): best 6 months Jan-Jun 15.300.000 / 6.000.000 = 255%:
    ' 200.000; 12 months 15.900.000 / 12.000.000 = 132,5%: 100.000; the larger 200.000. Total 220.000.
    ' The same year bonus by Process by Period. Not cumulative: Jan-Jun is the one run of 6 months all
    ' on target (later windows hold July): 255% (251% on the totals by Period), 200.000 in both processes.
    <Fact> Public Sub IncentiveBonusTm_ProcessAndDetailPrint()
        Exec("delete from entry_actual_of_sales_item where nomor like 'T21-TM1-%'")
        Exec("delete from entry_actual_of_sales where nomor_sales_order like 'T21-TM1-%'")
        Exec("delete from sales_tm where kode_tm = 'T21-TM1'")
        Exec("insert into sales_tm (kode_tm, nama_tm) values ('T21-TM1', 'TM T21')")
        For Each so In {"1|2025-01-15|5000000", "2|2025-02-10|4000000", "3|2025-03-10|1000000", "4|2025-03-12|2000000"}.Concat(Enumerable.Range(4, 9).Select(Function(m) m + 1 & "|2025-" & m & "-10|" & If(m < 7, 1100000, 100000)))
            Dim x = so.Split("|"c)
            Exec("insert into entry_actual_of_sales (nomor_sales_order, deli_date, status_actual_of_sales, tm_code) values (@p0, @p1, '1', 'T21-TM1')", "T21-TM1-" & x(0), x(1))
            Exec("insert into entry_actual_of_sales_item (nomor, product_code, product_name, quantity, unit_price, total) values (@p0, 'T21-P1', 'T21-P1', 1, @p1, @p1)", "T21-TM1-" & x(0), x(2))
        Next
        For Each t In {"scheme_incentive_tm", "scheme_incentive_tm_target"} : Exec("delete from " & t & " where incentive_number = 'T21-TMI'") : Next
        Exec("delete from scheme_bonus_year_tm where bonus_number = 'T21-TMY'")
        Exec("update entry_actual_of_sales_item set total = 1800000 where nomor = 'T21-TM1-4'")    ' 10% off the line
        Exec("insert into scheme_incentive_tm_target (incentive_number, incentive) values ('T21-TMI', 2000000)")
        Exec("insert into scheme_incentive_tm (incentive_number, product, operator, mulai_achievement, sampai_achievement, incentive) values ('T21-TMI', 'T21-P1', '>=', 0, 100, 10000)")
        Exec("insert into scheme_bonus_year_tm (bonus_number, year_awal_interval1, bulan_awal_interval1, year_akhir_interval1, bulan_akhir_interval1, target_per_bulan_interval1, year_awal_interval2, bulan_awal_interval2, year_akhir_interval2, bulan_akhir_interval2, target_per_bulan_interval2, " &
             "masa_6bulan_100_bonus, masa_6bulan_150_bonus, masa_6bulan_200_bonus, masa_6bulan_value_cummulative, masa_12bulan_100_bonus, masa_12bulan_150_bonus, masa_12bulan_200_bonus, masa_12bulan_value_cummulative) values " &
             "('T21-TMY', 2025, 'January', 2025, 'June', 1000000, 2025, 'July', 2025, 'December', 1000000, 100000, 150000, 200000, '1', 100000, 450000, 600000, '1')")
        Exec("delete from scheme_bonus_tm where bonus_number in ('T21-TMB', 'T21-TMC')")
        Exec("insert into scheme_bonus_tm (bonus_number, acuan_nilai_tertinggi, operator, sampai_achievement, bonus) values ('T21-TMB', 1, '', 100, 50000), ('T21-TMC', 0, '>', 100, 40000)")
        Dim f = OpenFromMenu(Of ZalneLia.incentive_bonus_tm)(AdminMenu().ButtonItem128)
        Isi(f, "ComboBox1=T21-TM1", "ComboBox5=T21-TMI", "ComboBox10=T21-TMY", "ComboBox11=March", "TextBox2=2025",
            "CheckBox1=1", "CheckBox2=0", "CheckBox3=0", "CheckBox4=0", "CheckBox5=0", "CheckBox6=1")
        Using mb As New MsgBoxCatcher()
            f.Button1.PerformClick()
            Assert.Empty(mb.Seen)
        End Using
        Assert.Equal({"T21-TM1", "TM T21", "20.000", "0", "0", "0", "0", "0", "200.000", "220.000"}, Ringkas(f, "T21-TM1"))
        ' All managers: T21-TM1's month total and row are the same as alone (unit_price, 3.000.000).
        For Each k In {"all", "T21-TM1"}
            Isi(f, "ComboBox1=" & k)
            f.Button1.PerformClick()
            Assert.Equal({"T21-TM1", "TM T21", "20.000", "0", "0", "0", "0", "0", "200.000", "220.000"}, Ringkas(f, "T21-TM1"))
            Assert.Equal("3.000.000", f.ListView1.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "T21-TM1" AndAlso i.SubItems(3).Text = "Total All").SubItems(5).Text)
        Next
        ZalneLia.My.Forms.form_cetak.Tag = ""
        Using c As New Cetak(1)
            f.Button2.PerformClick()
            Assert.Contains("Report: incentive_bonus_tm_cetak", c.Viewer)
        End Using
        f.DateTimePicker1.Value = New Date(2025, 3, 1)
        f.DateTimePicker2.Value = New Date(2025, 3, 31)
        f.Button3.PerformClick()
        Assert.Equal("200.000", Ringkas(f, "T21-TM1")(8))
        Exec("update scheme_bonus_year_tm set masa_6bulan_value_cummulative = '0' where bonus_number = 'T21-TMY'")
        For Each b In {f.Button1, f.Button3}
            b.PerformClick()
            Assert.Equal("Bonus : 200.000", BonusEnamBulan(f.ListView1, "T21-TM1"))
        Next
        ' Interval II July-November: eleven month rows, the last window ends at November (Jan-Jun best).
        Exec("update scheme_bonus_year_tm set bulan_akhir_interval2 = 'November' where bonus_number = 'T21-TMY'")
        For Each k In {"0", "1"}
            Exec("update scheme_bonus_year_tm set masa_6bulan_value_cummulative = @p0 where bonus_number = 'T21-TMY'", k)
            For Each b In {f.Button1, f.Button3}
                b.PerformClick()
                Assert.Equal("Bonus : 200.000", BonusEnamBulan(f.ListView1, "T21-TM1"))
            Next
        Next
        ' A second scheme row of the bonus number (2026, no sales) is judged on its own months only.
        Exec("insert into scheme_bonus_year_tm (bonus_number, year_awal_interval1, bulan_awal_interval1, year_akhir_interval1, bulan_akhir_interval1, target_per_bulan_interval1, year_awal_interval2, bulan_awal_interval2, year_akhir_interval2, bulan_akhir_interval2, target_per_bulan_interval2, masa_6bulan_value_cummulative, masa_12bulan_value_cummulative) " &
             "values ('T21-TMY', 2026, 'January', 2026, 'June', 1000000, 2026, 'July', 2026, 'December', 1000000, '0', '1')")
        Dim enam = Function() f.ListView1.Items.Cast(Of ListViewItem)().Where(Function(i) i.Text = "T21-TM1" AndAlso i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Any(Function(c) c.Text = "Total Bonus Of Year [6 Month]")).Select(Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().First(Function(c) c.Text.StartsWith("Bonus : ")).Text).ToArray()
        For Each k In {"0", "1"}
            Exec("update scheme_bonus_year_tm set masa_6bulan_value_cummulative = @p0 where bonus_number = 'T21-TMY'", k)
            For Each b In {f.Button1, f.Button3}
                b.PerformClick()
                Assert.Equal({"Bonus : 200.000", "Bonus : 0"}, enam())
            Next
        Next
        ' Bonus Of Month of T21-TMB and T21-TMC, which have no target row (target 0): the achievement
        ' is Infinity, above T21-TMB's highest-reference row (100): 50.000, and T21-TMC's "> 100"
        ' band: 40.000, in both processes.
        Isi(f, "ComboBox13=March", "TextBox4=2025", "CheckBox3=1", "CheckBox6=0")
        For Each k In {"all|T21-TMB|50.000", "T21-TM1|T21-TMB|50.000", "all|T21-TMC|40.000", "T21-TM1|T21-TMC|40.000"}
            Dim x = k.Split("|"c)
            Isi(f, "ComboBox1=" & x(0), "ComboBox7=" & x(1))
            For Each b In {f.Button1, f.Button3}
                b.PerformClick()
                Assert.Equal(x(2), Ringkas(f, "T21-TM1")(4))
            Next
        Next
    End Sub

    ' Team Manager, Bonus Of Semester for all managers, scheme T23-TMS (Semester I January-March, II
    ' April-June 2025, 1.000.000 a month, not cumulative, bonus 500.000): T23-TM1 sells 2.000.000 a
    ' month but 500.000 in February, T23-TM2 2.000.000 every month. The month rows show the sales;
    ' each manager's semester is judged on its own months: TM1 misses Semester I only, for all as alone.
    <Fact> Public Sub IncentiveBonusTm_SemesterOfAllManagers()
        Exec("delete from entry_actual_of_sales_item where nomor like 'T23-TM%'")
        Exec("delete from entry_actual_of_sales where nomor_sales_order like 'T23-TM%'")
        Exec("delete from sales_tm where kode_tm like 'T23-TM%'")
        Exec("delete from scheme_bonus_semester_tm where bonus_number = 'T23-TMS'")
        Exec("insert into scheme_bonus_semester_tm (bonus_number, year_awal_semester1, bulan_awal_semester1, year_akhir_semester1, bulan_akhir_semester1, year_awal_semester2, bulan_awal_semester2, year_akhir_semester2, bulan_akhir_semester2, target_per_bulan, value_cummulative, bonus) values " &
             "('T23-TMS', 2025, 'January', 2025, 'March', 2025, 'April', 2025, 'June', 1000000, '0', 500000)")
        For Each tm In {"T23-TM1", "T23-TM2"}
            Exec("insert into sales_tm (kode_tm, nama_tm) values (@p0, @p0)", tm)
            For m = 1 To 6
                Exec("insert into entry_actual_of_sales (nomor_sales_order, deli_date, status_actual_of_sales, tm_code) values (@p0, @p1, '1', @p2)", tm & "-" & m, New Date(2025, m, 10), tm)
                Exec("insert into entry_actual_of_sales_item (nomor, unit_price) values (@p0, @p1)", tm & "-" & m, If(tm = "T23-TM1" AndAlso m = 2, 500000, 2000000))
            Next
        Next
        Dim f = OpenFromMenu(Of ZalneLia.incentive_bonus_tm)(AdminMenu().ButtonItem128)
        f.ComboBox9.Items.Add("T23-TMS")        ' the screen's Load lists no semester scheme
        Isi(f, "ComboBox1=all", "ComboBox9=T23-TMS", "CheckBox1=0", "CheckBox2=0", "CheckBox3=0", "CheckBox4=0", "CheckBox5=1", "CheckBox6=0")
        Klik(f, "Button1")
        Dim rows = f.ListView1.Items.Cast(Of ListViewItem)().Where(Function(i) i.Text = "T23-TM1" AndAlso i.SubItems(2).Text = "Semester I")
        Assert.Equal({"2.000.000|Target", "500.000|No Target", "2.000.000|Target"}, rows.Select(Function(i) i.SubItems(5).Text & "|" & i.SubItems(7).Text).ToArray())
        For Each b In {"all|T23-TM1|Bonus : 0|Bonus: 500.000", "all|T23-TM2|Bonus: 500.000|Bonus: 500.000", "T23-TM1|T23-TM1|Bonus : 0|Bonus: 500.000"}
            Dim x = b.Split("|"c)
            Isi(f, "ComboBox1=" & x(0))
            Klik(f, "Button1")
            Assert.Equal({x(2), x(3)}, f.ListView1.Items.Cast(Of ListViewItem)().Where(Function(i) i.Text = x(1) AndAlso i.SubItems(4).Text.StartsWith("Total Bonus Of Semester")).Select(Function(i) i.SubItems(7).Text).ToArray())
        Next
        Exec("delete from entry_actual_of_sales where nomor_sales_order like 'T23-TM%'")   ' the sales-flow reports list one page
    End Sub

    ' The bonus text of the code's "Total Bonus Of Year [6 Month]" row.
    Private Shared Function BonusEnamBulan(lv As ListView, kode As String) As String
        Dim cells = lv.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = kode AndAlso i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Any(Function(c) c.Text = "Total Bonus Of Year [6 Month]")).SubItems.Cast(Of ListViewItem.ListViewSubItem)()
        Return cells.First(Function(c) c.Text.StartsWith("Bonus : ")).Text
    End Function

    ' 2 in 1, Process (month) for all, March 2025, on DataDemo's rows (the rejected March order
    ' counts nowhere): achievement 7.000.000 - 1.000.000 = 6.000.000. Incentive 220.000; Other:
    ' P1 4.000 x (10 - 2) = 32.000 from March's sales (not the Period's dates); Bonus 6.000.000 in
    ' 5.000.000-10.000.000: 300.000 + prestasi 50.000; Semester I 9.500.000 above 6.000.000: 500.000;
    ' Year: 6 months Jan-Jun 9.500.000 / 6.000.000 = 158%: 150.000 (12 months 0). Total 1.252.000.
    <Fact> Public Sub IncentiveBonus2in1_Process_ComputesTheMonthOfEveryTeam()
        DataDemo("twoinone", "T21-2B")
        SkemaDemo("2in1", "1")
        Dim f = OpenFromMenu(Of ZalneLia.incentive_bonus_2in1)(AdminMenu().ButtonItem105)
        IsiLayar(f, "all")
        Using mb As New MsgBoxCatcher()
            f.Button1.PerformClick()
            Assert.Empty(mb.Seen)
        End Using
        Assert.Equal({"T21-2B", "Promotor T16", "220.000", "32.000", "300.000", "50.000", "500.000", "0", "150.000", "1.252.000"}, Ringkas(f, "T21-2B"))
        ' Not cumulative, with April-June 1.200.000 each: Jan-Jun, the one run of 6 months all on
        ' target (later windows hold July), 13.100.000 / 6.000.000 = 218%: 200.000.
        For m = 4 To 6
            Exec("insert into entry_actual_of_sales (nomor_sales_order, deli_date, status_actual_of_sales, twoinone_code) values (@p0, @p1, '1', 'T21-2B')", "T21-2B-M" & m, New Date(2025, m, 10))
            Exec("insert into entry_actual_of_sales_item (nomor, product_code, product_name, quantity, total) values (@p0, 'T16-P2', 'T16-P2', 1, 1200000)", "T21-2B-M" & m)
        Next
        Exec("update scheme_bonus_year_2in1 set masa_6bulan_value_cummulative = '0' where bonus_number = 'T16-Y'")
        f.Button1.PerformClick()
        Assert.Equal("Bonus : 200.000", BonusEnamBulan(f.ListView1, "T21-2B"))
        ' An 11-month year (II July-November), cumulative: windows of 6, the last June-November; Jan-Jun 200.000.
        Exec("update scheme_bonus_year_2in1 set masa_6bulan_value_cummulative = '1', bulan_akhir_interval2 = 'November' where bonus_number = 'T16-Y'")
        f.Button1.PerformClick()
        Assert.Equal("Bonus : 200.000", BonusEnamBulan(f.ListView1, "T21-2B"))
    End Sub

    ' 2 in 1, Bonus Of Semester for all teams, scheme T24-S (Semester I January 2025 alone, II
    ' February-April 2025, 1.000.000 a month, not cumulative, bonus 500.000): T24-2A sells 2.000.000 a
    ' month but 500.000 in January, T24-2B 2.000.000 every month. The month rows show the sales;
    ' each team's semester is judged on its own months: T24-2A misses Semester I only, for all as alone.
    <Fact> Public Sub IncentiveBonus2in1_SemesterOfAllTeams()
        Exec("delete from entry_actual_of_sales_item where nomor like 'T24-2%'")
        Exec("delete from entry_actual_of_sales where nomor_sales_order like 'T24-2%'")
        Exec("delete from sales_twoinone where kode_twoinone like 'T24-2%'")
        Exec("delete from scheme_bonus_semester_2in1 where bonus_number = 'T24-S'")
        Exec("insert into scheme_bonus_semester_2in1 (bonus_number, year_awal_semester1, bulan_awal_semester1, year_akhir_semester1, bulan_akhir_semester1, year_awal_semester2, bulan_awal_semester2, year_akhir_semester2, bulan_akhir_semester2, target_per_bulan, value_cummulative, bonus) values " &
             "('T24-S', 2025, 'January', 2025, 'January', 2025, 'February', 2025, 'April', 1000000, '0', 500000)")
        For Each t In {"T24-2A", "T24-2B"}
            Exec("insert into sales_twoinone (kode_twoinone, nama_twoinone) values (@p0, @p0)", t)
            For m = 1 To 4
                Exec("insert into entry_actual_of_sales (nomor_sales_order, deli_date, status_actual_of_sales, twoinone_code) values (@p0, @p1, '1', @p2)", t & "-" & m, New Date(2025, m, 10), t)
                Exec("insert into entry_actual_of_sales_item (nomor, total) values (@p0, @p1)", t & "-" & m, If(t = "T24-2A" AndAlso m = 1, 500000, 2000000))
            Next
        Next
        Dim f = OpenFromMenu(Of ZalneLia.incentive_bonus_2in1)(AdminMenu().ButtonItem105)
        Isi(f, "ComboBox1=all", "ComboBox9=T24-S", "CheckBox1=0", "CheckBox2=0", "CheckBox3=0", "CheckBox5=1", "CheckBox6=0")
        Klik(f, "Button1")
        Dim bulan = f.ListView1.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "T24-2B" AndAlso i.SubItems(3).Text = "Semester I")
        Assert.Equal({"2.000.000", "Target"}, {bulan.SubItems(6).Text, bulan.SubItems(8).Text})
        Assert.Equal({"0", "500.000"}, Ringkas(f, "T24-2A").Skip(6).Take(2).ToArray())
        Assert.Equal({"500.000", "500.000"}, Ringkas(f, "T24-2B").Skip(6).Take(2).ToArray())
        Isi(f, "ComboBox1=T24-2A")
        Klik(f, "Button1")
        Assert.Equal({"0", "500.000"}, Ringkas(f, "T24-2A").Skip(6).Take(2).ToArray())
        Exec("delete from entry_actual_of_sales where nomor_sales_order like 'T24-2%'")   ' the sales-flow reports list one page
    End Sub

    ' A S M, March 2025: T21-ASM1 sells 600.000 and T21-ASM2 400.000, each with one TM; the TM
    ' target 500.000 gives 120% (">= 100": 90.000) and 80% ("0 < x < 100": 40.000).
    ' Summary "Bonus " and Total: 90.000 / 40.000 (not the target 500.000). T21-ASM3 sells 1.200.000 with
    ' two TMs less a credit note of 200.000: 1.000.000 / 1.000.000 = 100% ("<= 100", 10%): 100.000 of net.
    ' Bonus Of Year T21-ASMY (interval I March 2025, II April 2025, 500.000 a month; 1 team, cumulative):
    ' the month rows hold sales, target and status in cells 5, 6 and 8 for all ASMs as for one; ASM1's
    ' best window, March 600.000 / 500.000 = 120%, gives the 6-month 100% bonus 100.000, ASM2 (80%) 0.
    <Fact> Public Sub IncentiveBonusAsm_Process_SummaryTakesTheBonus()
        For Each t In {"sales_asm where asm_code", "entry_actual_of_sales where nomor_sales_order", "entry_actual_of_sales_item where nomor", "entry_credit_notes where nomor", "entry_credit_notes_item where nomor", "scheme_bonus_tm_target where bonus_number", "scheme_bonus_asm where bonus_number", "scheme_bonus_year_asm where bonus_number", "scheme_bonus_year_asm_detail where bonus_number"}
            Exec("delete from " & t & " like 'T21-ASM%'")
        Next
        Exec("insert into scheme_bonus_tm_target (bonus_number, bonus) values ('T21-ASMT', 500000)")
        Exec("insert into scheme_bonus_asm (bonus_number, operator, mulai_achievement, sampai_achievement, jumlah_team, bonus) values ('T21-ASMB', '<', 0, 100, 1, 40000), ('T21-ASMB', '>=', 0, 100, 1, 90000)")
        For Each a In {"1|600000", "2|400000"}
            Dim x = a.Split("|"c)
            Exec("insert into sales_asm (asm_code, asm_name) values (@p0, @p0)", "T21-ASM" & x(0))
            Exec("insert into entry_actual_of_sales (nomor_sales_order, deli_date, status_actual_of_sales, asm_code, tm_code) values (@p0, '2025-03-10', '1', @p1, @p1)", "T21-ASM" & x(0) & "-SO", "T21-ASM" & x(0))
            Exec("insert into entry_actual_of_sales_item (nomor, unit_price, total) values (@p0, @p1, @p1)", "T21-ASM" & x(0) & "-SO", x(1))
        Next
        Exec("insert into scheme_bonus_asm (bonus_number, operator, mulai_achievement, sampai_achievement, jumlah_team, nilai_persen, bonus_persen) values ('T21-ASMB', '<=', 0, 100, 2, 1, 10)")
        Exec("insert into sales_asm (asm_code, asm_name) values ('T21-ASM3', 'T21-ASM3')")
        For Each tm In {"T21-ASM3-A", "T21-ASM3-B"}
            Exec("insert into entry_actual_of_sales (nomor_sales_order, deli_date, status_actual_of_sales, asm_code, tm_code) values (@p0, '2025-03-10', '1', 'T21-ASM3', @p0)", tm)
            Exec("insert into entry_actual_of_sales_item (nomor, total) values (@p0, 600000)", tm)
        Next
        Exec("insert into entry_credit_notes (nomor, credit_note_date, asm_code) values ('T21-ASM3-CN', '2025-03-20', 'T21-ASM3')")
        Exec("insert into entry_credit_notes_item (nomor, total) values ('T21-ASM3-CN', 200000)")
        Exec("insert into scheme_bonus_year_asm (bonus_number, year_awal_interval1, bulan_awal_interval1, year_akhir_interval1, bulan_akhir_interval1, target_per_bulan_interval1, year_awal_interval2, bulan_awal_interval2, year_akhir_interval2, bulan_akhir_interval2, target_per_bulan_interval2) values ('T21-ASMY', 2025, 'March', 2025, 'March', 500000, 2025, 'April', 2025, 'April', 500000)")
        Exec("insert into scheme_bonus_year_asm_detail (bonus_number, jumlah_team, masa_6bulan_100_bonus, masa_6bulan_125_bonus, masa_6bulan_150_bonus, masa_6bulan_value_cummulative, masa_12bulan_value_cummulative) values ('T21-ASMY', 1, 100000, 125000, 150000, '1', '1')")
        Dim f = OpenFromMenu(Of ZalneLia.incentive_bonus_asm)(AdminMenu().ButtonItem136)
        Isi(f, "CheckBox3=1", "ComboBox1=all", "ComboBox2=T21-ASMT", "ComboBox7=T21-ASMB")
        f.DateTimePicker1.Value = New Date(2025, 3, 1)
        f.DateTimePicker2.Value = New Date(2025, 3, 31)
        Klik(f, "Button1")
        Assert.Equal({"T21-ASM1", "T21-ASM1", "0", "0", "90.000", "0", "0", "0", "0", "0", "0", "0", "0", "90.000"}, Ringkas(f, "T21-ASM1"))
        Assert.Equal({"40.000", "40.000"}, Ringkas(f, "T21-ASM2").Where(Function(c, i) i = 4 OrElse i = 13).ToArray())
        Assert.Equal("100.000", Ringkas(f, "T21-ASM3")(4))
        Isi(f, "CheckBox6=1", "ComboBox10=T21-ASMY")
        Klik(f, "Button1")
        For Each a In {"T21-ASM1|600.000|Target|100.000", "T21-ASM2|400.000|No Target|0", "T21-ASM2|400.000|No Target"}
            Dim x = a.Split("|"c)
            If x.Length = 3 Then
                Isi(f, "ComboBox1=T21-ASM2")
                Klik(f, "Button1")
            End If
            Dim bulan = f.ListView1.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = x(0) AndAlso i.SubItems(2).Text = "Interval I")
            Assert.Equal({x(1), "500.000", x(2)}, {bulan.SubItems(5).Text, bulan.SubItems(6).Text, bulan.SubItems(8).Text})
            If x.Length = 4 Then Assert.Equal("Bonus : " & x(3), BonusEnamBulan(f.ListView1, x(0)))
        Next
        ' Interval II April-May (3 months, windows of 2) and 600.000 more of T21-ASM1 in April:
        ' March-April 1.200.000 / 1.000.000 = 120%, 100.000, for all as for one.
        Exec("update scheme_bonus_year_asm set bulan_akhir_interval2 = 'May' where bonus_number = 'T21-ASMY'")
        Exec("insert into entry_actual_of_sales (nomor_sales_order, deli_date, status_actual_of_sales, asm_code, tm_code) values ('T21-ASM1-SO4', '2025-04-10', '1', 'T21-ASM1', 'T21-ASM1')")
        Exec("insert into entry_actual_of_sales_item (nomor, unit_price, total) values ('T21-ASM1-SO4', 600000, 600000)")
        For Each k In {"all", "T21-ASM1"}
            Isi(f, "ComboBox1=" & k)
            Klik(f, "Button1")
            Assert.Equal("Bonus : 100.000", BonusEnamBulan(f.ListView1, "T21-ASM1"))
        Next
    End Sub

    ' A S M, Bonus Of Year for all ASMs, scheme T25-ASMY (interval I January-June, II July-December
    ' 2025, 500.000 a month; team tier 1: 6 months 100.000 / 125.000 / 150.000 from 100 / 125 / 150%,
    ' not cumulative; sales in thousands): a window of 6 months counts only if every month in it is on
    ' target. T25-ASM1 misses December only: January-June 120%, 100.000. T25-ASM2 misses March and
    ' September, so every window holds a miss: 0. Every month of T25-ASM3 is on target, its best 6
    ' months, January-June 4.200.000 / 3.000.000 = 140%, give the tier's 125.000. For all and for one;
    ' each ASM's team count is its own (1 TM a month, 12), under the tier of 20 teams. T25-ASM4, after
    ' them, sells nothing (0 teams, no tier): its yearly bonus in the summary is 0, not T25-ASM3's.
    <Fact> Public Sub IncentiveBonusAsm_YearNotCumulative_BestSixMonthsAllOnTarget()
        For Each t In {"sales_asm where asm_code", "entry_actual_of_sales where nomor_sales_order", "entry_actual_of_sales_item where nomor", "scheme_bonus_year_asm where bonus_number", "scheme_bonus_year_asm_detail where bonus_number"}
            Exec("delete from " & t & " like 'T25-ASM%'")
        Next
        Exec("insert into scheme_bonus_year_asm (bonus_number, year_awal_interval1, bulan_awal_interval1, year_akhir_interval1, bulan_akhir_interval1, target_per_bulan_interval1, year_awal_interval2, bulan_awal_interval2, year_akhir_interval2, bulan_akhir_interval2, target_per_bulan_interval2) values ('T25-ASMY', 2025, 'January', 2025, 'June', 500000, 2025, 'July', 2025, 'December', 500000)")
        Exec("insert into scheme_bonus_year_asm_detail (bonus_number, jumlah_team, masa_6bulan_100_bonus, masa_6bulan_125_bonus, masa_6bulan_150_bonus, masa_6bulan_value_cummulative, masa_12bulan_value_cummulative) values ('T25-ASMY', 1, 100000, 125000, 150000, '0', '1'), ('T25-ASMY', 20, 900000, 900000, 900000, '0', '1')")
        For Each a In {"T25-ASM1|600,600,600,600,600,600,600,600,600,600,600,100", "T25-ASM2|600,600,100,600,600,600,600,600,100,600,600,600", "T25-ASM3|700,700,700,700,700,700,510,510,510,510,510,510"}
            Dim x = a.Split("|"c)
            Exec("insert into sales_asm (asm_code, asm_name) values (@p0, @p0)", x(0))
            For m = 1 To 12
                Exec("insert into entry_actual_of_sales (nomor_sales_order, deli_date, status_actual_of_sales, asm_code, tm_code) values (@p0, @p1, '1', @p2, @p2)", x(0) & "-" & m, New Date(2025, m, 10), x(0))
                Exec("insert into entry_actual_of_sales_item (nomor, unit_price) values (@p0, @p1)", x(0) & "-" & m, CInt(x(1).Split(","c)(m - 1)) * 1000)
            Next
        Next
        Exec("insert into sales_asm (asm_code, asm_name) values ('T25-ASM4', 'T25-ASM4')")
        Dim f = OpenFromMenu(Of ZalneLia.incentive_bonus_asm)(AdminMenu().ButtonItem136)
        Isi(f, "CheckBox3=0", "CheckBox6=1", "ComboBox10=T25-ASMY")
        For Each a In {"all|T25-ASM1|100.000", "all|T25-ASM2|0", "all|T25-ASM3|125.000", "T25-ASM1|T25-ASM1|100.000"}
            Dim x = a.Split("|"c)
            Isi(f, "ComboBox1=" & x(0))
            Klik(f, "Button1")
            Assert.Equal("Bonus : " & x(2), BonusEnamBulan(f.ListView1, x(1)))
            If x(1) = "T25-ASM3" Then Assert.Equal({"125.000", "0"}, {Ringkas(f, "T25-ASM3")(12), Ringkas(f, "T25-ASM4")(12)})
        Next
        Exec("delete from entry_actual_of_sales where nomor_sales_order like 'T25-ASM%'")   ' the sales-flow reports list one page
    End Sub

    ' A S M, Process by Period for one manager (the list's code is taken as the TM code): T22-TM1
    ' sells 600.000 in March 2025; the bonus scheme T22-TB has no target row (target 0) and one
    ' highest-reference tier reached at 100: bonus 90.000, bonus extra 5.000. The row shows both, as
    ' the all-managers path does.
    <Fact> Public Sub IncentiveBonusAsm_ProcessByPeriod_OneManagerWithoutTarget()
        For Each t In {"sales_asm where asm_code", "sales_tm where kode_tm", "entry_actual_of_sales where nomor_sales_order", "entry_actual_of_sales_item where nomor", "scheme_bonus_tm_target where bonus_number", "scheme_bonus_asm where bonus_number", "scheme_bonus_tm where bonus_number"}
            Exec("delete from " & t & " like 'T22-%'")
        Next
        Exec("insert into scheme_bonus_tm_target (bonus_number, bonus) values ('T22-AT', 500000)")
        Exec("insert into scheme_bonus_tm (bonus_number, acuan_nilai_tertinggi, sampai_achievement, bonus, bonus_extra) values ('T22-TB', 1, 100, 90000, 5000)")
        Exec("insert into scheme_bonus_asm (bonus_number) values ('T22-TB')")
        Exec("insert into sales_asm (asm_code, asm_name) values ('T22-TM1', 'TM T22')")
        Exec("insert into sales_tm (kode_tm, nama_tm) values ('T22-TM1', 'TM T22')")
        Exec("insert into entry_actual_of_sales (nomor_sales_order, deli_date, status_actual_of_sales, tm_code) values ('T22-TM1-SO', '2025-03-10', '1', 'T22-TM1')")
        Exec("insert into entry_actual_of_sales_item (nomor, total) values ('T22-TM1-SO', 600000)")
        Dim f = OpenFromMenu(Of ZalneLia.incentive_bonus_asm)(AdminMenu().ButtonItem136)
        Isi(f, "CheckBox3=1", "ComboBox1=T22-TM1", "ComboBox2=T22-AT", "ComboBox7=T22-TB")
        f.DateTimePicker1.Value = New Date(2025, 3, 1)
        f.DateTimePicker2.Value = New Date(2025, 3, 31)
        Klik(f, "Button3")
        Dim row = f.ListView1.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "T22-TM1")
        Assert.Equal({"600.000", "90.000", "0", "5.000"}, row.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Skip(3).Take(4).Select(Function(c) c.Text).ToArray())
    End Sub

    ' Delivery Product, March 2025: T21-DL1 delivered 3 + 2 = 5 products at 1.500 a product:
    ' summary "Bonus " and Total 7.500 (not the rate 1.500).
    <Fact> Public Sub IncentiveBonusDelivery_Process_SummaryTakesTheBonus()
        For Each t In {"deliveryman where deliveryman_code", "billing where nomor_sales_order", "entry_actual_of_sales_item where nomor", "scheme_incentive_delivery where incentive_number"}
            Exec("delete from " & t & " like 'T21-DL%'")
        Next
        Exec("insert into deliveryman (deliveryman_code, deliveryman_name) values ('T21-DL1', 'Antar T21')")
        Exec("insert into scheme_incentive_delivery (incentive_number, incentive) values ('T21-DLS', 1500)")
        Exec("insert into billing (nomor_sales_order, deli_date, deliveryman_code) values ('T21-DL1-B1', '2025-03-10', 'T21-DL1')")
        Exec("insert into entry_actual_of_sales_item (nomor, quantity) values ('T21-DL1-B1', 3), ('T21-DL1-B1', 2)")
        Dim f = OpenFromMenu(Of ZalneLia.incentive_bonus_delivery)(AdminMenu().ButtonItem164)
        Isi(f, "CheckBox1=1", "ComboBox5=T21-DLS", "ComboBox1=all", "ComboBox11=March", "TextBox2=2025")
        Klik(f, "Button1")
        Assert.Equal({"T21-DL1", "Antar T21", "0", "0", "7.500", "0", "0", "0", "0", "7.500"}, Ringkas(f, "T21-DL1"))
    End Sub
End Class
