' Sales, inventory and analysis reports, and the inventory / demokit / furniture postings.
' The rows are made here with the columns the sales-flow postings write (status 0 Process .. 4 Posting,
' nomor "<branch>-..."), in March 2031, whose sales cut-off period is made here too.
Friend Module ReportData
    ' Branch JKT rows the cabang user sees, one PST row he must not see, and one row of each backup table.
    Friend Sub SalesFlow()
        For Each t In {"entry_sales_order", "entry_sales_order_item", "entry_sales_order_backup", "entry_sales_order_item_backup"}
            Exec("delete from " & t & " where nomor like '%-T15-%'")
        Next
        For Each t In {"entry_verificator_assignment", "entry_post_verification_order", "entry_deliveryman_assignment", "entry_actual_of_sales"}
            Exec("delete from " & t & " where nomor_sales_order like '%-T15-%'")
            Exec("delete from " & t & "_backup where nomor_sales_order like '%-T15-%'")
        Next
        Exec("delete from entry_actual_of_sales_item where nomor like '%-T15-%'")
        Exec("delete from entry_actual_of_sales_item_backup where nomor like '%-T15-%'")
        Exec("delete from cut_off_date_sales where year = 2031")
        Masters()
        Exec("insert into customer (customer_code, customer_name_mr, customer_name_mrs, address1, address2, kode_provinsi, kode_kabupaten, kode_kecamatan, kode_desa, cabang) values ('T15-C1', 'Budi T15', 'Ani T15', 'Jl. Melati 15', 'Bogor', 'T15P', 'T15K', 'T15KC', 'T15D', 'JKT')")
        Exec("insert into cut_off_date_sales (year, month, starting_date, ending_date, end_of_week1, end_of_week2, end_of_week3, end_of_week4, end_of_week5) values (2031, '3', '2031-03-01', '2031-03-31', '2031-03-07', '2031-03-14', '2031-03-21', '2031-03-28', '2031-03-31'), (2031, '4', '2031-04-01', '2031-04-30', '2031-04-07', '2031-04-14', '2031-04-21', '2031-04-28', '2031-04-30')")
        For Each r In {({"JKT-T15-1", "T15-SO1", "2031-03-10", "2031-03-12", ""}), ({"PST-T15-2", "T15-SO2", "2031-03-11", "2031-03-20", ""}), ({"JKT-T15-3", "T15-SO3", "2031-03-10", "2031-03-12", "_backup"})}
            Dim b = r(4)
            Exec("insert into entry_sales_order" & b & " (nomor, no_order, order_date, deli_date, customer_code, asm_code, tm_code, db_code, twoinone_code, pd_code, status_sales_order, total, kode_provinsi, kode_kabupaten) values (@p0, @p1, @p2, @p3, 'T15-C1', 'T15-ASM', 'T15-TM', 'T15-DB', 'T15-21', 'T15-PD', '0', 3000000, 'T15P', 'T15K')", r(0), r(1), r(2), r(3))
            Exec("insert into entry_sales_order_item" & b & " (nomor, no_urut, product_code, product_name, quantity, unit_price, total) values (@p0, 1, 'T15-P1', 'Kompor T15', 2, 1500000, 3000000)", r(0))
            Exec("insert into entry_verificator_assignment" & b & " (nomor_sales_order, no_order, spv_code, coordinator_code, verificator_code, veri_date, status_verificator, customer_code, deli_date, sp_date) values (@p0, @p1, 'T15-SPV', 'T15-CO', 'T15-VER', @p2, '0', 'T15-C1', @p3, @p2)", r(0), r(1), r(2), r(3))
            Exec("insert into entry_post_verification_order" & b & " (nomor_sales_order, no_order, spv_code, coordinator_code, verificator_code, collector_code, veri_date, due_date, status_post_verificator, customer_code, deli_date, sp_date) values (@p0, @p1, 'T15-SPV', 'T15-CO', 'T15-VER', 'T15-COL', @p2, '2031-04-12', '0', 'T15-C1', @p3, @p2)", r(0), r(1), r(2), r(3))
            Exec("insert into entry_deliveryman_assignment" & b & " (nomor_sales_order, no_order, deliveryman_code, helper_code, deli_date, truck_number, no_spb, no_ro, status_deliveryman_assignment, customer_code, veri_date, due_date) values (@p0, @p1, 'T15-DM', 'T15-HP', @p3, 'B 15 T', 'SPB15', 'RO15', '0', 'T15-C1', @p2, '2031-04-12')", r(0), r(1), r(2), r(3))
            Exec("insert into entry_actual_of_sales" & b & " (nomor_sales_order, no_order, deliveryman_code, helper_code, warehouse_code, deli_date, due_date, sp_date, veri_date, truck_number, no_spb, no_ro, status_actual_of_sales, total, customer_code, kode_provinsi, kode_kabupaten, kode_kecamatan, kode_desa, spv_code, coordinator_code, verificator_code, collector_code, asm_code, tm_code, db_code, twoinone_code, pd_code) values (@p0, @p1, 'T15-DM', 'T15-HP', 'T15-WH', @p3, '2031-04-12', @p2, @p2, 'B 15 T', 'SPB15', 'RO15', '0', 3000000, 'T15-C1', 'T15P', 'T15K', 'T15KC', 'T15D', 'T15-SPV', 'T15-CO', 'T15-VER', 'T15-COL', 'T15-ASM', 'T15-TM', 'T15-DB', 'T15-21', 'T15-PD')", r(0), r(1), r(2), r(3))
            Exec("insert into entry_actual_of_sales_item" & b & " (nomor, no_urut, product_code, product_name, quantity, unit_price, total) values (@p0, 1, 'T15-P1', 'Kompor T15', 2, 1500000, 3000000)", r(0))
        Next
    End Sub

    ' The names the report lists look up (global1 *_detail), the region of the customer, a warehouse and two products.
    Private Sub Masters()
        For Each t In {"customer where customer_code", "sales_asm where asm_code", "sales_tm where kode_tm", "sales_db where kode_db", "sales_pd where kode_pd", "sales_twoinone where kode_twoinone", "operation_spv where spv_code", "operation_coordinator where kode_coordinator", "operation_verificator where kode_verificator", "deliveryman where deliveryman_code", "helper where helper_code", "warehouse where warehouse_code", "product where product_code", "master_provinsi where kode_provinsi", "master_kabupaten where kode_provinsi", "master_kecamatan where kode_provinsi", "master_desa where kode_provinsi"}
            Exec("delete from " & t & " like 'T15%'")
        Next
        Exec("insert into customer (customer_code, customer_name_mr, customer_name_mrs, address1, address2, kode_provinsi, kode_kabupaten, kode_kecamatan, kode_desa, cabang) values ('T15-C1', 'Budi T15', 'Ani T15', 'Jl. Melati 15', 'Bogor', 'T15P', 'T15K', 'T15KC', 'T15D', 'JKT')")
        Exec("insert into sales_asm (asm_code, asm_name) values ('T15-ASM', 'Asep ASM')")
        Exec("insert into sales_tm (kode_tm, nama_tm) values ('T15-TM', 'Tono TM')")
        Exec("insert into sales_db (kode_db, nama_db) values ('T15-DB', 'Dodi DB')")
        Exec("insert into sales_pd (kode_pd, nama_pd) values ('T15-PD', 'Pepen PD')")
        Exec("insert into sales_twoinone (kode_twoinone, nama_twoinone) values ('T15-21', 'Tuti 2in1')")
        Exec("insert into operation_spv (spv_code, spv_name) values ('T15-SPV', 'Sapto SPV')")
        Exec("insert into operation_coordinator (kode_coordinator, nama_coordinator) values ('T15-CO', 'Komar Koor')")
        Exec("insert into operation_verificator (kode_verificator, nama_verificator) values ('T15-VER', 'Vero Verif')")
        Exec("insert into deliveryman (deliveryman_code, deliveryman_name) values ('T15-DM', 'Dedi Kirim')")
        Exec("insert into helper (helper_code, helper_name) values ('T15-HP', 'Hari Helper')")
        Exec("insert into warehouse (warehouse_code, warehouse_name) values ('T15-WH', 'Gudang T15')")
        Exec("insert into product (product_code, product_name) values ('T15-P1', 'Kompor T15'), ('T15-P2', 'Panci T15')")
        Exec("insert into master_provinsi (kode_provinsi, nama_provinsi) values ('T15P', 'Provinsi T15')")
        Exec("insert into master_kabupaten (kode_provinsi, kode_kabupaten, nama_kabupaten) values ('T15P', 'T15K', 'Kabupaten T15')")
        Exec("insert into master_kecamatan (kode_provinsi, kode_kabupaten, kode_kecamatan, nama_kecamatan) values ('T15P', 'T15K', 'T15KC', 'Kecamatan T15')")
        Exec("insert into master_desa (kode_provinsi, kode_kabupaten, kode_kecamatan, kode_desa, nama_desa) values ('T15P', 'T15K', 'T15KC', 'T15D', 'Desa T15')")
    End Sub

    ' Stock of T15-P1 in T15-WH, and one inventory transaction in Process per type (items of T15-P1), dated 10/03/2031.
    Friend Sub Inventory(ParamArray docs() As String)
        Exec("delete from inventory_product where warehouse_code = 'T15-WH'")
        Exec("insert into inventory_product (warehouse_code, product_code, qty_total, qty_pembelian) values ('T15-WH', 'T15-P1', 100, 100), ('T15-WH', 'T15-P2', 5, 5)")
        Exec("delete from entry_inventory_transactions where no_document like '%-T15-%'")
        Exec("delete from entry_inventory_transactions_item where no_document like '%-T15-%'")
        For Each d In docs
            Dim no = Split(d, "|")(0)
            Exec("insert into entry_inventory_transactions (no_document, type_of_document, document_date, warehouse_code, status) values (@p0, @p1, '2031-03-10', 'T15-WH', '0')", no, Split(d, "|")(1))
            Exec("insert into entry_inventory_transactions_item (no_document, product_code, quantity) values (@p0, 'T15-P1', @p1)", no, CInt(Split(d, "|")(2)))
        Next
    End Sub
