Imports ZalneLia

' The sales flow: sales order -> SO posting -> (verificator assignment) -> post verification order ->
' PVO posting -> (deliveryman assignment) -> delivery posting -> actual of sales -> AoS posting.
' The verificator and deliveryman assignment screens are not in this source: the tests give the rows
' they would have written. Every row of these tests has a T12 code.
Public Class SalesTests

    ' the master rows the flow reads: customer T12-C1 of area T12A (location code = area + RT + RW),
    ' two products with a cash and a 3x term each, the field staff and the warehouse
    Shared Sub New()
        For Each t In {"customer where customer_code", "area where area_code", "product where product_code", "term where term_code", "price_list where product_code",
                       "operation_spv where spv_code", "operation_coordinator where kode_coordinator", "operation_verificator where kode_verificator",
                       "operation_collector where kode_collector", "warehouse where warehouse_code"}
            Exec("delete from " & t & " like 'T12%'")
        Next
        Exec("insert into customer (customer_code, customer_name_mr, customer_name_mrs, address1, location_code, registration_date, kode_provinsi, kode_kabupaten, kode_kecamatan, kode_desa, cabang) values ('T12-C1', 'Budi', 'Ani', 'Jl. Mawar 1', 'T12A001002', curdate(), '31', '71', '01', '001', 'JKT')")
        Exec("insert into area (area_code, kode_provinsi, kode_kabupaten, kode_kecamatan, kode_desa, price_list) values ('T12A', '31', '71', '01', '001', 1201)")
        Exec("insert into product (product_code, product_name, unit, taxable_product, taxable_value) values ('T12-P1', 'Kompor Gas', 'PCS', 'N', 0), ('T12-P2', 'Panci Set', 'SET', 'Y', 10)")
        Exec("insert into term (term_code, term_name, installment, install_interval, interval_unit) values ('T12-CASH', 'Tunai', 1, 1, 'Month'), ('T12-K3', 'Kredit 3x', 3, 1, 'Month')")
        Exec("insert into price_list (price_list_number, product_code, term_code, price, category, valid_sales) values ('1201', 'T12-P1', 'T12-CASH', 1500000, '0', 'Y'), ('1201', 'T12-P1', 'T12-K3', 1800000, '0', 'Y'), ('1201', 'T12-P2', 'T12-CASH', 750000, '0', 'Y'), ('1201', 'T12-P2', 'T12-K3', 900000, '0', 'Y')")
        Exec("insert into operation_spv (spv_code, spv_name) values ('T12-S1', 'Sari')")
        Exec("insert into operation_coordinator (kode_coordinator, nama_coordinator, kode_spv) values ('T12-K1', 'Kurnia', 'T12-S1')")
        Exec("insert into operation_verificator (kode_verificator, nama_verificator) values ('T12-V1', 'Vina')")
        Exec("insert into operation_collector (kode_collector, nama_collector) values ('T12-L1', 'Lukas')")
        Exec("insert into warehouse (warehouse_code, warehouse_name) values ('T12-W1', 'Gudang Jakarta')")
    End Sub

    ' an order of branch JKT at the status of one step, with two lines (as entry_sales_order_item saves it)
    Private Shared Sub SeedOrder(nomor As String, status As String)
        For Each t In {"entry_sales_order where nomor", "entry_sales_order_item where nomor", "entry_verificator_assignment where nomor_sales_order",
                       "entry_post_verification_order where nomor_sales_order", "entry_deliveryman_assignment where nomor_sales_order",
                       "entry_actual_of_sales where nomor_sales_order", "entry_actual_of_sales_item where nomor", "billing_pra where nomor_sales_order"}
            Exec("delete from " & t & " = @p0", nomor)
        Next
        Exec("insert into entry_sales_order (nomor, no_order, deli_date, order_date, customer_code, status_sales_order, total, kode_provinsi, kode_kabupaten, kode_kecamatan, kode_desa, dp) values (@p0, @p1, curdate(), curdate(), 'T12-C1', @p2, 5850000, '31', '71', '01', '001', 3450000)", nomor, nomor.Substring(4), status)
        Exec("insert into entry_sales_order_item (nomor, no_urut, product_code, product_name, quantity, unit, code_term, unit_price, total, category) values (@p0, 1, 'T12-P1', 'Kompor Gas', 2, 'PCS', 'T12-K3', 1800000, 3600000, '0|3|1|Month'), (@p0, 2, 'T12-P2', 'Panci Set', 3, 'SET', 'T12-CASH', 750000, 2250000, '0|1|1|Month')", nomor)
    End Sub

    ' runs act on the modal form named name once it shows (a modal dialog blocks the test until closed);
    ' a failure closes the form and is thrown again by Rethrow
    Private Shared failure As Exception
    Private Shared Sub WhenShown(name As String, act As Action(Of Form))
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Visible)
                               If f Is Nothing OrElse f.GetType().Name <> name Then Exit Sub
                               t.Stop() : t.Dispose()
                               Try
                                   act(f)
                               Catch ex As Exception
                                   failure = ex
                                   f.Close()
                               End Try
                           End Sub
        t.Start()
    End Sub

    Private Shared Sub Rethrow()
        Dim ex = failure
        failure = Nothing
        If ex IsNot Nothing Then Throw New Exception("in the dialog", ex)
    End Sub

    Private Shared Function Row(lv As ListView, nomor As String) As ListViewItem
        Return lv.Items.Cast(Of ListViewItem)().First(Function(i) CStr(i.Tag) = nomor)
    End Function

    ' the admin's Add asks for the branch before the order form shows
    Private Shared Sub AddOrder(act As Action(Of Form))
        WhenShown("pilihan_cabang", Sub(f)
                                        Dim p = CType(f, pilihan_cabang)
                                        p.ComboBox1.SelectedIndex = p.ComboBox1.Items.IndexOf("Cabang Jakarta")
                                        p.ok.PerformClick()
                                        WhenShown("entry_sales_order_item", act)
                                    End Sub)
    End Sub

    ' types a product code and its term on the selected line through the in-grid editor, as the user does
    Private Shared Sub TypeLine(f As entry_sales_order_item, product As String, quantity As String, term As String)
        f.TextBox42.Text = product
        Raise(f.TextBox42, "OnKeyPress", New KeyPressEventArgs(Chr(13)))
        Raise(f.TextBox42, "OnKeyDown", New KeyEventArgs(Keys.Right))
        f.TextBox42.Text = quantity
        Raise(f.TextBox42, "OnKeyDown", New KeyEventArgs(Keys.Right))
        f.TextBox42.Text = term
        Raise(f.TextBox42, "OnKeyPress", New KeyPressEventArgs(Chr(13)))
    End Sub

    <Fact> Public Sub SalesOrder_NewOrderWithTwoLines_IsSaved()
        Exec("delete from entry_sales_order_item where nomor in (select nomor from entry_sales_order where no_order = 'T12-SO1')")
        Exec("delete from entry_sales_order where no_order = 'T12-SO1'")
        Using mb As New MsgBoxCatcher()
            Dim list = OpenFromMenu(Of entry_sales_order)(AdminMenu().ButtonItem13)
            AddOrder(Sub(x)
                Dim f = CType(x, entry_sales_order_item)
                Assert.Equal("JKT", f.Label27.Text)
                f.TextBox1.Text = "T12-SO1"
                f.TextBox2.Text = "T12-C1"
                Raise(f.TextBox2, "OnLostFocus", EventArgs.Empty)
                TypeLine(f, "T12-P1", "2", "T12-K3")
                Assert.Equal("3.600.000", f.ListView1.Items(0).SubItems(8).Text)
                Raise(f.TextBox42, "OnKeyDown", New KeyEventArgs(Keys.Down))
                TypeLine(f, "T12-P2", "1", "T12-CASH")
                Assert.Equal("4.350.000", f.TextBox8.Text)
                f.Button3.PerformClick()
                f.Button5.PerformClick()
            End Sub)
            list.tambah.PerformClick()
            Rethrow()
            Assert.Empty(mb.Seen)
            Dim nomor = CStr(Scalar("select nomor from entry_sales_order where no_order = 'T12-SO1' and status_sales_order = '0' and customer_code = 'T12-C1'"))
            Assert.StartsWith("JKT-", nomor)
            Assert.Equal(4350000.0, Scalar("select total from entry_sales_order where nomor = @p0", nomor))
            Assert.Equal(1950000.0, Scalar("select dp from entry_sales_order where nomor = @p0", nomor))
            Assert.Equal("T12-P1 2 T12-K3 3600000|T12-P2 1 T12-CASH 750000", Scalar("select group_concat(concat_ws(' ', product_code, quantity, code_term, total) order by no_urut separator '|') from entry_sales_order_item where nomor = @p0", nomor))
            Assert.Contains(list.ListView1.Items.Cast(Of ListViewItem)(), Function(i) CStr(i.Tag) = nomor)
        End Using
    End Sub

    <Fact> Public Sub SalesOrder_Edit_ChangesALineInTheGrid()
        SeedOrder("JKT-T12-ED1", "0")
        Using mb As New MsgBoxCatcher()
            Dim list = OpenFromMenu(Of entry_sales_order)(AdminMenu().ButtonItem13)
            Row(list.ListView1, "JKT-T12-ED1").Selected = True
            WhenShown("entry_sales_order_item", Sub(x)
                Dim f = CType(x, entry_sales_order_item)
                Assert.Equal("T12-ED1", f.TextBox1.Text)
                Assert.Equal("T12-P2", f.ListView1.Items(1).Text)
                ' a click on the quantity of line 2 puts the editor over that cell
                f.ListView1.Items(1).Selected = True
                Dim cell = f.ListView1.Items(1).SubItems(3).Bounds
                Raise(f.ListView1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, cell.X + 5, cell.Y + 3, 0))
                Assert.Equal(f.ListView1.Left + cell.Left, f.TextBox42.Left)
                Assert.Equal(f.ListView1.Top + cell.Top, f.TextBox42.Top)
                f.TextBox42.Text = "4"
                f.Button3.PerformClick()
                f.Button5.PerformClick()
            End Sub)
            list.ubah.PerformClick()
            Rethrow()
            Assert.Empty(mb.Seen)
            Assert.Equal(6600000.0, Scalar("select total from entry_sales_order where nomor = 'JKT-T12-ED1'"))
            Assert.Equal("4 3000000", Scalar("select concat_ws(' ', quantity, total) from entry_sales_order_item where nomor = 'JKT-T12-ED1' and product_code = 'T12-P2'"))
        End Using
    End Sub

    <Fact> Public Sub SalesOrder_EditSavedWithNoLineSelected_IsSavedAndTheFormCleared()
        SeedOrder("JKT-T12-ED3", "0")
        Using mb As New MsgBoxCatcher()
            Dim list = OpenFromMenu(Of entry_sales_order)(AdminMenu().ButtonItem13)
            Row(list.ListView1, "JKT-T12-ED3").Selected = True
            Dim left As String = Nothing
            WhenShown("entry_sales_order_item", Sub(x)
                Dim f = CType(x, entry_sales_order_item)
                f.ListView1.SelectedItems.Clear()
                f.TextBox1.Text = "T12-ED3B"
                ' a discount pasted with a dot: the totals take it without the dot (25), and so does the stored discount
                f.TextBox4.Text = "2.5"
                f.jumlah_subtotal()
                Assert.Equal("2.587.500", f.TextBox6.Text)
                f.Button3.PerformClick()
                left = f.TextBox1.Text
                f.Button5.PerformClick()
            End Sub)
            list.ubah.PerformClick()
            Rethrow()
            Assert.Empty(mb.Seen)
            Assert.Equal("", left)
            Assert.Equal("T12-ED3B", Scalar("select no_order from entry_sales_order where nomor = 'JKT-T12-ED3'"))
            Assert.Equal("25 4387500 2587500", Scalar("select concat_ws(' ', diskon, total, dp) from entry_sales_order where nomor = 'JKT-T12-ED3'"))
        End Using
    End Sub

    ' a cleared quantity cannot be stored: the save fails, and the order keeps the lines it had
    <Fact> Public Sub SalesOrder_EditWithALineThatCannotBeStored_KeepsTheOrdersLines()
        SeedOrder("JKT-T12-ED4", "0")
        Dim thrown As Exception = Nothing
        Using mb As New MsgBoxCatcher()
            Dim list = OpenFromMenu(Of entry_sales_order)(AdminMenu().ButtonItem13)
            Row(list.ListView1, "JKT-T12-ED4").Selected = True
            WhenShown("entry_sales_order_item", Sub(x)
                Dim f = CType(x, entry_sales_order_item)
                f.ListView1.Items(1).Selected = True
                Dim cell = f.ListView1.Items(1).SubItems(3).Bounds
                Raise(f.ListView1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, cell.X + 5, cell.Y + 3, 0))
                f.TextBox42.Text = ""
                Try
                    f.Button3.PerformClick()
                Catch ex As Exception
                    thrown = ex
                End Try
                f.Button5.PerformClick()
            End Sub)
            list.ubah.PerformClick()
            Rethrow()
        End Using
        Assert.NotNull(thrown)
        Assert.Equal("T12-P1 2 3600000|T12-P2 3 2250000", Scalar("select group_concat(concat_ws(' ', product_code, quantity, total) order by no_urut separator '|') from entry_sales_order_item where nomor = 'JKT-T12-ED4'"))
        Assert.Equal(5850000.0, Scalar("select total from entry_sales_order where nomor = 'JKT-T12-ED4'"))
    End Sub

    ' the old sales order screen (with VAT) on the same order: the same failing line leaves the order as it was
    <Fact> Public Sub SalesOrderLamaVat_EditWithALineThatCannotBeStored_KeepsTheOrder()
        SeedOrder("JKT-T12-LV1", "0")
        Using mb As New MsgBoxCatcher()
            AdminMenu()
            Dim f As New entry_sales_order_item_lama_vat With {.Tag = "edit|JKT-T12-LV1"}
            f.Show()
            Try
                Assert.Equal("T12-P2", f.ListView1.Items(1).Text)
                f.ListView1.SelectedItems.Clear()
                f.ListView1.Items(1).Selected = True
                Dim cell = f.ListView1.Items(1).SubItems(3).Bounds
                Raise(f.ListView1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, cell.X + 5, cell.Y + 3, 0))
                f.TextBox42.Text = "3 pcs"
                f.TextBox1.Text = "T12-LV1B"
                Assert.ThrowsAny(Of Exception)(Sub() f.Button3.PerformClick())
            Finally
                f.Close()
            End Try
        End Using
        Assert.Equal("T12-P1 2 3600000|T12-P2 3 2250000", Scalar("select group_concat(concat_ws(' ', product_code, quantity, total) order by no_urut separator '|') from entry_sales_order_item where nomor = 'JKT-T12-LV1'"))
        Assert.Equal("T12-LV1 5850000", Scalar("select concat_ws(' ', no_order, total) from entry_sales_order where nomor = 'JKT-T12-LV1'"))
        ' a discount pasted with a dot: the total takes it without the dot (25), and so does the stored discount
        Using mb As New MsgBoxCatcher()
            Dim g As New entry_sales_order_item_lama_vat With {.Tag = "edit|JKT-T12-LV1"}
            g.Show()
            g.TextBox4.Text = "2.5"
            g.jumlah_subtotal()
            g.Button3.PerformClick()
            g.Close()
        End Using
        Assert.Equal("25 4387500", Scalar("select concat_ws(' ', diskon, total) from entry_sales_order where nomor = 'JKT-T12-LV1'"))
    End Sub

    ' a product code typed on a new line that an earlier line holds adds one to that line, at its price
    <Fact> Public Sub ActualOfSalesItem_ACodeAlreadyOnALine_AddsOneAtThatLinesPrice()
        SeedDeliveryAssignment("JKT-T12-AOI")
        Exec("insert into entry_actual_of_sales (nomor_sales_order, no_order, customer_code, status_actual_of_sales) values ('JKT-T12-AOI', 'T12-AOI', 'T12-C1', '0')")
        Exec("insert into entry_actual_of_sales_item select * from entry_sales_order_item where nomor = 'JKT-T12-AOI'")
        Using mb As New MsgBoxCatcher()
            Dim list = OpenFromMenu(Of entry_actual_of_sales)(AdminMenu().ButtonItem41)
            Row(list.ListView1, "JKT-T12-AOI").Selected = True
            Dim line As String = Nothing, found As Object = Nothing
            WhenShown("entry_actual_of_sales_item", Sub(x)
                Dim f = CType(x, entry_actual_of_sales_item)
                Assert.Equal("T12-P1", f.ListView1.Items(0).Text)
                f.ListView1.SelectedItems.Clear()
                f.ListView1.Items(2).Selected = True
                f.TextBox42.Text = "T12-P1"
                found = f.pencarian_item("T12-P1")
                line = String.Join(" ", f.ListView1.Items(0).SubItems(3).Text, f.ListView1.Items(0).SubItems(7).Text, f.ListView1.Items(0).SubItems(8).Text)
                f.Close()
            End Sub)
            list.ToolStripButton1.PerformClick()
            Rethrow()
            Assert.True(CBool(found))
            Assert.Equal("3 1.800.000 5.400.000", line)
        End Using
    End Sub

    <Fact> Public Sub SalesOrder_EditUnderAMonthFirstCulture_KeepsTheDates()
        SeedOrder("JKT-T12-ED2", "0")
        Exec("update entry_sales_order set deli_date = '2026-03-25', order_date = '2026-03-24' where nomor = 'JKT-T12-ED2'")
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Try
            Using mb As New MsgBoxCatcher()
                Dim list = OpenFromMenu(Of entry_sales_order)(AdminMenu().ButtonItem13)
                Row(list.ListView1, "JKT-T12-ED2").Selected = True
                Dim deli, order As Date
                WhenShown("entry_sales_order_item", Sub(x)
                    Dim f = CType(x, entry_sales_order_item)
                    deli = f.DateTimePicker1.Value.Date
                    order = f.DateTimePicker2.Value.Date
                    f.Close()
                End Sub)
                list.ubah.PerformClick()
                Rethrow()
                Assert.Equal(New Date(2026, 3, 25), deli)
                Assert.Equal(New Date(2026, 3, 24), order)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact> Public Sub SalesOrder_WithoutCustomerOrLines_IsRefused()
        Exec("delete from entry_sales_order where no_order = 'T12-SO2'")
        Using mb As New MsgBoxCatcher()
            Dim list = OpenFromMenu(Of entry_sales_order)(AdminMenu().ButtonItem13)
            AddOrder(Sub(x)
                Dim f = CType(x, entry_sales_order_item)
                f.TextBox1.Text = "T12-SO2"
                f.Button3.PerformClick()
                f.TextBox2.Text = "T12-C1"
                Raise(f.TextBox2, "OnLostFocus", EventArgs.Empty)
                f.Button3.PerformClick()
                f.Button5.PerformClick()
            End Sub)
            list.tambah.PerformClick()
            Rethrow()
            Assert.Equal({"Please, Fill customer code", "Maaf ada kekeliruan memasukkan data, tolong dimasukkan lagi dari awal"}, mb.Seen)
            Assert.Equal(0L, Scalar("select count(*) from entry_sales_order where no_order = 'T12-SO2'"))
        End Using
    End Sub

    <Fact> Public Sub SalesOrderPosting_Yes_WritesTheVerificatorAssignment()
        SeedOrder("JKT-T12-SOP", "0")
        Using mb As New MsgBoxCatcher()
            Dim f = OpenFromMenu(Of process_sales_order_posting)(AdminMenu().ButtonItem23)
            Row(f.ListView1, "JKT-T12-SOP").Checked = True
            f.yes1.PerformClick()
            Assert.Equal("1", Scalar("select status_sales_order from entry_sales_order where nomor = 'JKT-T12-SOP'"))
            Assert.Equal("T12-SOP 0 T12-C1 31 71 3450000", Scalar("select concat_ws(' ', no_order, status_verificator, customer_code, kode_provinsi, kode_kabupaten, dp) from entry_verificator_assignment where nomor_sales_order = 'JKT-T12-SOP'"))
            Assert.DoesNotContain(f.ListView1.Items.Cast(Of ListViewItem)(), Function(i) CStr(i.Tag) = "JKT-T12-SOP")
        End Using
    End Sub

    ' what the verificator assignment and its posting would have written: the post verification order
    Private Shared Sub SeedPostVerification(nomor As String)
        SeedOrder(nomor, "1")
        Exec("insert into entry_post_verification_order (nomor_sales_order, no_order, spv_code, coordinator_code, verificator_code, veri_date, customer_code, kode_provinsi, kode_kabupaten, kode_kecamatan, kode_desa, deli_date, sp_date, dp, status_post_verificator) " &
             "select nomor, no_order, 'T12-S1', 'T12-K1', 'T12-V1', order_date, customer_code, kode_provinsi, kode_kabupaten, kode_kecamatan, kode_desa, deli_date, order_date, dp, '0' from entry_sales_order where nomor = @p0", nomor)
    End Sub

    Private Shared Function EditPostVerification(nomor As String, due As Date) As entry_post_verification_order
        Dim f = OpenFromMenu(Of entry_post_verification_order)(AdminMenu().ButtonItem26)
        Row(f.ListView1, nomor).Selected = True
        f.proses.PerformClick()
        f.ComboBox6.Text = "T12-L1"
        f.DateTimePicker1.Value = Date.Today
        f.DateTimePicker1.Checked = True
        f.DateTimePicker2.Value = due
        f.DateTimePicker2.Checked = True
        f.simpan.PerformClick()
        Return f
    End Function

    <Fact> Public Sub PostVerification_SavedAndPosted_WritesTheDeliverymanAssignment()
        SeedPostVerification("JKT-T12-PVO")
        Using mb As New MsgBoxCatcher()
            EditPostVerification("JKT-T12-PVO", Date.Today.AddDays(20))
            Assert.Equal("T12-L1 " & Format(Date.Today.AddDays(20), "yyyy-MM-dd"), Scalar("select concat_ws(' ', collector_code, due_date) from entry_post_verification_order where nomor_sales_order = 'JKT-T12-PVO'"))
            Dim p = OpenFromMenu(Of process_post_verification_order_posting)(AdminMenu().ButtonItem27)
            Dim r = Row(p.ListView1, "JKT-T12-PVO")
            r.Selected = True
            r.Checked = True
            p.yes1.PerformClick()
            Assert.Equal("1", Scalar("select status_post_verificator from entry_post_verification_order where nomor_sales_order = 'JKT-T12-PVO'"))
            Assert.Equal("0 T12-C1 T12-S1 T12-K1 T12-V1 T12-L1 " & Format(Date.Today.AddDays(20), "yyyy-MM-dd") & " 3450000",
                         Scalar("select concat_ws(' ', status_deliveryman_assignment, customer_code, spv_code, coordinator_code, verificator_code, collector_code, due_date, dp) from entry_deliveryman_assignment where nomor_sales_order = 'JKT-T12-PVO'"))
        End Using
    End Sub

    <Fact> Public Sub PostVerification_DueDateOutsideTheBranchRange_IsRefused()
        SeedPostVerification("JKT-T12-DUE")
        Using mb As New MsgBoxCatcher()
            Dim f = EditPostVerification("JKT-T12-DUE", Date.Today.AddDays(400))
            Assert.Single(mb.Seen, Function(s) s.StartsWith("Invalid value for due date"))
            Assert.True(f.simpan.Enabled)
            Assert.Equal("", Scalar("select collector_code from entry_post_verification_order where nomor_sales_order = 'JKT-T12-DUE'"))
            f.batal.PerformClick()
        End Using
    End Sub

    ' what the deliveryman assignment entry would have written on the row PVO posting made
    Private Shared Sub SeedDeliveryAssignment(nomor As String)
        SeedOrder(nomor, "1")
        Exec("insert into entry_deliveryman_assignment (nomor_sales_order, no_order, deliveryman_code, helper_code, truck_number, no_spb, no_ro, deli_date, veri_date, due_date, status_deliveryman_assignment, customer_code, kode_provinsi, kode_kabupaten, kode_kecamatan, kode_desa, spv_code, coordinator_code, verificator_code, collector_code, dp) " &
             "select nomor, no_order, 'T12-D1', 'T12-H1', 'B1212XY', '00101', '00201', deli_date, order_date, order_date + interval 20 day, '0', customer_code, kode_provinsi, kode_kabupaten, kode_kecamatan, kode_desa, 'T12-S1', 'T12-K1', 'T12-V1', 'T12-L1', dp from entry_sales_order where nomor = @p0", nomor)
    End Sub

    <Fact> Public Sub DeliveryPosting_Yes_WritesTheActualOfSalesAndItsLines()
        SeedDeliveryAssignment("JKT-T12-DEL")
        Using mb As New MsgBoxCatcher()
            Dim p = OpenFromMenu(Of process_delivery_assignment_posting)(AdminMenu().ButtonItem40)
            Row(p.ListView1, "JKT-T12-DEL").Checked = True
            p.yes1.PerformClick()
            Assert.Equal("1", Scalar("select status_deliveryman_assignment from entry_deliveryman_assignment where nomor_sales_order = 'JKT-T12-DEL'"))
            Assert.Equal("0 T12-D1 T12-H1 B1212XY  T12-L1 5850000 3450000", Scalar("select concat_ws(' ', status_actual_of_sales, deliveryman_code, helper_code, truck_number, warehouse_code, collector_code, total, dp) from entry_actual_of_sales where nomor_sales_order = 'JKT-T12-DEL'"))
            Assert.Equal(2L, Scalar("select count(*) from entry_actual_of_sales_item where nomor = 'JKT-T12-DEL'"))
        End Using
    End Sub

    <Fact> Public Sub ActualOfSales_SavedAndPosted_WritesBillingPraWithItsInvoiceNumber()
        SeedDeliveryAssignment("JKT-T12-AOS")
        Exec("insert into entry_actual_of_sales (nomor_sales_order, no_order, deliveryman_code, helper_code, truck_number, no_spb, no_ro, deli_date, due_date, veri_date, sp_date, status_actual_of_sales, customer_code, kode_provinsi, kode_kabupaten, kode_kecamatan, kode_desa, spv_code, coordinator_code, verificator_code, collector_code, total, dp) " &
             "select nomor_sales_order, no_order, deliveryman_code, helper_code, truck_number, no_spb, no_ro, deli_date, due_date, veri_date, veri_date, '0', customer_code, kode_provinsi, kode_kabupaten, kode_kecamatan, kode_desa, spv_code, coordinator_code, verificator_code, collector_code, 5850000, dp from entry_deliveryman_assignment where nomor_sales_order = 'JKT-T12-AOS'")
        Exec("insert into entry_actual_of_sales_item select * from entry_sales_order_item where nomor = 'JKT-T12-AOS'")
        Using mb As New MsgBoxCatcher()
            Dim f = OpenFromMenu(Of entry_actual_of_sales)(AdminMenu().ButtonItem41)
            Row(f.ListView1, "JKT-T12-AOS").Selected = True
            f.proses.PerformClick()
            Assert.Equal("T12-D1", f.ComboBox3.Text)
            f.ComboBox1.Text = "T12-W1"
            f.TextBox4.Text = "77"
            f.simpan.PerformClick()
            Assert.Equal("T12-W1 00077 B1212XY", Scalar("select concat_ws(' ', warehouse_code, no_rpf, truck_number) from entry_actual_of_sales where nomor_sales_order = 'JKT-T12-AOS'"))

            Dim p = OpenFromMenu(Of process_actual_of_sales_posting)(AdminMenu().ButtonItem49)
            Row(p.ListView1, "JKT-T12-AOS").Checked = True
            p.yes1.PerformClick()
            Assert.Empty(mb.Seen)
            Assert.Equal("1", Scalar("select status_actual_of_sales from entry_actual_of_sales where nomor_sales_order = 'JKT-T12-AOS'"))
            Dim mmyy = Format(Date.Today, "MMyy")
            Dim invoice = CStr(Scalar("select invoice_number from billing_pra where nomor_sales_order = 'JKT-T12-AOS' and status_billing = '0'"))
            Assert.Matches("^JKT3171" & mmyy & "\d{6}$", invoice)
            Assert.Equal(CInt(invoice.Substring(11)), Scalar("select invoice from master_cabang where kode_cabang = 'JKT'"))
            Assert.Matches("^DP3171" & mmyy & "/01/\d{6}$", CStr(Scalar("select dp_receipt from billing_pra where nomor_sales_order = 'JKT-T12-AOS'")))
            Assert.Equal("T12-W1 00077 5850000 3 3450000 " & Format(Date.Today.AddDays(20), "yyyy-MM-dd"), Scalar("select concat_ws(' ', warehouse_code, no_rpf, total, total_installment, dp, due_date) from billing_pra where nomor_sales_order = 'JKT-T12-AOS'"))
        End Using
    End Sub

    ' Yes with two rows checked, Yes To All (at the head office and by the branch user cabang) and the unwired yes2_Click
    ' each post two orders whose stored truck number and customer code hold a quote (B 1'2, T12-C'1): both billing_pra
    ' rows are written with the values as stored, with the most installments of the order's lines (its 3x line, not the
    ' cash line read last), and with consecutive invoice and DP receipt numbers
    <Fact> Public Sub ActualOfSalesPosting_TwoRowsWithAQuoteInStoredFields_AreBothPosted()
        Dim nomor = {"JKT-T12-Q1", "JKT-T12-Q2"}
        For Each posting In {"yes1", "yestoall1", "yes2_Click", "yestoall1 cabang"}
            For Each n In nomor
                SeedDeliveryAssignment(n)
                Exec("insert into entry_actual_of_sales (nomor_sales_order, no_order, deliveryman_code, helper_code, truck_number, warehouse_code, no_spb, no_ro, deli_date, due_date, veri_date, sp_date, status_actual_of_sales, customer_code, kode_provinsi, kode_kabupaten, kode_kecamatan, kode_desa, spv_code, coordinator_code, verificator_code, collector_code, total, dp) " &
                     "select nomor_sales_order, no_order, deliveryman_code, helper_code, 'B 1''2', 'T12-W1', no_spb, no_ro, deli_date, due_date, veri_date, veri_date, '0', 'T12-C''1', kode_provinsi, kode_kabupaten, kode_kecamatan, kode_desa, spv_code, coordinator_code, verificator_code, collector_code, 5850000, dp from entry_deliveryman_assignment where nomor_sales_order = @p0", n)
                Exec("insert into entry_actual_of_sales_item select * from entry_sales_order_item where nomor = @p0", n)
            Next
            ' Yes To All also meets, between the two, an order of customer T12-C3 with no warehouse: it is skipped, T12-C3 keeps
            ' its last sales date and the order after it takes the next invoice and DP receipt numbers
            Exec("delete from customer where customer_code = 'T12-C3'")
            Exec("insert into customer (customer_code, last_sales_date) values ('T12-C3', '2020-01-31')")
            Exec("delete from entry_actual_of_sales where nomor_sales_order = 'JKT-T12-Q3'")
            If posting.StartsWith("yestoall1") Then Exec("insert into entry_actual_of_sales (nomor_sales_order, no_order, deli_date, due_date, veri_date, status_actual_of_sales, customer_code) values ('JKT-T12-Q3', 'T12-Q1X', curdate(), curdate(), curdate(), '0', 'T12-C3')")
            Using mb As New MsgBoxCatcher()
                If posting = "yestoall1 cabang" Then SignIn("cabang", "cabang", mb) : ClickItem(ZalneLia.My.Forms.Menu_Utama.ButtonItem49) : Application.DoEvents()
                Dim p = If(posting = "yestoall1 cabang", ZalneLia.My.Forms.Menu_Utama.Panel1.Controls.OfType(Of process_actual_of_sales_posting)().First(), OpenFromMenu(Of process_actual_of_sales_posting)(AdminMenu().ButtonItem49))
                For Each n In nomor
                    Row(p.ListView1, n).Checked = True
                Next
                If posting = "yes1" Then p.yes1.PerformClick()
                If posting.StartsWith("yestoall1") Then p.yestoall1.PerformClick()
                If posting = "yes2_Click" Then GetType(process_actual_of_sales_posting).GetMethod(posting, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(p, {Nothing, EventArgs.Empty})
            End Using
            Assert.Equal(posting & ": 1 1", posting & ": " & CStr(Scalar("select group_concat(status_actual_of_sales order by nomor_sales_order separator ' ') from entry_actual_of_sales where nomor_sales_order in ('JKT-T12-Q1', 'JKT-T12-Q2')")))
            Assert.Equal(posting & ": B 1'2 T12-C'1 5850000 3 3450000|B 1'2 T12-C'1 5850000 3 3450000", posting & ": " & CStr(Scalar("select group_concat(concat_ws(' ', truck_number, customer_code, total, total_installment, dp) order by nomor_sales_order separator '|') from billing_pra where nomor_sales_order in ('JKT-T12-Q1', 'JKT-T12-Q2')")))
            Assert.Equal(posting & ": 2020-01-31", posting & ": " & CStr(Scalar("select cast(last_sales_date as char) from customer where customer_code = 'T12-C3'")))
            Assert.Equal(posting & ": 1 1", posting & ": " & CStr(Scalar("select concat_ws(' ', max(right(invoice_number, 6)) - min(right(invoice_number, 6)), max(right(dp_receipt, 6)) - min(right(dp_receipt, 6))) from billing_pra where nomor_sales_order in ('JKT-T12-Q1', 'JKT-T12-Q2')")))
        Next
        Exec("delete from entry_actual_of_sales where nomor_sales_order = 'JKT-T12-Q3'")
    End Sub

    ' the head office posts (yes2_Click) an order of JKT and then one of PST: JKT's invoice counter keeps the number it gave
    <Fact> Public Sub ActualOfSalesPosting_Yes2OverTwoBranches_KeepsEachBranchCounter()
        For Each n In {"JKT-T12-B1", "PST-T12-B2"}
            SeedDeliveryAssignment(n)
            Exec("insert into entry_actual_of_sales (nomor_sales_order, no_order, truck_number, warehouse_code, deli_date, due_date, veri_date, sp_date, status_actual_of_sales, customer_code, kode_provinsi, kode_kabupaten, total, dp) " &
                 "select nomor_sales_order, no_order, truck_number, 'T12-W1', deli_date, due_date, veri_date, veri_date, '0', customer_code, kode_provinsi, kode_kabupaten, 5850000, dp from entry_deliveryman_assignment where nomor_sales_order = @p0", n)
        Next
        Using mb As New MsgBoxCatcher()
            Dim p = OpenFromMenu(Of process_actual_of_sales_posting)(AdminMenu().ButtonItem49)
            Row(p.ListView1, "JKT-T12-B1").Checked = True
            Row(p.ListView1, "PST-T12-B2").Checked = True
            GetType(process_actual_of_sales_posting).GetMethod("yes2_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(p, {Nothing, EventArgs.Empty})
        End Using
        Dim invoice = CStr(Scalar("select invoice_number from billing_pra where nomor_sales_order = 'JKT-T12-B1'"))
        Assert.Equal(CInt(invoice.Substring(11)), Scalar("select invoice from master_cabang where kode_cabang = 'JKT'"))
    End Sub

    <Fact> Public Sub ActualOfSalesPosting_RejectAndCancel_SetTheStatusOnly()
        For Each n In {"JKT-T12-REJ", "JKT-T12-CAN"}
            SeedOrder(n, "1")
            Exec("insert into entry_actual_of_sales (nomor_sales_order, no_order, customer_code, status_actual_of_sales) values (@p0, @p1, 'T12-C1', '0')", n, n.Substring(4))
        Next
        Using mb As New MsgBoxCatcher()
            Dim p = OpenFromMenu(Of process_actual_of_sales_posting)(AdminMenu().ButtonItem49)
            ' a row without warehouse and delivery date cannot be checked for posting
            Row(p.ListView1, "JKT-T12-REJ").Checked = True
            Assert.False(Row(p.ListView1, "JKT-T12-REJ").Checked)
            Assert.Equal({"Please check warehouse code, delidate, duedate, veridate"}, mb.Seen)
            Exec("update entry_actual_of_sales set warehouse_code = 'T12-W1', deli_date = curdate(), due_date = curdate() where nomor_sales_order in ('JKT-T12-REJ', 'JKT-T12-CAN')")
            p.refreshall()
            Row(p.ListView1, "JKT-T12-REJ").Checked = True
            p.reject.PerformClick()
            Row(p.ListView1, "JKT-T12-CAN").Checked = True
            p.cancel1.PerformClick()
            Assert.Equal("2 3", Scalar("select group_concat(status_actual_of_sales order by no_order desc separator ' ') from entry_actual_of_sales where nomor_sales_order in ('JKT-T12-REJ', 'JKT-T12-CAN')"))
            Assert.Equal(0L, Scalar("select count(*) from billing_pra where nomor_sales_order in ('JKT-T12-REJ', 'JKT-T12-CAN')"))
        End Using
    End Sub

    ' Search lists the orders whose chosen field holds the text, within the status filter; Print prints those
    <Fact> Public Sub ActualOfSales_SearchAndPrint_TheRowsFound()
        For Each n In {"JKT-T12-CR1", "JKT-T12-CR2"}
            SeedOrder(n, "1")
            Exec("insert into entry_actual_of_sales (nomor_sales_order, no_order, customer_code, deliveryman_code, status_actual_of_sales) values (@p0, @p1, 'T12-C1', @p2, '0')", n, n.Substring(4), "T12-DX" & n.Substring(10))
        Next
        Exec("update entry_actual_of_sales set status_actual_of_sales = '1' where nomor_sales_order = 'JKT-T12-CR2'")
        Dim printed As String = ""
        Using mb As New MsgBoxCatcher()
            Dim f = OpenFromMenu(Of entry_actual_of_sales)(AdminMenu().ButtonItem41)
            f.ButtonX1.PerformClick()
            Assert.True(f.Panel3.Visible)
            f.ComboBox14.Text = "Deliveryman code"
            f.TextBox33.Text = "T12-DX"
            Raise(f.TextBox33, "OnKeyPress", New KeyPressEventArgs(Chr(13)))
            Assert.Equal({"JKT-T12-CR1"}, f.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) CStr(i.Tag)))
            WhenShown("pilihan_cetak", Sub(x)
                                           CType(x, pilihan_cetak).ok.PerformClick()
                                           WhenShown("form_cetak", Sub(v)
                                                                       printed = CType(v, form_cetak).CrystalReportViewer2.SummaryText
                                                                       v.Close()
                                                                   End Sub)
                                       End Sub)
            f.cetak.PerformClick()
            Rethrow()
            Assert.Contains("Report file: entry_actual_of_sales_cetak.rpt", printed)
            Assert.Contains("Selection formula: {entry_actual_of_sales.deliveryman_code} like '*T12-DX*' and {entry_actual_of_sales.status_actual_of_sales} = '0'", printed)
            f.Button1.PerformClick()
            Assert.False(f.Panel3.Visible)
        End Using
    End Sub
End Class
