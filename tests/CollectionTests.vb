' Collection: the LHI and its collection for printed kwitansi, their posting onto the
' instalments, the bank deposit, the collector assignment and the collection reports.
Public Class CollectionTests : Implements IDisposable

    ' each test leaves the program at its sign-in screen (Switch User), as the sign-in tests expect to find it
    Public Sub Dispose() Implements IDisposable.Dispose
        If Application.OpenForms.OfType(Of ZalneLia.Menu_Utama)().Any() Then ClickItem(ZalneLia.My.Forms.Menu_Utama.ButtonItem38)
    End Sub

    ' runs act once on the first shown form of type T (a modal dialog the code under test opens)
    Private Shared Sub OnShown(Of T As Form)(act As Action(Of T))
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible)
                                If f Is Nothing Then Exit Sub
                                tm.Stop()
                                act(f)
                            End Sub
        tm.Start()
    End Sub

    ' answers the supervisor-key dialog with the key the Keygen screen gives for its code, or a wrong one
    Private Shared Sub Key(right As Boolean)
        OnShown(Of generate_activate)(Sub(g)
                                          g.TextBox2.Text = If(right, ZalneLia.connect.EncryptString(Mid(g.TextBox1.Text, 4)), "wrong")
                                          g.Button3.PerformClick()
                                          If g.Visible Then g.Button2.PerformClick()
                                      End Sub)
    End Sub

    ' the printed kwitansi of a sale of branch JKT as billing posting and kwitansi approval leave them:
    ' instalment 1 (DP) paid, 2 (due this month) and 3 open at 500.000, collected by col
    Private Shared Sub Billing(so As String, col As String)
        For Each t In {"billing", "billing_detail"}
            Exec("delete from " & t & " where nomor_sales_order = concat('JKT-', @p0)", so)
        Next
        Exec("insert into billing (nomor_sales_order, no_order, invoice_number, customer_code, total, total_installment, status_billing) values (concat('JKT-', @p0), @p0, concat(@p0, '-INV'), concat(@p0, '-C'), 1500000, 3, '0')", so)
        For i = 1 To 3
            Exec("insert into billing_detail (nomor_sales_order, no_order, invoice_number, kuitansi_number, due_date, installment, debet, kredit, balance, cetak_kwitansi, collector_code, customer_code) values (concat('JKT-', @p0), @p0, concat(@p0, '-INV'), concat(@p0, '-KW', @p1), date_add(curdate(), interval @p1 - 2 month), @p1, 500000, @p2, 500000 - @p2, 'true', @p3, concat(@p0, '-C'))", so, i, If(i = 1, 500000, 0), col)
        Next
        Exec("delete from customer where customer_code = concat(@p0, '-C')", so)
        Exec("insert into customer (customer_code, customer_name_mr, cabang) values (concat(@p0, '-C'), 'Budi', 'JKT')", so)
        Exec("delete from operation_collector where kode_collector = @p0", col)
        Exec("insert into operation_collector (kode_collector, nama_collector) values (@p0, 'Kolektor')", col)
        Exec("delete from nomor_bank where bank_number = concat(@p0, '-BANK')", so)
        Exec("insert into nomor_bank (bank_number, cabang, status, deposit, tanggal_create) values (concat(@p0, '-BANK'), 'JKT', '0', 1000000, curdate())", so)
    End Sub

    ' an LHI of collector col and its collection paying the instalments in pays from so's bank number,
    ' as the entry screens save them; nomor is "JKT-" & so
    Private Shared Sub Collection(so As String, col As String, ParamArray pays() As Integer)
        For Each t In {"entry_lembar_hasil_inkaso", "entry_collection", "entry_collection_item"}
            Exec("delete from " & t & " where nomor = concat('JKT-', @p0)", so)
        Next
        Exec("insert into entry_lembar_hasil_inkaso (nomor, nomor_lhi, lhi_date, collector_code, status_LHI) values (concat('JKT-', @p0), concat(@p0, '-LHI'), curdate(), @p1, '0')", so, col)
        Exec("insert into entry_collection (nomor, nomor_lhi, lhi_date, collector_code, bank_number, bank_date, status_LHI) values (concat('JKT-', @p0), concat(@p0, '-LHI'), curdate(), @p1, concat(@p0, '-BANK'), curdate(), '0')", so, col)
        For i = 0 To pays.Length - 1
            Exec("insert into entry_collection_item (nomor, nomor_lhi, customer_code, invoice_number, kwitansi_number, installment, due_date, outstanding, pay) select concat('JKT-', @p0), concat(@p0, '-LHI'), customer_code, invoice_number, kuitansi_number, installment, due_date, balance, @p2 from billing_detail where nomor_sales_order = concat('JKT-', @p0) and installment = @p1", so, i + 2, pays(i))
        Next
    End Sub

    ' ticks the LHI in Collection Posting (opened from the menu) and posts it; gives the messages shown
    Private Shared Function Post(lhi As String) As List(Of String)
        Using mb As New MsgBoxCatcher()
            Dim f = OpenFromMenu(Of process_collection_posting)(AdminMenu().ButtonItem56)
            For Each it As ListViewItem In f.ListView1.Items
                it.Checked = (it.Text = lhi)
            Next
            f.yes1.PerformClick()
            Return mb.Seen
        End Using
    End Function

    Private Shared Function Rows(lv As ListView) As List(Of String)
        Return lv.Items.Cast(Of ListViewItem).Select(Function(it) String.Join("|", it.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToList()
    End Function

    ' the cut-off of this month: weeks ending on the 7th, 14th, 21st, 28th and the last day
    Private Shared Sub CutOff()
        Exec("delete from cut_off_date_collector where year = year(curdate()) and month = month(curdate())")
        Exec("insert into cut_off_date_collector (year, month, starting_date, ending_date, end_of_week1, end_of_week2, end_of_week3, end_of_week4, end_of_week5) values (year(curdate()), month(curdate()), date_format(curdate(), '%Y-%m-01'), last_day(curdate()), date_format(curdate(), '%Y-%m-07'), date_format(curdate(), '%Y-%m-14'), date_format(curdate(), '%Y-%m-21'), date_format(curdate(), '%Y-%m-28'), last_day(curdate()))")
    End Sub

    <Fact>
    Public Sub LhiAndItsCollection_EnteredAndPosted_PayTheInstalmentAndKeepTheRemainder()
        Billing("T14A", "T14-COLA")
        For Each t In {"entry_lembar_hasil_inkaso", "entry_lembar_hasil_inkaso_item", "entry_collection", "entry_collection_item"}
            Exec("delete from " & t & " where nomor_lhi = 'T14A-LHI'")
        Next
        Using mb As New MsgBoxCatcher()
            ' Entry > Lembar Hasil Inkaso > Add: the branch, the sheet number and the collector, whose open kwitansi it lists
            Dim lhi = OpenFromMenu(Of entry_lembar_hasil_inkaso)(AdminMenu().ButtonItem54)
            OnShown(Of pilihan_cabang)(Sub(p)
                                           p.ComboBox1.SelectedItem = "Cabang Jakarta"
                                           OnShown(Of entry_lembar_hasil_inkaso_item)(Sub(f)
                                                                                          f.TextBox1.Text = "T14A-LHI"
                                                                                          f.TextBox5.Text = "T14-COLA"
                                                                                          Raise(f.TextBox5, "OnValidated", EventArgs.Empty)
                                                                                          f.simpan.PerformClick()
                                                                                      End Sub)
                                           p.ok.PerformClick()
                                       End Sub)
            lhi.tambah.PerformClick()
            Dim nomor = CStr(Scalar("select nomor from entry_lembar_hasil_inkaso where nomor_lhi = 'T14A-LHI'"))
            Assert.StartsWith("JKT-", nomor)
            Assert.Equal(1000000.0, CDbl(Scalar("select sum(outstanding) from entry_lembar_hasil_inkaso_item where nomor = @p0", nomor)))
            ' Entry > Collection > Add: the sheet from lhi_list (sorted by number, descending, and searched, beside sheet T14A-LHJ), the bank number, 200.000 paid on the first kwitansi
            Exec("delete from entry_lembar_hasil_inkaso where nomor_lhi = 'T14A-LHJ'")
            Exec("insert into entry_lembar_hasil_inkaso (nomor, nomor_lhi, lhi_date, collector_code, status_LHI) values ('JKT-T14A-X', 'T14A-LHJ', curdate(), 'T14-COLA', '0')")
            Dim col = OpenFromMenu(Of entry_collection)(AdminMenu().ButtonItem55)
            OnShown(Of pilihan_cabang)(Sub(p)
                                           p.ComboBox1.SelectedItem = "Cabang Jakarta"
                                           OnShown(Of lhi_list)(Sub(l)
                                                                    OnShown(Of entry_collection_item)(Sub(f)
                                                                                                          f.ComboBox1.Text = "T14A-BANK"
                                                                                                          f.ListView1.Items(0).Selected = True
                                                                                                          f.TextBox7.Text = "200.000"
                                                                                                          Raise(f.TextBox7, "OnValidated", EventArgs.Empty)
                                                                                                          f.simpan.PerformClick()
                                                                                                      End Sub)
                                                                    Raise(l.ListView1, "OnColumnClick", New ColumnClickEventArgs(0))
                                                                    Raise(l.ListView1, "OnColumnClick", New ColumnClickEventArgs(0))
                                                                    l.TextBox33.Text = "T14A-LH"
                                                                    l.Cari.PerformClick()
                                                                    l.ListView1.Items.Cast(Of ListViewItem).First(Function(it) it.Text = "T14A-LHI").Selected = True
                                                                    Raise(l.ListView1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
                                                                End Sub)
                                           p.ok.PerformClick()
                                       End Sub)
            col.tambah.PerformClick()
            Exec("delete from entry_lembar_hasil_inkaso where nomor_lhi = 'T14A-LHJ'")
            Assert.Equal(200000.0, CDbl(Scalar("select sum(pay) from entry_collection_item where nomor = @p0 and kwitansi_number = 'T14A-KW2'", nomor)))
            Assert.Empty(mb.Seen)
        End Using
        Assert.Empty(Post("T14A-LHI"))
        Assert.Equal("200000|300000|T14A-LHI", CStr(Scalar("select concat(kredit, '|', balance, '|', lhi_no) from billing_detail where kuitansi_number = 'T14A-KW2'")))
        Assert.Equal(500000.0, CDbl(Scalar("select balance from billing_detail where kuitansi_number = 'T14A-KW3'")))
        Assert.Equal("0", Scalar("select status_billing from billing where nomor_sales_order = 'JKT-T14A'"))
        Assert.Equal("1", Scalar("select status_LHI from entry_collection where nomor_lhi = 'T14A-LHI'"))
        Assert.Equal(Today, CDate(Scalar("select last_payment_date from customer where customer_code = 'T14A-C'")))
    End Sub

    <Fact>
    Public Sub Posting_PaysEachInstalmentOnce_ClosesAPaidBilling_AndRefusesAnotherCollectorsKwitansi()
        Billing("T14B", "T14-COL")
        Collection("T14B", "T14-COL", 500000, 500000)
        Assert.Empty(Post("T14B-LHI"))
        Assert.Equal(0.0, CDbl(Scalar("select sum(balance) from billing_detail where nomor_sales_order = 'JKT-T14B'")))
        Assert.Equal("1", Scalar("select status_billing from billing where nomor_sales_order = 'JKT-T14B'"))
        ' the same items posted again under the same sheet number pay nothing more
        Exec("update entry_collection set status_LHI = '0' where nomor_lhi = 'T14B-LHI'")
        Post("T14B-LHI")
        Assert.Equal(1500000.0, CDbl(Scalar("select sum(kredit) from billing_detail where nomor_sales_order = 'JKT-T14B'")))
        ' an instalment after the DP is collected only by its own collector
        Billing("T14C", "T14-COL")
        Collection("T14C", "T14-OTHER", 100000)
        Assert.Contains("Please check bank number/bank date and kwitansi/collector and amount of pay", Post("T14C-LHI"))
        Assert.Equal(500000.0, CDbl(Scalar("select balance from billing_detail where kuitansi_number = 'T14C-KW2'")))
        Assert.Equal("0", Scalar("select status_LHI from entry_collection where nomor_lhi = 'T14C-LHI'"))
        ' a sheet without its bank number is not posted
        Billing("T14E", "T14-COL")
        Collection("T14E", "T14-COL", 500000)
        Exec("update entry_collection set bank_number = '' where nomor_lhi = 'T14E-LHI'")
        Assert.Contains("Please check bank number/bank date and kwitansi/collector and amount of pay", Post("T14E-LHI"))
        Assert.Equal(500000.0, CDbl(Scalar("select balance from billing_detail where kuitansi_number = 'T14E-KW2'")))
    End Sub

    Private Shared Function OpenDeposits(item As Object) As setoran_bank_checking
        Exec("delete from master_bank where kode_bank = 'T14B'")
        Exec("insert into master_bank (kode_bank, nama_bank) values ('T14B', 'Bank T14')")
        Exec("delete from master_rekening_bank where kode_bank = 'T14B'")
        Exec("insert into master_rekening_bank (kode_bank, nomor_rekening, atas_nama) values ('T14B', '123-T14', 'PT')")
        Exec("delete from setoran_bank_checking where nomor_rekening = '123-T14'")
        Return OpenFromMenu(Of setoran_bank_checking)(item)
    End Function

    ' a deposit of 250.000 (or the amount given) saved on the screen, then tied to so's bank number
    Private Shared Function Deposit(dep As setoran_bank_checking, so As String, Optional amount As String = "250000") As String
        dep.tambah.PerformClick()
        dep.TextBox2.Text = amount
        dep.ComboBox1.Text = "T14B - 123-T14"
        dep.ComboBox2.Text = "JKT - Cabang Jakarta"
        dep.simpan.PerformClick()
        Dim no = CStr(Scalar("select nomor_urut_setoran from setoran_bank_checking where nomor_rekening = '123-T14'"))
        Exec("update nomor_bank set no_deposit = @p0 where bank_number = concat(@p1, '-BANK')", no, so)
        dep.ListView1.Items.Cast(Of ListViewItem).First(Function(it) it.Text = no).Selected = True
        Return no
    End Function

    <Fact>
    Public Sub Deposit_IsSavedForTheBranch_AndSettledByTheCollectionsPostedOnItsBankNumbers()
        Billing("T14D", "T14-COL")
        Collection("T14D", "T14-COL", 200000)
        Post("T14D-LHI")
        Using mb As New MsgBoxCatcher()
            Dim dep = OpenDeposits(AdminMenu().ButtonItem238)
            Dim no = Deposit(dep, "T14D")
            Assert.Matches("^JKT - \d{4} - \d{6}$", no)
            ClickItem(dep.ButtonItem4)   ' Calculate
            Assert.Equal("JKT|0|250000|200000|50000", CStr(Scalar("select concat(cabang, '|', status, '|', jumlah_setoran_bank, '|', jumlah_pelunasan, '|', margin) from setoran_bank_checking where nomor_urut_setoran = @p0", no)))
            Assert.Contains(Rows(dep.ListView1), Function(r) r.StartsWith(no & "|") AndAlso r.Contains("|200.000|50.000|"))
            Assert.Empty(mb.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub Deposit_AboveTheIntegerRange_IsSavedAndListed()
        Using mb As New MsgBoxCatcher()
            Dim dep = OpenDeposits(AdminMenu().ButtonItem238)
            Dim no = Deposit(dep, "T14X", "3000000000")
            Assert.Equal(3000000000.0, Scalar("select jumlah_setoran_bank from setoran_bank_checking where nomor_urut_setoran = @p0", no))
            Assert.Contains(Rows(dep.ListView1), Function(r) r.StartsWith(no & "|") AndAlso r.Contains("|3.000.000.000|"))
            Assert.Empty(mb.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub Deposit_WithAMargin_ClosesOnlyWithTheSupervisorKey_WhenDepositCheckIsOn()
        Billing("T14E", "T14-COL")
        Collection("T14E", "T14-COL", 250000)
        Post("T14E-LHI")
        Try
            AdminMenu().LabelItem1.Text = "1"   ' what sign-in takes from master_login.deposit_check = '1'
            Using mb As New MsgBoxCatcher()
                Dim dep = OpenDeposits(AdminMenu().ButtonItem238)
                Dim no = Deposit(dep, "T14E")
                Key(False)
                ClickItem(dep.ButtonItem5)   ' Close: the margin is the whole 250.000 until it is calculated
                Assert.Contains("Sorry, Key Code is wrong", mb.Seen)
                Assert.Equal("0", Scalar("select status from setoran_bank_checking where nomor_urut_setoran = @p0", no))
                dep.ListView1.Items.Cast(Of ListViewItem).First(Function(it) it.Text = no).Selected = True
                ClickItem(dep.ButtonItem4)   ' Calculate: 250.000 posted on its bank number, margin 0
                dep.ListView1.Items.Cast(Of ListViewItem).First(Function(it) it.Text = no).Selected = True
                mb.CloseForms.Add("generate_activate")   ' no key is asked now; were it asked, it would go unanswered
                ClickItem(dep.ButtonItem5)
                Assert.Equal("1", Scalar("select status from setoran_bank_checking where nomor_urut_setoran = @p0", no))
            End Using
        Finally
            AdminMenu().LabelItem1.Text = "0"
        End Try
    End Sub

    <Fact>
    Public Sub DepositOfBranch_TakesItsRightsFromItsOwnMenuItem()
        Dim menu = AdminMenu()
        Dim tags = {menu.ButtonItem238.Tag, menu.ButtonItem240.Tag}
        Try
            menu.ButtonItem240.Tag = "0|1|1|1|1"
            Using mb As New MsgBoxCatcher()
                Assert.False(OpenFromMenu(Of setoran_bank_checking_branch)(menu.ButtonItem240).tambah.Enabled)
                Assert.True(OpenFromMenu(Of setoran_bank_checking)(menu.ButtonItem238).tambah.Enabled)
            End Using
        Finally
            menu.ButtonItem238.Tag = tags(0) : menu.ButtonItem240.Tag = tags(1)
        End Try
    End Sub

    <Fact>
    Public Sub CollectorAssignment_SwitchesTheOpenInstalmentsToTheNewCollector()
        Billing("T14F", "T14-OLD")
        Using mb As New MsgBoxCatcher()
            Dim f = OpenFromMenu(Of maintenance_collection)(AdminMenu().ButtonItem89)
            f.tambah.PerformClick()
            f.RadioButton2.Checked = True
            f.ComboBox11.Text = "T14-OLD"
            f.ComboBox17.Text = "T14-NEW"
            f.ComboBox12.Text = "T14-SPV"
            f.simpan.PerformClick()
            Assert.Contains("Done", mb.Seen)
            Assert.Contains(Rows(f.ListView1), Function(r) r.Contains("collector assignment [collector T14-OLD to T14-NEW]"))
        End Using
        Assert.Equal("T14-NEW|T14-SPV|2", CStr(Scalar("select concat(collector_code, '|', spv_code, '|', count(*)) from billing_detail where nomor_sales_order = 'JKT-T14F' and balance <> 0 group by collector_code, spv_code")))
        Assert.Equal("T14-OLD", Scalar("select collector_code from billing_detail where nomor_sales_order = 'JKT-T14F' and installment = 1"))
    End Sub

    <Fact>
    Public Sub CollectionAnalysis_ViewsTheCollections_LocksTheTargetForCustomerCA_AndUnlocksWithTheKey()
        CutOff()
        Billing("T14G", "T14-COL")
        Collection("T14G", "T14-COL", 200000)
        Post("T14G-LHI")
        Dim month = Today.ToString("MMMM", Globalization.CultureInfo.InvariantCulture)
        Exec("delete from collection_target_key where month = @p0 and cabang = 'JKT'", month)
        Exec("delete from outstanding_collection_lock where month = @p0 and cabang = 'JKT'", month)
        Exec("delete from outstanding_collection_detail_lock where month = @p0 and cabang = 'JKT'", month)
        Using mb As New MsgBoxCatcher()
            mb.CloseForms.Add("form_cetak")
            Dim r = OpenFromMenu(Of report_collection_analysis)(AdminMenu().ButtonItem88)
            r.ComboBox5.SelectedItem = "Cabang Jakarta"
            r.ComboBox2.Text = month : r.ComboBox3.Text = "All" : r.ToolStripComboBox1.Text = "All"
            r.Button1.PerformClick()
            Assert.Contains(Rows(r.ListView1), Function(x) x.StartsWith("T14G-LHI|") AndAlso x.EndsWith("|T14-COL|Kolektor|T14G-BANK|" & Format(Today, "dd/MM/yyyy") & "|200.000|Done"))
            r.ComboBox1.Text = "Collection Target"
            r.Button1.PerformClick()
            Assert.Contains(Rows(r.ListView1), Function(x) x.StartsWith(month & "|" & Today.Year & "|T14-COL|Kolektor||CA|"))
            r.Button4.PerformClick()   ' Lock
            Assert.Contains("Done !!!", mb.Seen)
            Assert.Equal(CLng(r.ListView1.Items.Count), CLng(Scalar("select count(*) from collection_target_key where month = @p0 and cabang = 'JKT'", month)))
            ' Report > Customer CA lists the customers of the locked month's CA target
            Dim ca = OpenFromMenu(Of report_customer_ca)(AdminMenu().ButtonItem203)
            ca.ComboBox2.Text = month : ca.TextBox2.Text = "1" : ca.TextBox4.Text = "12"
            ca.Button2.PerformClick()
            Assert.Contains(Rows(ca.ListView1), Function(x) x.Contains("|T14G-C|"))
            r = OpenFromMenu(Of report_collection_analysis)(AdminMenu().ButtonItem88)
            r.ComboBox5.SelectedItem = "Cabang Jakarta"
            r.ComboBox2.Text = month : r.ComboBox1.Text = "Collection Target"
            Key(False)
            r.Button5.PerformClick()   ' Unlock
            Assert.NotEqual(0L, CLng(Scalar("select count(*) from collection_target_key where month = @p0 and cabang = 'JKT'", month)))
            Key(True)
            r.Button5.PerformClick()
            Assert.Equal(0L, CLng(Scalar("select count(*) from collection_target_key where month = @p0 and cabang = 'JKT'", month)))
            ' Print of Bukti Rekapitulasi Penjualan goes to its report class
            r.ComboBox1.Text = "Bukti Rekapitulasi Penjualan"
            r.Button2.PerformClick()
            Assert.Contains("report_collection_analysis_brp", ZalneLia.My.Forms.form_cetak.CrystalReportViewer2.SummaryText)
        End Using
    End Sub

    <Fact>
    Public Sub CollectionAnalysisCopies_ViewTheCollectionsToo()
        CutOff()
        Billing("T14H", "T14-COL")
        Collection("T14H", "T14-COL", 100000)
        Using mb As New MsgBoxCatcher()
            AdminMenu()
            Dim a As New report_collection_analysis_back
            a.Show()
            a.TextBox3.Text = Today.Year : a.ComboBox2.SelectedIndex = Today.Month - 1 : a.ComboBox3.Text = "All" : a.ToolStripComboBox1.Text = "All"
            a.Button1.PerformClick()
            Assert.Contains(Rows(a.ListView1), Function(x) x.StartsWith("T14H-LHI|"))
            a.Close()
            Dim b As New report_collection_analysis_back2
            b.Show()
            b.TextBox3.Text = Today.Year : b.ComboBox2.SelectedIndex = Today.Month - 1 : b.ComboBox3.Text = "All" : b.ToolStripComboBox1.Text = "All"
            b.Button1.PerformClick()
            Assert.Contains(Rows(b.ListView1), Function(x) x.StartsWith("T14H-LHI|"))
            b.Close()
        End Using
    End Sub

    ' Operational Collection Target lists the month's locked target: one row of T14-COL, CA, 2 kwitansi of 1
    ' customer, 800.000, which stands under Total (not under a week column of the operational layout)
    <Fact>
    Public Sub CollectionAnalysis_OperationalTarget_ShowsTheLockedRowsUnderTheirHeaders()
        CutOff()
        Dim month = Today.ToString("MMMM", Globalization.CultureInfo.InvariantCulture)
        Exec("delete from collection_target_key where month = @p0 and cabang = 'JKT'", month)
        Exec("insert into collection_target_key (month, year, collector_code, collector_name, category, jml_kwt, jml_acc, total, cabang) values (@p0, year(curdate()), 'T14-COL', 'Kolektor', 'CA', '2', '1', 800000, 'JKT')", month)
        Using mb As New MsgBoxCatcher()
            Dim r = OpenFromMenu(Of report_collection_analysis)(AdminMenu().ButtonItem88)
            r.ComboBox5.SelectedItem = "Cabang Jakarta"
            r.ComboBox2.Text = month : r.ComboBox3.Text = "All" : r.ToolStripComboBox1.Text = "All"
            r.ComboBox1.Text = "Operational Collection Target"
            r.Button1.PerformClick()
            Assert.Equal("Month|Year|Collection Code|Collection Name|Invoice Number|Category|Jumlah Kwitansi|Jumlah Acc|Total", String.Join("|", r.ListView1.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text)))
            Assert.Equal({month & "|" & Today.Year & "|T14-COL|Kolektor||CA|2|1|800.000"}, Rows(r.ListView1))
        End Using
    End Sub

    <Fact>
    Public Sub Reports_ShowTheSheet_TheCollection_TheBankNumber_AndTheDeposit()
        CutOff()
        Billing("T14J", "T14-COL")
        Collection("T14J", "T14-COL", 200000)
        Post("T14J-LHI")
        Exec("delete from setoran_bank_checking where nomor = 'JKT-T14J'")
        Exec("insert into setoran_bank_checking (nomor, nomor_urut_setoran, tanggal_bank, jumlah_setoran_bank, kode_bank, nomor_rekening, cabang, status) values ('JKT-T14J', 'JKT - T14J', curdate(), 250000, 'T14B', '123-T14J', 'JKT', '0'), ('JKT-T14J', 'JKT - T14J2', curdate(), 5000, 'T14B', '123-T14J', 'JKT', '2')")
        Using mb As New MsgBoxCatcher()
            Dim lhi = OpenFromMenu(Of report_lhi)(AdminMenu().ButtonItem76)
            lhi.ToolStripComboBox1.Text = "Done" : lhi.Button1.PerformClick()
            Assert.Contains(Rows(lhi.ListView1), Function(x) x.StartsWith("T14J-LHI|") AndAlso x.EndsWith("|T14-COL|Kolektor|Done"))
            Dim cl = OpenFromMenu(Of report_collection_closing)(AdminMenu().ButtonItem83)
            cl.ToolStripComboBox1.Text = "All" : cl.Button1.PerformClick()
            Assert.Contains(Rows(cl.ListView1), Function(x) x.StartsWith("T14J-LHI|") AndAlso x.Contains("|T14J-BANK|"))
            Dim bn = OpenFromMenu(Of report_nomor_bank)(AdminMenu().ButtonItem251)
            bn.ToolStripComboBox1.Text = "All" : bn.Button1.PerformClick()
            Assert.Contains(Rows(bn.ListView1), Function(x) x.StartsWith("T14J-BANK|"))
            Dim sb = OpenFromMenu(Of report_setoran_bank_checking)(AdminMenu().ButtonItem252)
            sb.ToolStripComboBox1.Text = "All" : sb.Button1.PerformClick()
            Assert.Contains(Rows(sb.ListView1), Function(x) x.StartsWith("JKT - T14J|") AndAlso x.Contains("|250.000|"))
            Assert.Contains(Rows(sb.ListView1), Function(x) x.StartsWith("JKT - T14J2|") AndAlso x.EndsWith("|Cancel|JKT"))
        End Using
    End Sub
End Class