End Module

' Answers the dialogs a report opens on the default instances, as the user does: the print choice
' (pilihan_cetak: picks RadioButton Choice, then OK), the print viewer form_cetak and the detail viewers
' (their text or rows are kept, then they are closed).
Friend NotInheritable Class ReportDialogs : Implements IDisposable
    Public Choice As Integer = 1
    Public Printed As String = Nothing
    Public DetailRows As List(Of String) = Nothing
    Private ReadOnly _timer As New Timer() With {.Interval = 50}
    Sub New()
        AddHandler _timer.Tick, AddressOf Tick : _timer.Start()
    End Sub
    Private Sub Tick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible Then Continue For
            If TypeOf f Is ZalneLia.pilihan_cetak Then
                Dim p = CType(f, ZalneLia.pilihan_cetak)
                p.RadioButton1.Checked = Choice = 1 : p.RadioButton2.Checked = Choice = 2
                p.ok.PerformClick()
            ElseIf TypeOf f Is ZalneLia.form_cetak Then
                Printed = CType(f, ZalneLia.form_cetak).CrystalReportViewer2.SummaryText : f.Close()
            ElseIf TypeOf f Is ZalneLia.lihat_detail Then
                Dim d = CType(f, ZalneLia.lihat_detail)
                DetailRows = d.ListView1.Items.Cast(Of ListViewItem)().Concat(d.ListView2.Items.Cast(Of ListViewItem)()).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(x) x.Text))).ToList()
                f.Close()
            End If
        Next
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop() : _timer.Dispose()
    End Sub
End Class

