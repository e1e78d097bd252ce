Partial Public Class Menu_Utama
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the order entry screen inside Panel1. All the panel handlers in this class repeat the
    ''' same steps in the same order, so a change to one usually belongs in all of them.
    ''' </summary>
    Private Sub ButtonItem187_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem187.Click
        ' Clearing first makes the new screen the panel's only child, so it does not pile on top
        ' of the screen opened before it.
        Panel1.Controls.Clear()
        ' A new instance is built on every click, so nothing entered on an earlier visit to this
        ' screen is kept.
        Dim oEntryBasecampOrder As New entry_basecamp_order
        ' Must be set before the form is added to Panel1. Windows Forms will not add a top-level
        ' form as a child control and throws instead.
        oEntryBasecampOrder.TopLevel = False
        ' Add makes Panel1 the form's parent. Nothing else in this class keeps a reference to the
        ' screen, so from here on it is reachable only through Panel1.Controls until the next
        ' Clear takes it out.
        Panel1.Controls.Add(oEntryBasecampOrder)
        ' Fill makes the screen resize with the panel when the main window changes size.
        oEntryBasecampOrder.Dock = DockStyle.Fill
        ' Without this the embedded form would draw its own title bar and border inside the panel.
        oEntryBasecampOrder.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        ' A form with TopLevel set to False stays hidden after being added to the panel until Show
        ' is called.
        oEntryBasecampOrder.Show()
        ' After Clear the form is the only child, so this has no visible effect unless other
        ' controls are left in Panel1.
        oEntryBasecampOrder.BringToFront()
        ' Moves keyboard input to the new screen so the user can type without clicking it first.
        oEntryBasecampOrder.Focus()
    End Sub

    ''' <summary>
    ''' Opens process_basecamp_order_posting with the same steps, in the same order, as the order
    ''' entry handler above, so the notes there hold here too.
    ''' </summary>
    Private Sub ButtonItem188_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem188.Click
        ' If the panel already shows a process_basecamp_order_posting from an earlier click, that
        ' instance is removed here and a fresh one replaces it, so clicking the same item twice
        ' restarts the screen.
        Panel1.Controls.Clear()
        ' If this constructor throws, the panel has already been emptied by the line above, so the
        ' user is left with a blank Panel1 and the earlier screen is not put back.
        Dim oProcessBasecampOrderPosting As New process_basecamp_order_posting
        oProcessBasecampOrderPosting.TopLevel = False
        Panel1.Controls.Add(oProcessBasecampOrderPosting)
        oProcessBasecampOrderPosting.Dock = DockStyle.Fill
        oProcessBasecampOrderPosting.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        oProcessBasecampOrderPosting.Show()
        oProcessBasecampOrderPosting.BringToFront()
        ' Focus comes after Show because a hidden control cannot take focus.
        oProcessBasecampOrderPosting.Focus()
    End Sub

    ''' <summary>
    ''' Opens entry_sales_service in Panel1. Apart from the local's name, only the type on the New
    ''' line differs from the handlers around it.
    ''' </summary>
    Private Sub ButtonItem189_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem189.Click
        Panel1.Controls.Clear()
        Dim oEntrySalesService As New entry_sales_service
        ' TopLevel is a Form property, so every type used in these panel handlers must derive from
        ' Form. Because the local is strongly typed, a type without that property would not
        ' compile here.
        oEntrySalesService.TopLevel = False
        Panel1.Controls.Add(oEntrySalesService)
        oEntrySalesService.Dock = DockStyle.Fill
        oEntrySalesService.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        ' For this freshly built instance, the screen's Load event has run by the time Show
        ' returns, so its load-time work happens with the form already docked and borderless.
        oEntrySalesService.Show()
        oEntrySalesService.BringToFront()
        oEntrySalesService.Focus()
    End Sub

    ''' <summary>
    ''' Opens export_data. Whatever the user set on it lasts only until another panel item is
    ''' clicked, because that handler's Clear takes this instance out of the panel.
    ''' </summary>
    Private Sub ButtonItem190_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem190.Click
        Panel1.Controls.Clear()
        ' Each handler declares its own local, so the variable name is free to differ; only the
        ' type after New decides which screen appears.
        Dim oExportData As New export_data
        oExportData.TopLevel = False
        Panel1.Controls.Add(oExportData)
        oExportData.Dock = DockStyle.Fill
        oExportData.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        oExportData.Show()
        oExportData.BringToFront()
        oExportData.Focus()
    End Sub

    ''' <summary>
    ''' Opens import_data with the shared sequence. Returning to it later builds a new import_data,
    ''' not the one used before.
    ''' </summary>
    Private Sub ButtonItem191_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem191.Click
        Panel1.Controls.Clear()
        Dim oImportData As New import_data
        oImportData.TopLevel = False
        ' The collection was emptied just before, so the form lands at index 0 and is the panel's
        ' only child, which is also why Dock Fill gives it the whole panel.
        Panel1.Controls.Add(oImportData)
        oImportData.Dock = DockStyle.Fill
        oImportData.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        oImportData.Show()
        oImportData.BringToFront()
        oImportData.Focus()
    End Sub

    ''' <summary>
    ''' Opens maintenance_sales. The local omaintenance_sales is the type name with an o prefix and
    ''' has no effect of its own.
    ''' </summary>
    Private Sub ButtonItem194_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem194.Click
        Panel1.Controls.Clear()
        Dim omaintenance_sales As New maintenance_sales
        omaintenance_sales.TopLevel = False
        Panel1.Controls.Add(omaintenance_sales)
        omaintenance_sales.Dock = DockStyle.Fill
        ' The enum is written as Windows.Forms.FormBorderStyle because inside a Form a bare
        ' FormBorderStyle also names the inherited Me.FormBorderStyle property. The qualified name
        ' resolves through the imported System namespace.
        omaintenance_sales.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        omaintenance_sales.Show()
        omaintenance_sales.BringToFront()
        omaintenance_sales.Focus()
    End Sub

    ''' <summary>
    ''' Opens report_populasi_product. As with each panel item, clicking it while it is showing
    ''' still builds a new instance rather than reusing the current one.
    ''' </summary>
    Private Sub ButtonItem195_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem195.Click
        Panel1.Controls.Clear()
        Dim oreport_populasi_product As New report_populasi_product
        oreport_populasi_product.TopLevel = False
        Panel1.Controls.Add(oreport_populasi_product)
        ' Dock is set after Add, so the form starts at its designed size inside the panel and is
        ' then stretched to the panel's client area once the dock takes effect.
        oreport_populasi_product.Dock = DockStyle.Fill
        oreport_populasi_product.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        oreport_populasi_product.Show()
        oreport_populasi_product.BringToFront()
        oreport_populasi_product.Focus()
    End Sub

    ''' <summary>
    ''' Opens report_inventory_product, held in a local named oinvt_product; the mismatch between
    ''' the two names changes nothing at run time.
    ''' </summary>
    Private Sub ButtonItem94_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem94.Click
        Panel1.Controls.Clear()
        Dim oinvt_product As New report_inventory_product
        oinvt_product.TopLevel = False
        Panel1.Controls.Add(oinvt_product)
        oinvt_product.Dock = DockStyle.Fill
        oinvt_product.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        oinvt_product.Show()
        oinvt_product.BringToFront()
        ' Focus returns a Boolean that is discarded here, so if the screen cannot take focus
        ' nothing reports it and the screen is shown anyway.
        oinvt_product.Focus()
    End Sub

    ''' <summary>
    ''' Opens master_nama_bank. From here many handlers reuse the local name oform; each one is
    ''' scoped to its own method, so the repeated name causes no clash.
    ''' </summary>
    Private Sub ButtonItem239_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem239.Click
        Panel1.Controls.Clear()
        Dim oform As New master_nama_bank
        oform.TopLevel = False
        Panel1.Controls.Add(oform)
        oform.Dock = DockStyle.Fill
        oform.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        oform.Show()
        oform.BringToFront()
        oform.Focus()
    End Sub

    ''' <summary>
    ''' Opens master_rekening_bank. Switching to it from master_nama_bank removes that screen from
    ''' the panel, so the two are never shown in Panel1 at the same time.
    ''' </summary>
    Private Sub ButtonItem237_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem237.Click
        Panel1.Controls.Clear()
        Dim oform As New master_rekening_bank
        oform.TopLevel = False
        Panel1.Controls.Add(oform)
        oform.Dock = DockStyle.Fill
        oform.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        oform.Show()
        oform.BringToFront()
        oform.Focus()
    End Sub

    ''' <summary>
    ''' Opens setoran_bank_checking with the shared embed sequence.
    ''' </summary>
    Private Sub ButtonItem238_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem238.Click
        Panel1.Controls.Clear()
        Dim oform As New setoran_bank_checking
        oform.TopLevel = False
        Panel1.Controls.Add(oform)
        oform.Dock = DockStyle.Fill
        oform.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        oform.Show()
        oform.BringToFront()
        oform.Focus()
    End Sub

    ''' <summary>
    ''' setoran_bank_checking_branch is its own type, separate from setoran_bank_checking above;
    ''' choosing either one replaces whichever screen is currently in the panel.
    ''' </summary>
    Private Sub ButtonItem240_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem240.Click
        Panel1.Controls.Clear()
        Dim oform As New setoran_bank_checking_branch
        oform.TopLevel = False
        Panel1.Controls.Add(oform)
        oform.Dock = DockStyle.Fill
        oform.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        oform.Show()
        oform.BringToFront()
        oform.Focus()
    End Sub

    ''' <summary>
    ''' Opens backup_transaction_data in the panel, with the same steps and order as the order entry
    ''' handler.
    ''' </summary>
    Private Sub ButtonItem249_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem249.Click
        ' Clear only takes the current screen out of Panel1; it does not call Close or Dispose on
        ' it.
        Panel1.Controls.Clear()
        Dim oform As New backup_transaction_data
        oform.TopLevel = False
        Panel1.Controls.Add(oform)
        oform.Dock = DockStyle.Fill
        oform.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        oform.Show()
        oform.BringToFront()
        oform.Focus()
    End Sub

    ''' <summary>
    ''' Opens export_data_deposit, a different type from the export_data opened by ButtonItem190;
    ''' the local here is named oExpData.
    ''' </summary>
    Private Sub ButtonItem247_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem247.Click
        Panel1.Controls.Clear()
        Dim oExpData As New export_data_deposit
        oExpData.TopLevel = False
        Panel1.Controls.Add(oExpData)
        oExpData.Dock = DockStyle.Fill
        oExpData.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        oExpData.Show()
        oExpData.BringToFront()
        oExpData.Focus()
    End Sub

    ''' <summary>
    ''' Opens import_data_deposit, a different type from the import_data opened by ButtonItem191,
    ''' under the local oImpData.
    ''' </summary>
    Private Sub ButtonItem248_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem248.Click
        Panel1.Controls.Clear()
        Dim oImpData As New import_data_deposit
        oImpData.TopLevel = False
        Panel1.Controls.Add(oImpData)
        oImpData.Dock = DockStyle.Fill
        oImpData.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        oImpData.Show()
        oImpData.BringToFront()
        oImpData.Focus()
    End Sub

    ''' <summary>
    ''' Opens report_nomor_bank with the shared sequence.
    ''' </summary>
    Private Sub ButtonItem251_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem251.Click
        Panel1.Controls.Clear()
        Dim oform As New report_nomor_bank
        oform.TopLevel = False
        Panel1.Controls.Add(oform)
        oform.Dock = DockStyle.Fill
        oform.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        oform.Show()
        oform.BringToFront()
        oform.Focus()
    End Sub

    ''' <summary>
    ''' Opens report_setoran_bank_checking. It replaces any setoran_bank_checking screen already in
    ''' the panel, since every panel item clears Panel1 first.
    ''' </summary>
    Private Sub ButtonItem252_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem252.Click
        Panel1.Controls.Clear()
        Dim oform As New report_setoran_bank_checking
        oform.TopLevel = False
        Panel1.Controls.Add(oform)
        oform.Dock = DockStyle.Fill
        oform.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        oform.Show()
        oform.BringToFront()
        oform.Focus()
    End Sub

    ''' <summary>
    ''' Opens maintenance_customer, going through the same steps as maintenance_sales.
    ''' </summary>
    Private Sub ButtonItem253_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem253.Click
        Panel1.Controls.Clear()
        Dim oform As New maintenance_customer
        oform.TopLevel = False
        Panel1.Controls.Add(oform)
        oform.Dock = DockStyle.Fill
        oform.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        oform.Show()
        oform.BringToFront()
        oform.Focus()
    End Sub

    ''' <summary>
    ''' Opens restore_transaction_data. As with backup_transaction_data, leaving for another panel
    ''' item removes this instance, and coming back creates a new one.
    ''' </summary>
    Private Sub ButtonItem250_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem250.Click
        Panel1.Controls.Clear()
        Dim orestore_transaction_data As New restore_transaction_data
        orestore_transaction_data.TopLevel = False
        Panel1.Controls.Add(orestore_transaction_data)
        orestore_transaction_data.Dock = DockStyle.Fill
        orestore_transaction_data.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        orestore_transaction_data.Show()
        orestore_transaction_data.BringToFront()
        orestore_transaction_data.Focus()
    End Sub

    ''' <summary>
    ''' Within this method the local is named form. Visual Basic names are case-insensitive, so here
    ''' form refers to the local process_approve_kwitansi instance, not the Form type.
    ''' </summary>
    Private Sub ButtonItem254_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem254.Click
        Panel1.Controls.Clear()
        Dim form As New process_approve_kwitansi
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    ''' <summary>
    ''' Opens reindex_kwitansi with the shared sequence.
    ''' </summary>
    Private Sub ButtonItem255_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem255.Click
        Panel1.Controls.Clear()
        Dim oform As New reindex_kwitansi
        oform.TopLevel = False
        Panel1.Controls.Add(oform)
        oform.Dock = DockStyle.Fill
        oform.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        oform.Show()
        oform.BringToFront()
        oform.Focus()
    End Sub

    ''' <summary>
    ''' The _1 suffix in the name changes nothing. The Handles clause is what ties this method to
    ''' the click.
    ''' </summary>
    Private Sub ButtonItem225_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem225.Click
        ' Same steps as the other panel items, with export_data_warehouse as the screen.
        Panel1.Controls.Clear()
        Dim oexport_data_warehouse As New export_data_warehouse
        oexport_data_warehouse.TopLevel = False
        Panel1.Controls.Add(oexport_data_warehouse)
        oexport_data_warehouse.Dock = DockStyle.Fill
        oexport_data_warehouse.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        oexport_data_warehouse.Show()
        oexport_data_warehouse.BringToFront()
        oexport_data_warehouse.Focus()
    End Sub

    ''' <summary>
    ''' Opens tool_cek_dp, held in the local odp. The _1 suffix here matters no more than it does on
    ''' ButtonItem225_Click_1.
    ''' </summary>
    Private Sub ButtonItem233_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem233.Click
        Panel1.Controls.Clear()
        Dim odp As New tool_cek_dp
        odp.TopLevel = False
        Panel1.Controls.Add(odp)
        odp.Dock = DockStyle.Fill
        odp.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        odp.Show()
        odp.BringToFront()
        odp.Focus()
    End Sub

    ''' <summary>
    ''' Opens isi_kwitansi in Panel1 with the shared sequence.
    ''' </summary>
    Private Sub ButtonItem264_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem264.Click
        Panel1.Controls.Clear()
        Dim oform As New isi_kwitansi
        oform.TopLevel = False
        Panel1.Controls.Add(oform)
        oform.Dock = DockStyle.Fill
        oform.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        oform.Show()
        oform.BringToFront()
        oform.Focus()
    End Sub

    ''' <summary>
    ''' Opens setting_popup_kwitansi as an embedded panel screen, not as a separate window: TopLevel
    ''' False and the Panel1 parent keep it inside the main form.
    ''' </summary>
    Private Sub ButtonItem265_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem265.Click
        Panel1.Controls.Clear()
        Dim oform As New setting_popup_kwitansi
        oform.TopLevel = False
        Panel1.Controls.Add(oform)
        oform.Dock = DockStyle.Fill
        oform.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        oform.Show()
        oform.BringToFront()
        oform.Focus()
    End Sub

    ''' <summary>
    ''' Opens setting_popup_lock_collection the same embedded way. The fs locals in this handler and
    ''' the next ones are, again, separate per method.
    ''' </summary>
    Private Sub ButtonItem197_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem197.Click
        Panel1.Controls.Clear()
        Dim fs As New setting_popup_lock_collection
        fs.TopLevel = False
        Panel1.Controls.Add(fs)
        fs.Dock = DockStyle.Fill
        fs.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        fs.Show()
        fs.BringToFront()
        fs.Focus()
    End Sub

    ''' <summary>
    ''' Opens export_data_kwitansi with the shared sequence.
    ''' </summary>
    Private Sub ButtonItem198_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem198.Click
        Panel1.Controls.Clear()
        Dim fs As New export_data_kwitansi
        fs.TopLevel = False
        Panel1.Controls.Add(fs)
        fs.Dock = DockStyle.Fill
        fs.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        fs.Show()
        fs.BringToFront()
        fs.Focus()
    End Sub

    ''' <summary>
    ''' Opens export_data_master with the shared sequence.
    ''' </summary>
    Private Sub ButtonItem199_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem199.Click
        Panel1.Controls.Clear()
        Dim fs As New export_data_master
        fs.TopLevel = False
        Panel1.Controls.Add(fs)
        fs.Dock = DockStyle.Fill
        fs.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        fs.Show()
        fs.BringToFront()
        fs.Focus()
    End Sub

    ''' <summary>
    ''' Opens import_data_kwitansi with the shared sequence.
    ''' </summary>
    Private Sub ButtonItem200_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem200.Click
        Panel1.Controls.Clear()
        Dim fs As New import_data_kwitansi
        fs.TopLevel = False
        Panel1.Controls.Add(fs)
        fs.Dock = DockStyle.Fill
        fs.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        fs.Show()
        fs.BringToFront()
        fs.Focus()
    End Sub

    ''' <summary>
    ''' Opens import_data_master with the shared sequence.
    ''' </summary>
    Private Sub ButtonItem201_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem201.Click
        Panel1.Controls.Clear()
        Dim fs As New import_data_master
        fs.TopLevel = False
        Panel1.Controls.Add(fs)
        fs.Dock = DockStyle.Fill
        fs.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        fs.Show()
        fs.BringToFront()
        fs.Focus()
    End Sub

    ''' <summary>
    ''' Opens setting_check_update_program in the panel. As with the other panel items, it is built
    ''' fresh on each click, so its fields start from their initial values every time.
    ''' </summary>
    Private Sub ButtonItem202_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem202.Click
        Panel1.Controls.Clear()
        Dim fs As New setting_check_update_program
        fs.TopLevel = False
        Panel1.Controls.Add(fs)
        fs.Dock = DockStyle.Fill
        fs.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        fs.Show()
        fs.BringToFront()
        fs.Focus()
    End Sub

    ''' <summary>
    ''' Opens report_customer_ca, the last panel item in this class; the two items after it use
    ''' modal dialogs instead of Panel1.
    ''' </summary>
    Private Sub ButtonItem203_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem203.Click
        Panel1.Controls.Clear()
        Dim oform As New report_customer_ca
        oform.TopLevel = False
        Panel1.Controls.Add(oform)
        oform.Dock = DockStyle.Fill
        oform.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        oform.Show()
        oform.BringToFront()
        oform.Focus()
    End Sub

    ''' <summary>
    ''' This item does not use Panel1. It opens the repair screen as a modal dialog, so the screen
    ''' already in the panel stays in place and the menu cannot be used until the dialog closes.
    ''' </summary>
    Private Sub ButtonItem205_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem205.Click
        ' Calling ShowDialog on the type name makes Visual Basic use the form's default instance,
        ' not a new object for each click.
        Repair_Database.ShowDialog()
    End Sub

    ''' <summary>
    ''' Modal like the repair item, so the connection screen also opens outside Panel1 and leaves
    ''' the panel contents unchanged.
    ''' </summary>
    Private Sub ButtonItem204_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem204.Click
        ' This dialog also uses the default instance. A form shown with ShowDialog is hidden, not
        ' disposed, when it closes, so unless the dialog disposes itself, values entered on one
        ' opening are still there on the next. The returned DialogResult is not used.
        Connect_Database.ShowDialog()
    End Sub

End Class