Public Class ReportTests
    ' A control of a screen by its designer name (the sales-flow reports are different classes with the same controls).
    Private Shared Function Ctl(f As Form, name As String) As Object
        Return f.GetType().GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(f)
    End Function

    Private Shared Function Rows(lv As ListView) As List(Of String)
        Return lv.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(x) x.Text))).ToList()
    End Function

    Private Shared Function Open(item As Object) As Form
        Dim menu = ZalneLia.My.Forms.Menu_Utama
        ClickItem(item)
        Application.DoEvents()
        Return CType(menu.Panel1.Controls(0), Form)
    End Function

    ' Status "All", no date range, Existing or Backup data, View.
    Private Shared Function View(f As Form, Optional source As String = "Existing") As List(Of String)
        Ctl(f, "ToolStripComboBox1").Text = "All"
        Ctl(f, "ToolStripComboBox2").Text = source
        Ctl(f, "DateTimePicker1").Checked = False
        Ctl(f, "DateTimePicker2").Checked = False
        Ctl(f, "Button1").PerformClick()
        Return Rows(Ctl(f, "ListView1")).Where(Function(r) r.Contains("T15-SO")).ToList()
    End Function

    Private Shared Function MenuItemOf(n As Integer) As Object
        Dim m = AdminMenu()
        Select Case n
            Case 58 : Return m.ButtonItem58
            Case 64 : Return m.ButtonItem64
            Case 71 : Return m.ButtonItem71
            Case 72 : Return m.ButtonItem72
            Case Else : Return m.ButtonItem73
        End Select
    End Function

    ' Report > Sales Order / Verificator Assignment / Post Veri. Order / Deliveryman Assignment / Actual Of Sales:
    ' each lists the rows of its stage for the existing and the backup data, with the names looked up.
    <Theory>
    <InlineData(58, "T15-SO1|12/03/2031|10/03/2031|T15-C1|Ani T15 / Budi T15|Jl. Melati 15 / Bogor|T15-ASM|Asep ASM|T15-TM|Tono TM|T15-DB|Dodi DB|T15-PD|Pepen PD|T15-21|Tuti 2in1|Process")>
    <InlineData(64, "T15-SO1|T15-SPV|Sapto SPV|T15-CO|Komar Koor|T15-VER|Vero Verif|10/03/2031|Process|")>
    <InlineData(71, "T15-SO1|T15-SPV|Sapto SPV|T15-CO|Komar Koor|T15-VER|Vero Verif|T15-COL||10/03/2031|12/04/2031||Process|")>
    <InlineData(72, "T15-SO1|T15-DM|Dedi Kirim|T15-HP|Hari Helper|B 15 T|SPB15|RO15|12/03/2031|Process|")>
    <InlineData(73, "T15-SO1|T15-DM|Dedi Kirim|T15-HP|Hari Helper|T15-WH|Gudang T15|B 15 T|SPB15|RO15||12/03/2031|12/04/2031|Process||0")>
    Public Sub SalesFlowReport_ListsItsRows_ExistingAndBackup(item As Integer, first As String)
        ReportData.SalesFlow()
        Using mb As New MsgBoxCatcher()
            Dim f = Open(MenuItemOf(item))
            Dim existing = View(f)
            Assert.Equal(first, existing(0))
            Assert.Equal({"T15-SO1", "T15-SO2"}, existing.Select(Function(r) Split(r, "|")(0)))
            Assert.Equal({"T15-SO3"}, View(f, "Backup").Select(Function(r) Split(r, "|")(0)))
            Assert.Empty(mb.Seen)
        End Using
    End Sub

    ' The filters of the sales-flow reports: status, date period (a first date after the second refused),
    ' search field.
    <Fact> Public Sub SalesOrderReport_Filters()
        ReportData.SalesFlow()
        Exec("update entry_sales_order set status_sales_order = '3' where nomor = 'PST-T15-2'")
        Using mb As New MsgBoxCatcher()
            Dim f = CType(Open(AdminMenu().ButtonItem58), ZalneLia.report_sales_order)
            Dim mine = Function() Rows(f.ListView1).Where(Function(r) r.StartsWith("T15-SO")).Select(Function(r) Split(r, "|")(0)).ToList()
            f.DateTimePicker1.Checked = False : f.DateTimePicker2.Checked = False
            f.Button1.PerformClick()                             ' starts on Process
            Assert.Equal({"T15-SO1"}, mine())
            f.ToolStripComboBox1.Text = "Cancel" : f.Button1.PerformClick()
            Assert.Equal({"T15-SO2"}, mine())
            f.ToolStripComboBox1.Text = "All"
            f.DateTimePicker1.Checked = True : f.DateTimePicker2.Checked = True
            f.DateTimePicker1.Value = New Date(2031, 3, 11) : f.DateTimePicker2.Value = New Date(2031, 3, 11)
            f.Button1.PerformClick()
            Assert.Equal({"T15-SO2"}, mine())
            f.DateTimePicker2.Value = New Date(2031, 3, 10)
            f.Button1.PerformClick()
            Assert.Contains("Please Check Order Date Period (The first date is greater than the second date)", mb.Seen)
            f.DateTimePicker1.Checked = False : f.DateTimePicker2.Checked = False
            f.ComboBox1.Text = "ASM Name" : f.TextBox1.Text = "Asep"
            f.ComboBox2.Text = "Order No" : f.TextBox2.Text = "SO1"
            f.Button1.PerformClick()
            Assert.Equal({"T15-SO1"}, mine())
        End Using
    End Sub

    ' Paging: 100 rows a page; next, last, previous and first move the window and the counter.
    <Fact> Public Sub SalesOrderReport_Pages()
        ReportData.SalesFlow()
        Exec("insert into entry_sales_order (nomor, no_order, order_date, deli_date, customer_code, status_sales_order) select concat('JKT-T15-P', seq), concat('T15-SOP', seq), '2031-03-09', '2031-03-12', 'T15-C1', '0' from seq_1_to_100")
        Using mb As New MsgBoxCatcher()
            Dim f = CType(Open(AdminMenu().ButtonItem58), ZalneLia.report_sales_order)
            f.ComboBox1.Text = "Order No" : f.TextBox1.Text = "T15-SO"
            f.ToolStripComboBox1.Text = "All"
            f.DateTimePicker1.Checked = False : f.DateTimePicker2.Checked = False
            f.Button1.PerformClick()
            Assert.Equal("1 - 100 dari 102", f.ToolStripLabel1.Text)
            Assert.Equal(100, f.ListView1.Items.Count)
            Assert.True(f.next1.Enabled)
            f.next1.PerformClick()
            Assert.Equal("101 - 102 dari 102", f.ToolStripLabel1.Text)
            Assert.Equal({"T15-SO1", "T15-SO2"}, Rows(f.ListView1).Select(Function(r) Split(r, "|")(0)))   ' ordered by order date
            f.first1.PerformClick()
            Assert.Equal(100, f.ListView1.Items.Count)
            f.last1.PerformClick()
            Assert.Equal(2, f.ListView1.Items.Count)
            f.previous1.PerformClick()
            Assert.Equal("1 - 100 dari 102", f.ToolStripLabel1.Text)
        End Using
    End Sub

    ' Detail: the selected order opens its detail viewer, from the data source the report shows.
    <Fact> Public Sub SalesOrderAndActualOfSales_Detail_ShowsTheSelectedRecord()
        ReportData.SalesFlow()
        Using mb As New MsgBoxCatcher(), dl As New ReportDialogs()
            Dim so = CType(Open(AdminMenu().ButtonItem58), ZalneLia.report_sales_order)
            View(so, "Backup")
            so.ListView1.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "T15-SO3").Selected = True
            so.ToolStripButton1.PerformClick()
            Assert.Contains("nomor|JKT-T15-3", dl.DetailRows)
            Assert.Contains("JKT-T15-3|1|T15-P1|Kompor T15||2||0||1.500.000|3.000.000|", dl.DetailRows)
            Dim aos = CType(Open(AdminMenu().ButtonItem73), ZalneLia.report_actual_of_sales)
            View(aos)
            aos.ListView1.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "T15-SO2").Selected = True
            aos.ToolStripButton1.PerformClick()
            Assert.Contains("nomor_sales_order|PST-T15-2", dl.DetailRows)
            Assert.Contains("PST-T15-2|1|T15-P1|Kompor T15||2||0||1.500.000|3.000.000|", dl.DetailRows)
        End Using
    End Sub

    ' Print: the choice of pilihan_cetak picks the report file, and form_cetak shows it with the company heading.
    <Fact> Public Sub SalesOrderReport_Print_ReachesTheViewer()
        ReportData.SalesFlow()
        Using mb As New MsgBoxCatcher(), dl As New ReportDialogs()
            Dim f = CType(Open(AdminMenu().ButtonItem58), ZalneLia.report_sales_order)
            f.ToolStripComboBox1.Text = "All"
            f.DateTimePicker1.Checked = False : f.DateTimePicker2.Checked = False
            dl.Choice = 2
            f.Button2.PerformClick()
            Assert.Contains("Title: Print Of Sales Order", dl.Printed)
            Assert.Contains("Report file: entry_sales_order_cetak_2_detail.rpt", dl.Printed)
            Assert.Contains("text100 = ZalneLia ", dl.Printed)
            Assert.Contains("T15-SO1", Rows(f.ListView1).Select(Function(r) Split(r, "|")(0)))
            ' printed from the backup data: the list is the backup table's
            f.ToolStripComboBox2.Text = "Backup"
            f.Button2.PerformClick()
            Assert.Equal({"T15-SO3"}, Rows(f.ListView1).Where(Function(r) r.StartsWith("T15-SO")).Select(Function(r) Split(r, "|")(0)))
        End Using
    End Sub

    ' Report > Post Veri. Order, printed after a search by name (no formula of its own) with the default status.
    <Fact> Public Sub PostVerificationOrder_PrintAfterANameSearch()
        ReportData.SalesFlow()
        Using mb As New MsgBoxCatcher(), dl As New ReportDialogs()
            Dim f = CType(Open(AdminMenu().ButtonItem71), ZalneLia.report_post_verification_order)
            f.ComboBox1.Text = "SPV Name" : f.TextBox1.Text = "Sapto"
            f.DateTimePicker1.Checked = False : f.DateTimePicker2.Checked = False
            f.Button2.PerformClick()
            Assert.Contains("T15-SO1", Rows(f.ListView1).Select(Function(r) Split(r, "|")(0)))
            Assert.Contains("Selection formula:  {entry_post_verification_order.status_post_verificator} = '0'", dl.Printed)
        End Using
    End Sub

    ' A branch user (cabang, branch JKT) sees the rows of his branch only, and his prints are limited to it.
    <Fact> Public Sub BranchUser_SeesAndPrintsHisBranchOnly()
        ReportData.SalesFlow()
        Exec("update entry_actual_of_sales set status_actual_of_sales = '1' where nomor_sales_order like '%-T15-%'")
        ReportData.Inventory("JKT-T15-IT1|pembelian|10", "PST-T15-IT2|pembelian|5")
        Using mb As New MsgBoxCatcher(), dl As New ReportDialogs()
            If ZalneLia.My.Forms.Menu_Utama.Visible Then ClickItem(ZalneLia.My.Forms.Menu_Utama.ButtonItem38)
            SignIn("cabang", "cabang", mb)
            Dim menu = ZalneLia.My.Forms.Menu_Utama
            Dim so = Open(menu.ButtonItem58)
            Assert.Equal({"T15-SO1"}, View(so).Select(Function(r) Split(r, "|")(0)))
            Dim aos = Open(menu.ButtonItem73)
            Assert.Equal({"T15-SO1"}, View(aos).Select(Function(r) Split(r, "|")(0)))

            Dim sa = CType(Open(menu.ButtonItem87), ZalneLia.report_sales_analysis)
            sa.ToolStripComboBox1.Text = "Accept" : sa.TextBox3.Text = "2031" : sa.ComboBox2.Text = "March" : sa.ComboBox3.Text = "All"
            sa.Button2.PerformClick()
            Assert.Equal({"T15-SO1"}, Rows(sa.ListView1).Select(Function(r) Split(r, "|")(0)))
            Assert.Equal(2, CInt(Scalar("select sum(qty_current_month) from sales_analysis_product_interval where tipe_data = 'current' and customer_code = 'T15-C1'")))
            Assert.Contains("Text102 = ZalneLia Cabang Jakarta", dl.Printed)

            Dim pp = CType(Open(menu.ButtonItem195), ZalneLia.report_populasi_product)
            pp.ToolStripComboBox1.Text = "Accept" : pp.TextBox3.Text = "2031" : pp.ComboBox2.Text = "March" : pp.ComboBox3.Text = "All"
            pp.Button2.PerformClick()
            Assert.Equal(2, CInt(Scalar("select sum(qty_current_month) from population_product where tipe_data = 'current' and customer_code = 'T15-C1'")))

            Dim it = CType(Open(menu.ButtonItem95), ZalneLia.report_inventory_transaction)
            it.DateTimePicker1.Checked = False : it.DateTimePicker2.Checked = False
            it.Button2.PerformClick()
            Assert.Equal("||T15-P1|Kompor T15|||||2", Rows(it.ListView1).Single(Function(r) r.StartsWith("||T15-P1")))
            Assert.Contains("Report file: report_inventory_transaction_cetak.rpt", dl.Printed)
            Assert.Contains("Selection formula:  {entry_actual_of_sales.status_actual_of_sales} = '1' and {entry_actual_of_sales.nomor_sales_order} like 'JKT-*'", dl.Printed)
            Assert.Contains("text100 = ZalneLia Cabang Jakarta", dl.Printed)

            Dim ip = CType(Open(menu.ButtonItem91), ZalneLia.process_inventory_transactions_posting)
            Assert.Equal({"JKT-T15-IT1"}, Rows(ip.ListView1).Where(Function(r) r.Contains("-T15-")).Select(Function(r) Split(r, "|")(0)))
            Assert.Empty(mb.Seen)
            ClickItem(menu.ButtonItem38)
        End Using
    End Sub

    ' Report > Inventory Transaction counts the products it lists, not the rows of the first product.
    <Fact> Public Sub InventoryTransaction_CountsTheListedProducts()
        ReportData.SalesFlow()
        Exec("update entry_actual_of_sales set status_actual_of_sales = '1' where nomor_sales_order = 'JKT-T15-1'")
        Exec("insert into entry_actual_of_sales_item (nomor, no_urut, product_code, product_name, quantity, unit_price, total) values ('JKT-T15-1', 2, 'T15-P2', 'Panci T15', 1, 100000, 100000)")
        Using mb As New MsgBoxCatcher()
            Dim it = CType(Open(AdminMenu().ButtonItem95), ZalneLia.report_inventory_transaction)
            it.DateTimePicker1.Checked = True : it.DateTimePicker2.Checked = True
            it.DateTimePicker1.Value = New Date(2031, 3, 12) : it.DateTimePicker2.Value = New Date(2031, 3, 12)
            it.Button1.PerformClick()
            ' Product code, name and quantity under Product Code, Product Name and Sold Out Qty.
            Assert.Equal({"||T15-P1|Kompor T15|||||2", "||T15-P2|Panci T15|||||1"}, Rows(it.ListView1))
            Assert.Equal({"Product Code", "Product Name", "Sold Out Qty"}, {2, 3, 8}.Select(Function(c) it.ListView1.Columns(c).Text))
            Assert.Equal("1 - 2 dari 2", it.ToolStripLabel1.Text)
            Assert.Empty(mb.Seen)
        End Using
    End Sub

    ' Report > Closing Sales: the year lists its sales cut-off periods; the checked periods, or else the year,
    ' choose the orders; no year is refused.
    <Fact> Public Sub SalesClosing_PeriodsFromCutOffDateSales()
        ReportData.SalesFlow()
        Using mb As New MsgBoxCatcher()
            Dim f = CType(Open(AdminMenu().ButtonItem84), ZalneLia.report_sales_closing)
            f.ToolStripComboBox1.Text = "All"
            f.TextBox3.Text = ""
            f.Button1.PerformClick()
            Assert.Contains("Please, Fill of Year", mb.Seen)
            f.TextBox3.Text = "2031"
            Assert.Equal({"March|01/03/2031|31/03/2031|07/03/2031|14/03/2031|21/03/2031|28/03/2031|31/03/2031", "April|01/04/2031|30/04/2031|07/04/2031|14/04/2031|21/04/2031|28/04/2031|30/04/2031"}, Rows(f.ListView2))
            Dim mine = Function() Rows(f.ListView1).Where(Function(r) r.StartsWith("T15-SO")).Select(Function(r) Split(r, "|")(0)).ToList()
            f.Button1.PerformClick()
            Assert.Equal({"T15-SO1", "T15-SO2"}, mine())
            f.ListView2.Items(1).Checked = True
            f.Button1.PerformClick()
            Assert.Empty(mine())
            f.ListView2.Items(0).Checked = True
            f.Button1.PerformClick()
            Assert.Equal({"T15-SO1", "T15-SO2"}, mine())
            f.ComboBox1.Text = "Province Code" : f.TextBox1.Text = "T15P"
            f.Button1.PerformClick()
            Assert.Equal({"T15-SO1", "T15-SO2"}, mine())
        End Using
    End Sub

    ' Report > Sales Analysis: the month's cut-off period and week choose the delivered orders listed and the
    ' figures staged for the print, a Canvas code limits the list; a month without cut-off, or a week without
    ' end, is refused and the screen goes on.
    <Fact> Public Sub SalesAnalysis_ViewAndPrint_ByCutOffWeek()
        ReportData.SalesFlow()
        Exec("update entry_actual_of_sales set status_actual_of_sales = '1' where nomor_sales_order like '%-T15-%'")
        Using mb As New MsgBoxCatcher(), dl As New ReportDialogs()
            Dim f = CType(Open(AdminMenu().ButtonItem87), ZalneLia.report_sales_analysis)
            f.ToolStripComboBox1.Text = "Accept" : f.TextBox3.Text = "2031" : f.ComboBox2.Text = "May"
            f.Button1.PerformClick()
            Assert.Contains("Please check record of cut of date, data not found", mb.Seen)
            f.ComboBox2.Text = "March" : f.ComboBox3.Text = "Week 2"
            f.Button1.PerformClick()
            Assert.Equal({"T15-SO1"}, Rows(f.ListView1).Where(Function(r) r.StartsWith("T15-SO")).Select(Function(r) Split(r, "|")(0)))
            f.ComboBox3.Text = "All"
            f.Button1.PerformClick()
            Assert.Equal({"T15-SO1", "T15-SO2"}, Rows(f.ListView1).Where(Function(r) r.StartsWith("T15-SO")).Select(Function(r) Split(r, "|")(0)))
            f.ComboBox1.Text = "Customer" : f.TextBox1.Text = "T15-C1" : f.ComboBox3.Text = "Week 2"
            dl.Choice = 2
            f.Button2.PerformClick()
            Assert.Equal({"T15-SO1"}, Rows(f.ListView1).Where(Function(r) r.StartsWith("T15-SO")).Select(Function(r) Split(r, "|")(0)))
            Assert.Equal("2|4", CStr(Scalar("select concat(qty_current_week, '|', qty_current_month) from sales_analysis_product_interval where tipe_data = 'current' and customer_code = 'T15-C1' and product_code = 'T15-P1'")))
            Assert.Contains("Report file: report_sales_analysis_customer_item.rpt", dl.Printed)
            Assert.Contains("text100 = 2 , 08/03/2031 - 14/03/2031", dl.Printed)
            Exec("update entry_actual_of_sales set deli_date = '2031-03-01' where nomor_sales_order = 'PST-T15-2'")
            f.ComboBox3.Text = "All" : f.Button2.PerformClick()
            Assert.Equal({"T15-SO1", "T15-SO2"}, Rows(f.ListView1).Where(Function(r) r.StartsWith("T15-SO")).Select(Function(r) Split(r, "|")(0)))
            Exec("update entry_actual_of_sales set canvas_code = if(no_order = 'T15-SO1', 'T15-CV', '') where nomor_sales_order like '%-T15-%'")
            f.ComboBox1.Text = "Salesperson" : f.ComboBox4.Text = "Canvas" : f.TextBox1.Text = "T15-CV"
            f.Button1.PerformClick()
            Assert.Equal({"T15-SO1"}, Rows(f.ListView1).Where(Function(r) r.StartsWith("T15-SO")).Select(Function(r) Split(r, "|")(0)))
            Exec("update cut_off_date_sales set end_of_week1 = '9998-12-31' where year = 2031")
            f.ComboBox3.Text = "Week 2" : f.Button1.PerformClick()
            f.ComboBox5.Text = "Cabang Jakarta"
            Assert.Contains("end of week 1 or end date of week 2 not configure yet", mb.Seen)
        End Using
    End Sub

    ' Report > Sales Analysis, Print refused (no year, no cut-off of the month, a week without its end): the wait
    ' screen the print showed closes with the refusal.
    <Fact> Public Sub SalesAnalysis_PrintRefused_ClosesTheWaitScreen()
        ReportData.SalesFlow()
        Exec("update cut_off_date_sales set end_of_week1 = '9998-12-31' where year = 2031")
        Using mb As New MsgBoxCatcher()
            Dim f = CType(Open(AdminMenu().ButtonItem87), ZalneLia.report_sales_analysis)
            Dim waiting = Function() Application.OpenForms.Cast(Of Form)().Any(Function(x) x.Controls.OfType(Of Label)().Any(Function(l) l.Text = "Please Wait "))
            For Each c In {({"", "March"}), ({"2031", "May"}), ({"2031", "March"})}
                f.TextBox3.Text = c(0) : f.ComboBox2.Text = c(1) : f.ComboBox3.Text = "Week 1"
                f.Button2.PerformClick()
                Assert.False(waiting(), c(0) & " " & c(1))
            Next
            Assert.Equal({"Please, Fill of Year", "Please check record of cut of date, data not found", "end date of week 1 not configure yet"}, mb.Seen)
        End Using
    End Sub

    ' Its copy report_sales_analysis_back, printed for one customer typed in: the week's orders of that
    ' customer are listed and the customer report is printed.
    <Fact> Public Sub SalesAnalysisBack_PrintForACustomerCode_ListsItsOrders()
        ReportData.SalesFlow()
        Exec("update entry_actual_of_sales set status_actual_of_sales = '1' where nomor_sales_order like '%-T15-%'")
        Using mb As New MsgBoxCatcher(), dl As New ReportDialogs()
            AdminMenu()
            Dim f As New ZalneLia.report_sales_analysis_back
            f.Show()
            f.ToolStripComboBox1.Text = "Accept" : f.TextBox3.Text = "2031" : f.ComboBox2.Text = "March"
            f.ComboBox1.Text = "Customer" : f.TextBox1.Text = "T15-C1" : f.ComboBox3.Text = "Week 2"
            dl.Choice = 2
            f.Button2.PerformClick()
            Assert.Equal({"T15-SO1"}, Rows(f.ListView1).Where(Function(r) r.StartsWith("T15-SO")).Select(Function(r) Split(r, "|")(0)))
            Assert.Contains("Report file: report_sales_analysis_customer_item.rpt", dl.Printed)
            f.Close()
        End Using
    End Sub

    ' Report > Population Product: stages the delivered products by region for the print (from the existing or
    ' the backup data) and lists the orders of the same data and period, its first day included; a province
    ' picked lists its regencies, and typed in limits it.
    <Fact> Public Sub PopulationProduct_StagesByRegionAndPrints()
        ReportData.SalesFlow()
        Exec("update entry_actual_of_sales set status_actual_of_sales = '1' where nomor_sales_order like '%-T15-%'")
        Exec("update entry_actual_of_sales_backup set status_actual_of_sales = '1' where nomor_sales_order like '%-T15-%'")
        Using mb As New MsgBoxCatcher(), dl As New ReportDialogs()
            Dim f = CType(Open(AdminMenu().ButtonItem195), ZalneLia.report_populasi_product)
            f.ToolStripComboBox1.Text = "Accept" : f.TextBox3.Text = "2031" : f.ComboBox2.Text = "March" : f.ComboBox3.Text = "All"
            f.ComboBox1.Text = "Kabupaten"
            f.ComboBox8.Text = "Provinsi T15" : Assert.Equal({"Kabupaten T15"}, f.ComboBox7.Items.Cast(Of String)())
            f.ComboBox8.Text = "Provinsi T15" : LostFocus(f.ComboBox8)
            f.ComboBox7.Text = "Kabupaten T15" : LostFocus(f.ComboBox7)
            f.Button2.PerformClick()
            Assert.Equal({"T15-SO1", "T15-SO2"}, Rows(f.ListView1).Where(Function(r) r.StartsWith("T15-SO")).Select(Function(r) Split(r, "|")(0)))
            Assert.Equal("T15P|T15K|4", CStr(Scalar("select concat(kode_provinsi, '|', kode_kabupaten, '|', qty_current_month) from population_product where tipe_data = 'current' and customer_code = 'T15-C1'")))
            Assert.Contains("Report file: report_populasi_product_kabupaten_set.rpt", dl.Printed)
            Exec("update entry_actual_of_sales set deli_date = '2031-03-01' where nomor_sales_order = 'PST-T15-2'")
            f.Button2.PerformClick()
            Assert.Equal({"T15-SO1", "T15-SO2"}, Rows(f.ListView1).Where(Function(r) r.StartsWith("T15-SO")).Select(Function(r) Split(r, "|")(0)))
            f.ToolStripComboBox2.Text = "Backup"
            f.Button2.PerformClick()
            Assert.Equal(2, CInt(Scalar("select qty_current_month from population_product where tipe_data = 'current' and customer_code = 'T15-C1'")))
            Assert.Equal({"T15-SO3"}, Rows(f.ListView1).Where(Function(r) r.StartsWith("T15-SO")).Select(Function(r) Split(r, "|")(0)))
        End Using
    End Sub

    Private Shared Sub LostFocus(c As Control)
        c.GetType().GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ' Report > Inventory Product: for the period, each product's posted purchases / returns / other in / other
    ' out, its delivered sales and its stock.
    <Fact> Public Sub InventoryProduct_SumsTheMovementsOfThePeriod()
        ReportData.SalesFlow()
        Exec("update entry_actual_of_sales set status_actual_of_sales = '1' where nomor_sales_order = 'JKT-T15-1'")
        ReportData.Inventory("JKT-T15-IT1|pembelian|10", "JKT-T15-IT2|retur beli|3", "JKT-T15-IT3|In lain2|2", "JKT-T15-IT4|Out Lain2|1", "JKT-T15-IT5|pembelian|50")
        Exec("update entry_inventory_transactions set status = '1' where no_document in ('JKT-T15-IT1', 'JKT-T15-IT2', 'JKT-T15-IT3', 'JKT-T15-IT4')")
        Using mb As New MsgBoxCatcher()
            Dim f = CType(Open(AdminMenu().ButtonItem94), ZalneLia.report_inventory_product)
            f.DateTimePicker1.Value = New Date(2031, 3, 1) : f.DateTimePicker2.Value = New Date(2031, 3, 31)
            f.TextBox33.Text = "T15-WH"
            f.Cari.PerformClick()
            Assert.Equal({"T15-WH|Gudang T15|T15-P1|Kompor T15|10|3|2|1|2|0|100", "T15-WH|Gudang T15|T15-P2|Panci T15|0|0|0|0|0|0|5"}, Rows(f.ListView1))
        End Using
    End Sub

    ' Process > Inventory Transactions, Yes: the checked documents are posted and change the stock by their type
    ' (a product set through its parts).
    <Fact> Public Sub InventoryPosting_Yes_ChangesStockByType()
        ReportData.Inventory("JKT-T15-IT1|pembelian|10", "JKT-T15-IT2|retur beli|3", "JKT-T15-IT3|In lain2|2", "JKT-T15-IT4|Out Lain2|1", "JKT-T15-IT5|pembelian|1")
        Exec("update entry_inventory_transactions_item set product_code = 'T15-SET' where no_document = 'JKT-T15-IT5'")
        Exec("delete from product_set where product_set_code = 'T15-SET'")
        Exec("insert into product_set (product_set_code, product_code, quantity) values ('T15-SET', 'T15-P2', 2)")
        Using mb As New MsgBoxCatcher()
            Dim f = CType(Open(AdminMenu().ButtonItem91), ZalneLia.process_inventory_transactions_posting)
            For Each i As ListViewItem In f.ListView1.Items
                i.Checked = i.Text.StartsWith("JKT-T15-IT")
            Next
            f.yes1.PerformClick()
            Assert.Equal("110|3|2|1|108", CStr(Scalar("select concat(qty_pembelian, '|', qty_retur_beli, '|', qty_in_lain2, '|', qty_out_lain2, '|', qty_total) from inventory_product where warehouse_code = 'T15-WH' and product_code = 'T15-P1'")))
            Assert.Equal("7|7", CStr(Scalar("select concat(qty_pembelian, '|', qty_total) from inventory_product where warehouse_code = 'T15-WH' and product_code = 'T15-P2'")))
            Assert.Equal(5L, CLng(Scalar("select count(*) from entry_inventory_transactions where no_document like 'JKT-T15-IT%' and status = '1'")))
            Assert.DoesNotContain(Rows(f.ListView1), Function(r) r.Contains("-T15-"))
        End Using
    End Sub

    ' Process > Inventory Transactions, Yes and Yes To All: a document whose stock update fails (a trigger refuses the
    ' bundle part's row, as a lock or a lost connection would) keeps status 0 and the stock it had, and the next
    ' Yes posts it; the document before it stays posted.
    <Fact> Public Sub InventoryPosting_AFailedStockUpdate_LeavesTheDocumentToRepost()
        For Each tombol In {"yes1", "yestoall1"}
            ReportData.Inventory("JKT-T15-IT1|pembelian|10", "JKT-T15-IT5|pembelian|1")
            Exec("update entry_inventory_transactions_item set product_code = 'T15-SET' where no_document = 'JKT-T15-IT5'")
            Exec("insert into inventory_product (warehouse_code, product_code) values ('T15-WH', 'T15-SET')")
            Exec("delete from product_set where product_set_code = 'T15-SET'")
            Exec("insert into product_set (product_set_code, product_code, quantity) values ('T15-SET', 'T15-P2', 2)")
            Exec("create trigger t15_refused before update on inventory_product for each row if new.product_code = 'T15-P2' then signal sqlstate '45000' set message_text = 'T15-P2 refused'; end if")
            Try
                Using mb As New MsgBoxCatcher()
                    Dim f = CType(Open(AdminMenu().ButtonItem91), ZalneLia.process_inventory_transactions_posting)
                    For Each i As ListViewItem In f.ListView1.Items
                        i.Checked = i.Text.StartsWith("JKT-T15-IT")
                    Next
                    Dim klik = Sub() CType(If(tombol = "yes1", f.yes1, f.yestoall1), Button).PerformClick()
                    Assert.ThrowsAny(Of Exception)(klik)
                    Assert.Equal(tombol & " 1|0", tombol & " " & CStr(Scalar("select group_concat(status order by no_document separator '|') from entry_inventory_transactions where no_document like 'JKT-T15-IT%'")))
                    Assert.Equal(tombol & " 0|0", tombol & " " & CStr(Scalar("select concat(qty_pembelian, '|', qty_total) from inventory_product where warehouse_code = 'T15-WH' and product_code = 'T15-SET'")))
                    Exec("drop trigger t15_refused")
                    f.first1.PerformClick()
                    For Each i As ListViewItem In f.ListView1.Items
                        i.Checked = i.Text.StartsWith("JKT-T15-IT")
                    Next
                    klik()
                End Using
            Finally
                Exec("drop trigger if exists t15_refused")
            End Try
            Assert.Equal(tombol & " 1|1", tombol & " " & CStr(Scalar("select group_concat(status order by no_document separator '|') from entry_inventory_transactions where no_document like 'JKT-T15-IT%'")))
            Assert.Equal(tombol & " 110|7|1", tombol & " " & CStr(Scalar("select concat_ws('|', (select qty_total from inventory_product where warehouse_code = 'T15-WH' and product_code = 'T15-P1'), (select qty_total from inventory_product where warehouse_code = 'T15-WH' and product_code = 'T15-P2'), (select qty_total from inventory_product where warehouse_code = 'T15-WH' and product_code = 'T15-SET'))")))
        Next
    End Sub

    ' Process > Inventory Transactions: Reject and Cancel set the status and leave the stock; the list sorts by
    ' a clicked column; Detail shows the document and its lines.
    <Fact> Public Sub InventoryPosting_RejectCancelSortDetail()
        ReportData.Inventory("JKT-T15-IT1|pembelian|10", "JKT-T15-IT2|retur beli|3")
        Using mb As New MsgBoxCatcher(), dl As New ReportDialogs()
            Dim f = CType(Open(AdminMenu().ButtonItem91), ZalneLia.process_inventory_transactions_posting)
            Dim mine = Function() Rows(f.ListView1).Where(Function(r) r.Contains("-T15-")).Select(Function(r) Split(r, "|")(0)).ToList()
            Assert.Equal({"JKT-T15-IT1", "JKT-T15-IT2"}, mine())
            Dim click = Sub() f.ListView1.GetType().GetMethod("OnColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.ListView1, {New ColumnClickEventArgs(1)})
            click() : click()
            Assert.Equal({"JKT-T15-IT2", "JKT-T15-IT1"}, mine())   ' Type Of Document, descending
            f.ListView1.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "JKT-T15-IT2").Selected = True
            f.ToolStripButton1.PerformClick()
            Assert.Contains("type_of_document|retur beli", dl.DetailRows)
            Assert.Contains("JKT-T15-IT2|T15-P1|3", dl.DetailRows)
            f.ListView1.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "JKT-T15-IT1").Checked = True
            f.reject.PerformClick()
            f.ListView1.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "JKT-T15-IT2").Checked = True
            f.cancel1.PerformClick()
            Assert.Equal("2|3", CStr(Scalar("select group_concat(status order by no_document separator '|') from entry_inventory_transactions where no_document like 'JKT-T15-IT%'")))
            Assert.Equal(100.0, CDbl(Scalar("select qty_total from inventory_product where warehouse_code = 'T15-WH' and product_code = 'T15-P1'")))
            Assert.Empty(mine())
        End Using
    End Sub

    ' Inventaris > Demokit Order Posting / Furniture Order Posting (their tab is hidden; the menu handler opens
    ' them): Yes, Reject and Cancel set the order's status and action date; Detail shows the order.
    <Theory>
    <InlineData(186, "entry_demokit_order", "status_demokit_order")>
    <InlineData(188, "entry_basecamp_order", "status_basecamp_order")>
    Public Sub OrderPosting_YesRejectCancel(item As Integer, table As String, status As String)
        Exec("delete from " & table & " where nomor like '%-T15-%'")
        For Each n In {1, 2, 3}
            Exec("insert into " & table & " (nomor, no_order, order_date, asm_code, tm_code, " & status & ") values (@p0, @p1, '2031-03-10', 'T15-ASM', 'T15-TM', '0')", "JKT-T15-O" & n, "T15-O" & n)
        Next
        Using mb As New MsgBoxCatcher(), dl As New ReportDialogs()
            Dim menu = AdminMenu()
            Dim f = Open(If(item = 186, menu.ButtonItem186, menu.ButtonItem188))
            Dim lv As ListView = Ctl(f, "ListView1")
            Dim row = Function(no As String) lv.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = no)
            row("T15-O1").Selected = True
            Ctl(f, "ToolStripButton1").PerformClick()
            Assert.Contains("nomor|JKT-T15-O1", dl.DetailRows)
            row("T15-O1").Checked = True : Ctl(f, "yes1").PerformClick()
            row("T15-O2").Checked = True : Ctl(f, "reject").PerformClick()
            row("T15-O3").Checked = True : Ctl(f, "cancel1").PerformClick()
            Assert.Equal("1|2|3", CStr(Scalar("select group_concat(" & status & " order by nomor separator '|') from " & table & " where nomor like 'JKT-T15-O%'")))
            Assert.Equal(3L, CLng(Scalar("select count(*) from " & table & " where nomor like 'JKT-T15-O%' and action_date = curdate()")))
            Assert.DoesNotContain(Rows(lv), Function(r) r.StartsWith("T15-O"))
            ' After sorting the list by a column, the reload that follows Yes keeps each row's order: Cancel then
            ' changes the order that was checked.
            Exec("update " & table & " set " & status & " = '0' where nomor like 'JKT-T15-O%'")
            f = Open(If(item = 186, menu.ButtonItem186, menu.ButtonItem188))
            lv = Ctl(f, "ListView1")
            Dim click = Sub() lv.GetType().GetMethod("OnColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lv, {New ColumnClickEventArgs(0)})
            click() : click()
            row("T15-O1").Checked = True : Ctl(f, "yes1").PerformClick()
            row("T15-O2").Checked = True : Ctl(f, "cancel1").PerformClick()
            Assert.Equal("1|3|0", CStr(Scalar("select group_concat(" & status & " order by nomor separator '|') from " & table & " where nomor like 'JKT-T15-O%'")))
        End Using
    End Sub
End Class
