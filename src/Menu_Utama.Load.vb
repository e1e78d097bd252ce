' Sets up the main window when it loads. It fills the status-bar labels and the window caption
' from the login string in the form's Tag and from two settings tables. It then shows or hides
' every ribbon button, bar and tab according to the user group's permission row. Me.Tag supplies
' the login name, server, group and area fields; master_login and setting_tampilan supply the
' company code and display texts; master_group supplies one permission string per feature.
' Visibility is decided bottom-up: a button hides when its string is all zeros, a bar hides when
' all its buttons hide, and a tab hides when every bar under it has set its Tag to "1".
Imports MySql.Data.MySqlClient
Imports System.IO
Imports ZalneLia.global1
Partial Public Class Menu_Utama
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once as the form loads and expects the caller to have put a pipe-delimited string of at
    ''' least eight fields into Me.Tag. A shorter string makes one of the Split(...)(n) lookups
    ''' below throw an index error. Only fields 0, 2, 5, 6 and 7 are read here; fields 1, 3 and 4
    ''' are not used by this method. The shared connection conn is opened and closed twice, once for
    ''' the display settings and once for the permissions.
    ''' </summary>
    Private Sub Menu_Utama_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim cmd As MySqlCommand
        Dim str As String
        Dim dr As MySqlDataReader
        ' Holds the area name looked up for a non-ADM user. It stays empty on the ADM path and is
        ' only used to build the label text.
        Dim area As String = ""

        ' Cleared first so the status strip's Tag is an empty string, not Nothing, when
        ' master_login returns no rows at all.
        StatusStrip.Tag = ""

        ' There is no WHERE clause, so every login row is read. The loop below overwrites the Tag
        ' on each pass, so the company code of the last row returned is the one that remains.
        str = "select * from master_login"
        ' conn is not declared in this method. It is opened here and stays open through both
        ' settings queries, then is closed once the display texts are read.
        conn.Open()
        cmd = New MySqlCommand(str, conn)
        ' GetString reads a named column of the current row. A NULL in kode_perusahaan would make
        ' it throw, and nothing in this first block catches that.
        dr = cmd.ExecuteReader
        Do While dr.Read
            StatusStrip.Tag = dr.GetString("kode_perusahaan")
        Loop
        ' The reader is closed before the next command runs on the same connection.
        ' MySqlConnection allows only one open reader at a time, so the setting_tampilan query
        ' would fail if this reader were still open.
        dr.Close()
        cmd.Dispose()

        ' Field 0 of Me.Tag is the login name. Example: with Me.Tag =
        ' "user1|x|dbhost|y|z|Sales|JKT|Branch Office", this label reads "Login as user1" and
        ' label 3 below reads "Connected to dbhost".
        ToolStripStatusLabel2.Text = "Login as " + Split(Me.Tag, "|")(0)
        ' Label 1 records the moment this main window finished loading. Label 4 gets the same
        ' moment on its own, without a prefix.
        ToolStripStatusLabel1.Text = "Start :" + Now
        ' Field 2 is shown as the connection target. This method only displays it and does not use
        ' it to build conn.
        ToolStripStatusLabel3.Text = "Connected to " + Split(Me.Tag, "|")(2)
        ToolStripStatusLabel4.Text = Now
        ' Field 6 is the area code. The literal code ADM is displayed as it stands. Any other code
        ' is passed to global1.branc, and that function's result becomes the displayed name.
        If Split(Me.Tag, "|")(6) = "ADM" Then
            ToolStripStatusLabel5.Text = "Area : " + Split(Me.Tag, "|")(6)
            ' In both branches label 5's Tag holds the raw area code, kept apart from the
            ' human-readable text shown in the label.
            ToolStripStatusLabel5.Tag = "ADM"
        Else
            area = global1.branc(Split(Me.Tag, "|")(6))
            ToolStripStatusLabel5.Text = "Area : " + area
            ToolStripStatusLabel5.Tag = Split(Me.Tag, "|")(6)
        End If

        ' Field 7 of Me.Tag goes straight into LabelItem1 without any lookup. The example Tag
        ' would show "Branch Office".
        LabelItem1.Text = Split(Me.Tag, "|")(7)
        ' Called between the two settings queries, after all the status labels are filled and
        ' while conn is still open from the first query.
        global1.logging("Login to program")

        ' Like master_login, this table is read without a filter, so the header and running text
        ' come from its last row. With no rows, tulisan_header1 and tulisan_jalan1 keep whatever
        ' values they held before this method ran.
        str = "select * from setting_tampilan"
        cmd = New MySqlCommand(str, conn)
        ' Reuses the cmd and dr variables. This is only possible because the previous reader was
        ' closed and the previous command disposed just above.
        dr = cmd.ExecuteReader
        Do While dr.Read
            tulisan_header1 = dr.GetString("tulisan_header")
            ' The configured text is followed by a long run of spaces. The status label therefore
            ' shows the text and then a wide blank stretch before the label ends.
            tulisan_jalan1 = dr.GetString("tulisan_jalan") + "                                                                                                                                                                                                                                                                                                                                "
        Loop
        dr.Close()
        cmd.Dispose()
        ' conn is closed here and not reopened until the permission query. tampil_background, the
        ' modal dialog and the two checks below all start with the connection closed.
        conn.Close()

        ' These two assignments depend on the values just read. Moving them above the query would
        ' show the previous or empty texts instead.
        ToolStripStatusLabel.Text = tulisan_jalan1
        ' The header is wrapped in fixed decorations. Example: a header of "Main Office" gives the
        ' caption ".: Main Office :.".
        Me.Text = ".: " + tulisan_header1 + " :."

        ' Path.GetTempPath returns the current user's temporary folder, ending in a directory
        ' separator. The path is stored in path_temp, which is shared outside this method.
        path_temp = Path.GetTempPath()

        ' Runs after the caption and status texts are set and before any permission is applied.
        tampil_background()
        ' ShowDialog is modal, so Load pauses here until early_kwitansi_list is closed. The ribbon
        ' permissions below are applied only after the user dismisses that dialog; until then the
        ' ribbon keeps its designer visibility.
        early_kwitansi_list.ShowDialog()

        ' These two checks run after the dialog and before the permission query. This method does
        ' not read any result from them.
        cek_lock_target_collection()
        cek_file_update()

        ' The group name is field 5 of Me.Tag. It is sent as the @group_name parameter instead of
        ' being joined into the SQL text. With the example Tag the query asks for group_name =
        ' Sales.
        str = "select * from master_group where group_name = @group_name "
        ' Opened outside the Try, so the Finally block below only runs once the connection has
        ' opened. A failure to open leaves Load without reaching the ribbon code.
        conn.Open()
        Try
        ' A new command and reader are created for the permission query. Both are released in the
        ' Finally block together with the connection.
        cmd = New MySqlCommand(str, conn)
        cmd.Parameters.AddWithValue("@group_name", Split(Me.Tag, "|")(5))
        ' The reader stays on one row per pass of the loop, and every GetString below reads a
        ' column of that row by name.
        dr = cmd.ExecuteReader
        ' Runs once for each matching group row. With no matching row the body never runs, and
        ' every ribbon item keeps the visibility it already had. With several rows each pass
        ' overwrites the previous one, so the last row decides most settings.
        Do While dr.Read

            ' Each pass starts every bar of the first tab at "0", meaning the bar still has
            ' something to show. A group check below changes a flag to "1" when all of that bar's
            ' buttons are hidden, and the tab checks read only these flags.
            ribbonBar1.Tag = "0"
            RibbonBar2.Tag = "0"
            RibbonBar18.Tag = "0"
            RibbonBar19.Tag = "0" 'tambahan untuk menu baru

            RibbonBar3.Tag = "0"

            ' Each permission column holds a pipe-delimited string. The whole string is kept in
            ' the button's Tag, and the button hides only when the string exactly equals five
            ' zeros. Example: "1|0|0|0|0", and even "0|0|0|0" with four fields, both keep the
            ' button visible, while "0|0|0|0|0" hides it.
            ButtonItem43.Tag = dr.GetString("provinsi")
            If dr.GetString("provinsi") = "0|0|0|0|0" Then
                ButtonItem43.Visible = False
            Else
                ButtonItem43.Visible = True
            End If

            ' Same rule for the kabupaten column. The exact-string comparison means extra spaces
            ' or a different number of fields also count as allowed.
            ButtonItem44.Tag = dr.GetString("kabupaten")
            If dr.GetString("kabupaten") = "0|0|0|0|0" Then
                ButtonItem44.Visible = False
            Else
                ButtonItem44.Visible = True
            End If

            ButtonItem45.Tag = dr.GetString("kecamatan")
            If dr.GetString("kecamatan") = "0|0|0|0|0" Then
                ButtonItem45.Visible = False
            Else
                ButtonItem45.Visible = True
            End If


            ButtonItem46.Tag = dr.GetString("desa")
            If dr.GetString("desa") = "0|0|0|0|0" Then
                ButtonItem46.Visible = False
            Else
                ButtonItem46.Visible = True
            End If

            ' master_cabang is the fifth of the five master-data buttons that together decide
            ' buttonItem1 and ribbonBar1 just below.
            ButtonItem179.Tag = dr.GetString("master_cabang")
            If dr.GetString("master_cabang") = "0|0|0|0|0" Then
                ButtonItem179.Visible = False
            Else
                ButtonItem179.Visible = True
            End If

            ' buttonItem1 and ribbonBar1 share one outcome. Both hide only when all five
            ' master-data buttons are hidden. This block sets the bar flag both ways, so "0" is
            ' written again when any one button is allowed.
            If ButtonItem43.Visible = False And _
                ButtonItem44.Visible = False And _
                ButtonItem45.Visible = False And _
                ButtonItem46.Visible = False And _
                ButtonItem179.Visible = False Then

                buttonItem1.Visible = False
                ribbonBar1.Visible = False

                ribbonBar1.Tag = "1"

            Else
                buttonItem1.Visible = True
                ribbonBar1.Visible = True

                ribbonBar1.Tag = "0"

            End If


            ' area, prospect, memo and customer each control one button directly. product and
            ' product_set feed the parent ButtonItem6 below, not the bar itself.
            ButtonItem42.Tag = dr.GetString("area")
            If dr.GetString("area") = "0|0|0|0|0" Then
                ButtonItem42.Visible = False
            Else
                ButtonItem42.Visible = True
            End If

            ButtonItem4.Tag = dr.GetString("prospect")
            If dr.GetString("prospect") = "0|0|0|0|0" Then
                ButtonItem4.Visible = False
            Else
                ButtonItem4.Visible = True
            End If

            ButtonItem3.Tag = dr.GetString("memo")
            If dr.GetString("memo") = "0|0|0|0|0" Then
                ButtonItem3.Visible = False
            Else
                ButtonItem3.Visible = True
            End If

            ButtonItem2.Tag = dr.GetString("customer")
            If dr.GetString("customer") = "0|0|0|0|0" Then
                ButtonItem2.Visible = False
            Else
                ButtonItem2.Visible = True
            End If

            ButtonItem61.Tag = dr.GetString("product")
            If dr.GetString("product") = "0|0|0|0|0" Then
                ButtonItem61.Visible = False
            Else
                ButtonItem61.Visible = True
            End If

            ButtonItem62.Tag = dr.GetString("product_set")
            If dr.GetString("product_set") = "0|0|0|0|0" Then
                ButtonItem62.Visible = False
            Else
                ButtonItem62.Visible = True
            End If

            ' ButtonItem6 is a parent entry that stays visible if either child is allowed.
            ' Example: product = "0|0|0|0|0" and product_set = "1|1|0|0|0" keeps ButtonItem6
            ' visible with only its second child shown.
            If ButtonItem61.Visible = False And ButtonItem62.Visible = False Then
                ButtonItem6.Visible = False
            Else
                ButtonItem6.Visible = True
            End If


            ButtonItem59.Tag = dr.GetString("term")
            If dr.GetString("term") = "0|0|0|0|0" Then
                ButtonItem59.Visible = False
            Else
                ButtonItem59.Visible = True
            End If

            ButtonItem60.Tag = dr.GetString("price_list")
            If dr.GetString("price_list") = "0|0|0|0|0" Then
                ButtonItem60.Visible = False
            Else
                ButtonItem60.Visible = True
            End If

            ' RibbonBar2 counts ButtonItem6, not its two children, together with the other six
            ' buttons. On the other path the bar keeps its current visibility and its flag stays
            ' at the "0" set at the top of the pass.
            If ButtonItem42.Visible = False And _
                ButtonItem4.Visible = False And _
                ButtonItem3.Visible = False And _
                ButtonItem2.Visible = False And _
                ButtonItem6.Visible = False And _
                ButtonItem59.Visible = False And _
                ButtonItem60.Visible = False Then

                RibbonBar2.Visible = False

                RibbonBar2.Tag = "1"

            End If

            ' The warehouse and truck buttons together decide RibbonBar18 and its flag.
            ButtonItem47.Tag = dr.GetString("warehouse")
            If dr.GetString("warehouse") = "0|0|0|0|0" Then
                ButtonItem47.Visible = False
            Else
                ButtonItem47.Visible = True
            End If

            ButtonItem66.Tag = dr.GetString("truck")
            If dr.GetString("truck") = "0|0|0|0|0" Then
                ButtonItem66.Visible = False
            Else
                ButtonItem66.Visible = True
            End If

            If ButtonItem47.Visible = False And _
                ButtonItem66.Visible = False Then

                RibbonBar18.Visible = False

                RibbonBar18.Tag = "1"

            End If

            ' The two cut-off-date buttons roll up into ButtonItem69. That parent is then combined
            ' with ButtonItem70 to decide RibbonBar19.
            ButtonItem80.Tag = dr.GetString("cut_off_date_sales")
            If dr.GetString("cut_off_date_sales") = "0|0|0|0|0" Then
                ButtonItem80.Visible = False
            Else
                ButtonItem80.Visible = True
            End If

            ButtonItem81.Tag = dr.GetString("cut_off_date_collector")
            If dr.GetString("cut_off_date_collector") = "0|0|0|0|0" Then
                ButtonItem81.Visible = False
            Else
                ButtonItem81.Visible = True
            End If


            ' ButtonItem69 hides only when both cut-off buttons are hidden. Example: collector
            ' allowed and sales denied keeps the parent visible.
            If ButtonItem80.Visible = False And _
                ButtonItem81.Visible = False Then
                ButtonItem69.Visible = False
            Else
                ButtonItem69.Visible = True
            End If

            ' ButtonItem70 is not set from the group row in this method, so whatever visibility it
            ' already has counts here. RibbonBar19 hides only if ButtonItem70 is already hidden as
            ' well.
            If ButtonItem69.Visible = False And _
                ButtonItem70.Visible = False Then

                RibbonBar19.Visible = False
                RibbonBar19.Tag = "1"

            End If

            'setting posting
            ButtonItem7.Tag = dr.GetString("asm")
            ' The posting settings form a three-level tree. These six buttons roll up into
            ' ButtonItem29, the closing buttons into ButtonItem30, the goods reconciliation
            ' buttons into ButtonItem31, and those three parents into RibbonBar3.
            If dr.GetString("asm") = "0|0|0|0|0" Then
                ButtonItem7.Visible = False
            Else
                ButtonItem7.Visible = True
            End If

            ButtonItem8.Tag = dr.GetString("tm")
            If dr.GetString("tm") = "0|0|0|0|0" Then
                ButtonItem8.Visible = False
            Else
                ButtonItem8.Visible = True
            End If

            ButtonItem9.Tag = dr.GetString("db")
            If dr.GetString("db") = "0|0|0|0|0" Then
                ButtonItem9.Visible = False
            Else
                ButtonItem9.Visible = True
            End If

            ButtonItem10.Tag = dr.GetString("2_in_1")
            If dr.GetString("2_in_1") = "0|0|0|0|0" Then
                ButtonItem10.Visible = False
            Else
                ButtonItem10.Visible = True
            End If

            ButtonItem11.Tag = dr.GetString("pd")
            ' pd is the only column that also treats six zeros as no rights. Any other column
            ' holding six zeros would still show its button, because only the five-zero form is
            ' tested there.
            If dr.GetString("pd") = "0|0|0|0|0" Or dr.GetString("pd") = "0|0|0|0|0|0" Then
                ButtonItem11.Visible = False
            Else
                ButtonItem11.Visible = True
            End If

            'canvas 12-3-2013
            ButtonItem167.Tag = dr.GetString("canvas")
            ' canvas is the sixth child of ButtonItem29, read like the others from its own column.
            If dr.GetString("canvas") = "0|0|0|0|0" Then
                ButtonItem167.Visible = False
            Else
                ButtonItem167.Visible = True
            End If

            ' ButtonItem29 hides only when all six posting buttons are hidden. A single allowed
            ' entry, such as canvas, keeps it visible.
            If ButtonItem7.Visible = False And _
                ButtonItem8.Visible = False And _
                ButtonItem9.Visible = False And _
                ButtonItem10.Visible = False And _
                ButtonItem11.Visible = False And _
                ButtonItem167.Visible = False Then
                ButtonItem29.Visible = False
            Else
                ButtonItem29.Visible = True
            End If

            'CLOSING POSTING
            ButtonItem12.Tag = dr.GetString("supervisor")
            ' The four closing roles follow; they roll up into ButtonItem30.
            If dr.GetString("supervisor") = "0|0|0|0|0" Then
                ButtonItem12.Visible = False
            Else
                ButtonItem12.Visible = True
            End If

            ButtonItem63.Tag = dr.GetString("coordinator")
            If dr.GetString("coordinator") = "0|0|0|0|0" Then
                ButtonItem63.Visible = False
            Else
                ButtonItem63.Visible = True
            End If

            ButtonItem65.Tag = dr.GetString("verificator")
            If dr.GetString("verificator") = "0|0|0|0|0" Then
                ButtonItem65.Visible = False
            Else
                ButtonItem65.Visible = True
            End If

            ButtonItem68.Tag = dr.GetString("collector")
            If dr.GetString("collector") = "0|0|0|0|0" Then
                ButtonItem68.Visible = False
            Else
                ButtonItem68.Visible = True
            End If

            ' ButtonItem30 is set both ways from its four children, so it can reappear on a later
            ' pass of the loop.
            If ButtonItem12.Visible = False And _
                ButtonItem63.Visible = False And _
                ButtonItem65.Visible = False And _
                ButtonItem68.Visible = False Then
                ButtonItem30.Visible = False
            Else
                ButtonItem30.Visible = True
            End If

            'REKON BARANG
            ButtonItem67.Tag = dr.GetString("deliveryman")
            If dr.GetString("deliveryman") = "0|0|0|0|0" Then
                ButtonItem67.Visible = False
            Else
                ButtonItem67.Visible = True
            End If

            ButtonItem28.Tag = dr.GetString("helper")
            If dr.GetString("helper") = "0|0|0|0|0" Then
                ButtonItem28.Visible = False
            Else
                ButtonItem28.Visible = True
            End If

            ' The deliveryman and helper buttons roll up into ButtonItem31, set both ways.
            If ButtonItem67.Visible = False And _
                ButtonItem28.Visible = False Then
                ButtonItem31.Visible = False
            Else
                ButtonItem31.Visible = True
            End If

            ' RibbonBar3 looks only at the three parent items. Each of those was just recomputed
            ' from its children, so the parents must be set before this check runs.
            If ButtonItem29.Visible = False And _
                ButtonItem30.Visible = False And _
                ButtonItem31.Visible = False Then

                RibbonBar3.Visible = False

                RibbonBar3.Tag = "1"

            End If

            ' The first tab hides only when all five of its bars set their flag to "1" in this
            ' pass. Example: if only prospect is allowed, RibbonBar2 keeps "0" and the tab stays
            ' visible, even though bars 1, 18, 19 and 3 are all "1".
            If ribbonBar1.Tag = "1" And _
                RibbonBar2.Tag = "1" And _
                RibbonBar18.Tag = "1" And _
                RibbonBar19.Tag = "1" And _
                RibbonBar3.Tag = "1" Then

                ribbonTabItem1.Visible = False

            Else
                ribbonTabItem1.Visible = True
            End If

            '==============================================================================================
            'Setting Tambahan (Account Payabule) Ribbon 16
            '==============================================================================================

            'bank
            ButtonItem239.Tag = dr.GetString("master_bank")
            ' The four bank and deposit buttons are shown or hidden one by one. No bar or tab flag
            ' depends on them in this method.
            If dr.GetString("master_bank") = "0|0|0|0|0" Then
                ButtonItem239.Visible = False
            Else
                ButtonItem239.Visible = True
            End If

            'acc bank
            ButtonItem237.Tag = dr.GetString("master_account_bank")
            If dr.GetString("master_account_bank") = "0|0|0|0|0" Then
                ButtonItem237.Visible = False
            Else
                ButtonItem237.Visible = True
            End If

            'deposit center
            ButtonItem238.Tag = dr.GetString("deposit_bank_center")
            If dr.GetString("deposit_bank_center") = "0|0|0|0|0" Then
                ButtonItem238.Visible = False
            Else
                ButtonItem238.Visible = True
            End If

            'deposit cabang
            ButtonItem240.Tag = dr.GetString("deposit_bank_branch")
            If dr.GetString("deposit_bank_branch") = "0|0|0|0|0" Then
                ButtonItem240.Visible = False
            Else
                ButtonItem240.Visible = True
            End If

            '==============================================================================================

            '==============================================================================================
            'Setting Tambahan (Account Receiveable) Ribbon 26
            '==============================================================================================

            'pelaksanaan sales (SO)
            RibbonBar7.Tag = "0"
            'pelaksanaan collector
            RibbonBar9.Tag = "0"
            'kwitansi
            RibbonBar20.Tag = "0"
            'Assignment
            RibbonBar25.Tag = "0"
            'Persediaan
            RibbonBar26.Tag = "0"
            'daftar kredit
            RibbonBar28.Tag = "0"
            'bank number
            RibbonBar34.Tag = "0"

            'pelaksanaan sales (SO)
            ButtonItem13.Tag = dr.GetString("entry_sales_order")
            ' The seven receivable bars had their flags reset to "0" just above. Each group below
            ' may change its own flag to "1", and RibbonTabItem2 reads all seven at the end.
            If dr.GetString("entry_sales_order") = "0|0|0|0|0" Then
                ButtonItem13.Visible = False
            Else
                ButtonItem13.Visible = True
            End If

            ButtonItem24.Tag = dr.GetString("entry_verificator_assignment")
            If dr.GetString("entry_verificator_assignment") = "0|0|0|0|0" Then
                ButtonItem24.Visible = False
            Else
                ButtonItem24.Visible = True
            End If

            ButtonItem26.Tag = dr.GetString("entry_post_veri_order")
            If dr.GetString("entry_post_veri_order") = "0|0|0|0|0" Then
                ButtonItem26.Visible = False
            Else
                ButtonItem26.Visible = True
            End If

            ButtonItem37.Tag = dr.GetString("entry_deliveryman_assigment")
            If dr.GetString("entry_deliveryman_assigment") = "0|0|0|0|0" Then
                ButtonItem37.Visible = False
            Else
                ButtonItem37.Visible = True
            End If

            ButtonItem41.Tag = dr.GetString("entry_actual_of_sales")
            If dr.GetString("entry_actual_of_sales") = "0|0|0|0|0" Then
                ButtonItem41.Visible = False
            Else
                ButtonItem41.Visible = True
            End If

            ' The five sales-order entry buttons decide RibbonBar7. The bar hides only when none
            ' of them is allowed.
            If ButtonItem13.Visible = False And _
                ButtonItem24.Visible = False And _
                ButtonItem26.Visible = False And _
                ButtonItem37.Visible = False And _
                ButtonItem41.Visible = False Then

                RibbonBar7.Visible = False

                RibbonBar7.Tag = "1"

            End If

            'pelaksanaan collector
            ButtonItem54.Tag = dr.GetString("entry_lembar_hasil_inkaso")
            ' The two collector entry buttons, inkaso sheet and collection, decide RibbonBar9.
            If dr.GetString("entry_lembar_hasil_inkaso") = "0|0|0|0|0" Then
                ButtonItem54.Visible = False
            Else
                ButtonItem54.Visible = True
            End If

            ButtonItem55.Tag = dr.GetString("entry_collection")
            If dr.GetString("entry_collection") = "0|0|0|0|0" Then
                ButtonItem55.Visible = False
            Else
                ButtonItem55.Visible = True
            End If

            If ButtonItem54.Visible = False And _
                ButtonItem55.Visible = False Then

                RibbonBar9.Visible = False

                RibbonBar9.Tag = "1"

            End If

            'kwitansi
            ButtonItem82.Tag = dr.GetString("entry_consumen")
            If dr.GetString("entry_consumen") = "0|0|0|0|0" Then
                ButtonItem82.Visible = False
            Else
                ButtonItem82.Visible = True
            End If

            ' Single-button bar: the visibility and flag of RibbonBar20 follow the one consumer
            ' entry button. The bank-number, inventory and credit-note bars below work the same
            ' way.
            If ButtonItem82.Visible = False Then

                RibbonBar20.Visible = False
                RibbonBar20.Tag = "1"

            End If

            'bank number
            ButtonItem97.Tag = dr.GetString("bank_number")
            If dr.GetString("bank_number") = "0|0|0|0|0" Then
                ButtonItem97.Visible = False
            Else
                ButtonItem97.Visible = True
            End If

            If ButtonItem97.Visible = False Then

                RibbonBar34.Visible = False
                RibbonBar34.Tag = "1"

            End If

            'Persediaan
            ButtonItem90.Tag = dr.GetString("inventory_transaction")
            If dr.GetString("inventory_transaction") = "0|0|0|0|0" Then
                ButtonItem90.Visible = False
            Else
                ButtonItem90.Visible = True
            End If

            If ButtonItem90.Visible = False Then

                RibbonBar26.Visible = False

                RibbonBar26.Tag = "1"

            End If

            'daftar kredit
            ButtonItem92.Tag = dr.GetString("entry_credit_notes")
            If dr.GetString("entry_credit_notes") = "0|0|0|0|0" Then
                ButtonItem92.Visible = False
            Else
                ButtonItem92.Visible = True
            End If

            If ButtonItem92.Visible = False Then

                RibbonBar28.Visible = False

                RibbonBar28.Tag = "1"

            End If

            'Assignment
            ButtonItem194.Tag = dr.GetString("sales_assignment")
            ' The sales, collection and customer assignment buttons together decide RibbonBar25.
            If dr.GetString("sales_assignment") = "0|0|0|0|0" Then
                ButtonItem194.Visible = False
            Else
                ButtonItem194.Visible = True
            End If

            ButtonItem89.Tag = dr.GetString("collection_assignment")
            If dr.GetString("collection_assignment") = "0|0|0|0|0" Then
                ButtonItem89.Visible = False
            Else
                ButtonItem89.Visible = True
            End If

            ButtonItem253.Tag = dr.GetString("customer_assignment")
            If dr.GetString("customer_assignment") = "0|0|0|0|0" Then
                ButtonItem253.Visible = False
            Else
                ButtonItem253.Visible = True
            End If

            If ButtonItem194.Visible = False And _
                ButtonItem89.Visible = False And _
                ButtonItem253.Visible = False Then

                RibbonBar25.Visible = False

                RibbonBar25.Tag = "1"

            End If


            ' RibbonTabItem2 hides only when all seven receivable bars are flagged. Example: a
            ' group with only collection_assignment allowed leaves RibbonBar25 at "0", so the tab
            ' stays visible while the other six bars are hidden.
            If RibbonBar7.Tag = "1" And _
                RibbonBar9.Tag = "1" And _
                RibbonBar20.Tag = "1" And _
                RibbonBar25.Tag = "1" And _
                RibbonBar26.Tag = "1" And _
                RibbonBar28.Tag = "1" And _
                RibbonBar34.Tag = "1" Then

                RibbonTabItem2.Visible = False

            Else
                RibbonTabItem2.Visible = True
            End If

            '==============================================================================================

            'report
            'pelaksanaan sales (SO)
            RibbonBar11.Tag = "0"

            ' Report bar flags are reset, along with RibbonBar56 and RibbonBar57 for the
            ' accounting reports, before any report permission is read in this pass.
            RibbonBar12.Tag = "0"
            RibbonBar21.Tag = "0"
            RibbonBar24.Tag = "0"
            RibbonBar30.Tag = "0"
            RibbonBar32.Tag = "0"
            RibbonBar38.Tag = "0"
            RibbonBar44.Tag = "0"

            'setting report akunting
            RibbonBar56.Tag = "0"
            RibbonBar57.Tag = "0"

            'pelaksanaan sales (SO)
            ButtonItem58.Tag = dr.GetString("report_sales_order")
            ' The seven sales-order report buttons decide RibbonBar11.
            If dr.GetString("report_sales_order") = "0|0|0|0|0" Then
                ButtonItem58.Visible = False
            Else
                ButtonItem58.Visible = True
            End If

            ButtonItem64.Tag = dr.GetString("report_verificator_assignment")
            If dr.GetString("report_verificator_assignment") = "0|0|0|0|0" Then
                ButtonItem64.Visible = False
            Else
                ButtonItem64.Visible = True
            End If

            ButtonItem71.Tag = dr.GetString("report_post_veri_order")
            If dr.GetString("report_post_veri_order") = "0|0|0|0|0" Then
                ButtonItem71.Visible = False
            Else
                ButtonItem71.Visible = True
            End If

            ButtonItem72.Tag = dr.GetString("report_deliveryman_assigment")
            If dr.GetString("report_deliveryman_assigment") = "0|0|0|0|0" Then
                ButtonItem72.Visible = False
            Else
                ButtonItem72.Visible = True
            End If

            ButtonItem73.Tag = dr.GetString("report_actual_of_sales")
            If dr.GetString("report_actual_of_sales") = "0|0|0|0|0" Then
                ButtonItem73.Visible = False
            Else
                ButtonItem73.Visible = True
            End If

            ButtonItem74.Tag = dr.GetString("report_billing_process")
            If dr.GetString("report_billing_process") = "0|0|0|0|0" Then
                ButtonItem74.Visible = False
            Else
                ButtonItem74.Visible = True
            End If

            ButtonItem75.Tag = dr.GetString("report_post_of_billing")
            If dr.GetString("report_post_of_billing") = "0|0|0|0|0" Then
                ButtonItem75.Visible = False
            Else
                ButtonItem75.Visible = True
            End If

            If ButtonItem58.Visible = False And _
                ButtonItem64.Visible = False And _
                ButtonItem71.Visible = False And _
                ButtonItem72.Visible = False And _
                ButtonItem73.Visible = False And _
                ButtonItem74.Visible = False And _
                ButtonItem75.Visible = False Then

                RibbonBar11.Visible = False

                RibbonBar11.Tag = "1"

            End If

            ' The inkaso, collection and kwitansi reports decide RibbonBar12.
            ButtonItem76.Tag = dr.GetString("report_lembar_hasil_inkaso")
            If dr.GetString("report_lembar_hasil_inkaso") = "0|0|0|0|0" Then
                ButtonItem76.Visible = False
            Else
                ButtonItem76.Visible = True
            End If

            ButtonItem77.Tag = dr.GetString("report_collection")
            If dr.GetString("report_collection") = "0|0|0|0|0" Then
                ButtonItem77.Visible = False
            Else
                ButtonItem77.Visible = True
            End If

            ButtonItem79.Tag = dr.GetString("report_kwitansi")
            If dr.GetString("report_kwitansi") = "0|0|0|0|0" Then
                ButtonItem79.Visible = False
            Else
                ButtonItem79.Visible = True
            End If

            If ButtonItem76.Visible = False And _
                ButtonItem77.Visible = False And _
                ButtonItem79.Visible = False Then

                RibbonBar12.Visible = False

                RibbonBar12.Tag = "1"

            End If

            'laporan sales clossing
            ButtonItem84.Tag = dr.GetString("report_closing_sales")
            ' The two closing reports, sales and collection, decide RibbonBar21.
            If dr.GetString("report_closing_sales") = "0|0|0|0|0" Then
                ButtonItem84.Visible = False
            Else
                ButtonItem84.Visible = True
            End If

            'laporan collection clossing
            ButtonItem83.Tag = dr.GetString("report_closing_collection")
            If dr.GetString("report_closing_collection") = "0|0|0|0|0" Then
                ButtonItem83.Visible = False
            Else
                ButtonItem83.Visible = True
            End If

            If ButtonItem84.Visible = False And _
                ButtonItem83.Visible = False Then

                RibbonBar21.Visible = False
                RibbonBar21.Tag = "1"

            End If

            ' analisa penjualan
            ButtonItem87.Tag = dr.GetString("report_sales_analysis")
            ' The sales and collection analysis reports decide RibbonBar24.
            If dr.GetString("report_sales_analysis") = "0|0|0|0|0" Then
                ButtonItem87.Visible = False
            Else
                ButtonItem87.Visible = True
            End If

            'analisa penagihan
            ButtonItem88.Tag = dr.GetString("report_collection_analysis")
            If dr.GetString("report_collection_analysis") = "0|0|0|0|0" Then
                ButtonItem88.Visible = False
            Else
                ButtonItem88.Visible = True
            End If

            If ButtonItem87.Visible = False And _
            ButtonItem88.Visible = False Then
                ' Two statements on one line, joined by a colon. They hide the bar and set its
                ' flag together, exactly like the multi-line blocks elsewhere.
                RibbonBar24.Visible = False : RibbonBar24.Tag = "1"
            End If


            '==============================================================================================
            'Report Persediaan Ribbon 30
            '==============================================================================================

            'laporan stok barang
            ButtonItem94.Tag = dr.GetString("report_inventory_product")
            If dr.GetString("report_inventory_product") = "0|0|0|0|0" Then
                ButtonItem94.Visible = False
            Else
                ButtonItem94.Visible = True
            End If

            ' From here on, each report button has a bar of its own, so each of these bar flags
            ' mirrors a single permission string.
            If ButtonItem94.Visible = False Then
                RibbonBar30.Visible = False
                RibbonBar30.Tag = "1"
            End If

            'laporan mutasi barang
            ButtonItem95.Tag = dr.GetString("report_inventory_transaction")
            If dr.GetString("report_inventory_transaction") = "0|0|0|0|0" Then
                ButtonItem95.Visible = False
            Else
                ButtonItem95.Visible = True
            End If

            If ButtonItem95.Visible = False Then
                RibbonBar32.Visible = False
                RibbonBar32.Tag = "1"
            End If

            'Laporan daftar PEnagihan
            ButtonItem180.Tag = dr.GetString("report_entry_credit_notes")
            If dr.GetString("report_entry_credit_notes") = "0|0|0|0|0" Then
                ButtonItem180.Visible = False
            Else
                ButtonItem180.Visible = True
            End If

            If ButtonItem180.Visible = False Then
                RibbonBar38.Visible = False
                RibbonBar38.Tag = "1"
            End If

            'Laporan populasi produk
            ButtonItem195.Tag = dr.GetString("report_population_product")
            If dr.GetString("report_population_product") = "0|0|0|0|0" Then
                ButtonItem195.Visible = False
            Else
                ButtonItem195.Visible = True
            End If

            If ButtonItem195.Visible = False Then
                RibbonBar44.Visible = False
                RibbonBar44.Tag = "1"
            End If

            'Laporan nomor rekening
            ButtonItem251.Tag = dr.GetString("report_bank_number")
            ' The bank-number and bank-deposit reports feed the two accounting report bars, 56 and
            ' 57, which were reset at the start of this section.
            If dr.GetString("report_bank_number") = "0|0|0|0|0" Then
                ButtonItem251.Visible = False
            Else
                ButtonItem251.Visible = True
            End If

            If ButtonItem251.Visible = False Then
                RibbonBar56.Visible = False
                RibbonBar56.Tag = "1"
            End If

            'Laporan deposit bank
            ButtonItem252.Tag = dr.GetString("report_bank_deposit")
            If dr.GetString("report_bank_deposit") = "0|0|0|0|0" Then
                ButtonItem252.Visible = False
            Else
                ButtonItem252.Visible = True
            End If

            If ButtonItem252.Visible = False Then
                RibbonBar57.Visible = False
                RibbonBar57.Tag = "1"
            End If
            '==============================================================================================

            If RibbonBar11.Tag = "1" And _
                    RibbonBar12.Tag = "1" And _
                    RibbonBar21.Tag = "1" And _
                    RibbonBar24.Tag = "1" And _
                    RibbonBar30.Tag = "1" And _
                    RibbonBar32.Tag = "1" And _
                    RibbonBar38.Tag = "1" And _
                    RibbonBar44.Tag = "1" And _
                    RibbonBar56.Tag = "1" And _
                    RibbonBar57.Tag = "1" Then

                ' The report tab RibbonTabItem8 hides only when all ten report bars are flagged
                ' "1". One allowed report anywhere keeps the tab.
                RibbonTabItem8.Visible = False

            Else
                RibbonTabItem8.Visible = True
            End If

            'Proses
            'pelaksanaan sales (SO)
            RibbonBar8.Tag = "0"

            ' Process bar flags are reset here. RibbonBar8 is reset on the line above.
            RibbonBar10.Tag = "0"
            RibbonBar27.Tag = "0"
            RibbonBar29.Tag = "0"
            RibbonBar31.Tag = "0"
            RibbonBar33.Tag = "0"

            ' Six posting processes decide RibbonBar8, from sales-order posting through billing
            ' posting.
            ButtonItem23.Tag = dr.GetString("process_sales_order_posting")
            If dr.GetString("process_sales_order_posting") = "0|0|0|0|0" Then
                ButtonItem23.Visible = False
            Else
                ButtonItem23.Visible = True
            End If

            ButtonItem25.Tag = dr.GetString("process_veri_assign_posting")
            If dr.GetString("process_veri_assign_posting") = "0|0|0|0|0" Then
                ButtonItem25.Visible = False
            Else
                ButtonItem25.Visible = True
            End If

            ButtonItem27.Tag = dr.GetString("process_post_veri_posting")
            If dr.GetString("process_post_veri_posting") = "0|0|0|0|0" Then
                ButtonItem27.Visible = False
            Else
                ButtonItem27.Visible = True
            End If

            ButtonItem40.Tag = dr.GetString("process_deli_assign_posting")
            If dr.GetString("process_deli_assign_posting") = "0|0|0|0|0" Then
                ButtonItem40.Visible = False
            Else
                ButtonItem40.Visible = True
            End If

            ButtonItem49.Tag = dr.GetString("process_actual_of_sales_posting")
            If dr.GetString("process_actual_of_sales_posting") = "0|0|0|0|0" Then
                ButtonItem49.Visible = False
            Else
                ButtonItem49.Visible = True
            End If

            ButtonItem51.Tag = dr.GetString("process_billing_posting")
            If dr.GetString("process_billing_posting") = "0|0|0|0|0" Then
                ButtonItem51.Visible = False
            Else
                ButtonItem51.Visible = True
            End If

            If ButtonItem23.Visible = False And _
                ButtonItem25.Visible = False And _
                ButtonItem27.Visible = False And _
                ButtonItem40.Visible = False And _
                ButtonItem49.Visible = False And _
                ButtonItem51.Visible = False Then

                RibbonBar8.Visible = False

                RibbonBar8.Tag = "1"

            End If

            ButtonItem56.Tag = dr.GetString("process_collection_posting")
            If dr.GetString("process_collection_posting") = "0|0|0|0|0" Then
                ButtonItem56.Visible = False
            Else
                ButtonItem56.Visible = True
            End If

            ' Collection posting alone decides RibbonBar31.
            If ButtonItem56.Visible = False Then

                RibbonBar31.Visible = False
                RibbonBar31.Tag = "1"

            End If

            ButtonItem96.Tag = dr.GetString("process_yearly_closing")
            If dr.GetString("process_yearly_closing") = "0|0|0|0|0" Then
                ButtonItem96.Visible = False
            Else
                ButtonItem96.Visible = True
            End If

            ' Yearly closing alone decides RibbonBar33.
            If ButtonItem96.Visible = False Then
                RibbonBar33.Visible = False
                RibbonBar33.Tag = "1"
            End If

            ButtonItem57.Tag = dr.GetString("process_approve_kwitansi")
            If dr.GetString("process_approve_kwitansi") = "0|0|0|0|0" Then
                ButtonItem57.Visible = False
            Else
                ButtonItem57.Visible = True
            End If

            ' Kwitansi approval alone decides RibbonBar10.
            If ButtonItem57.Visible = False Then
                RibbonBar10.Visible = False
                RibbonBar10.Tag = "1"
            End If


            'mutasi barang
            ButtonItem91.Tag = dr.GetString("process_inventory_transaction")
            If dr.GetString("process_inventory_transaction") = "0|0|0|0|0" Then
                ButtonItem91.Visible = False
            Else
                ButtonItem91.Visible = True
            End If

            ' Inventory transaction processing alone decides RibbonBar27, and credit-note
            ' processing alone decides RibbonBar29 below.
            If ButtonItem91.Visible = False Then
                RibbonBar27.Visible = False
                RibbonBar27.Tag = "1"
            End If

            'daftar kredit
            ButtonItem93.Tag = dr.GetString("process_entry_credit_notes")
            If dr.GetString("process_entry_credit_notes") = "0|0|0|0|0" Then
                ButtonItem93.Visible = False
            Else
                ButtonItem93.Visible = True
            End If

            If ButtonItem93.Visible = False Then
                RibbonBar29.Visible = False
                RibbonBar29.Tag = "1"
            End If


            ' The tab held in the Process field hides only when all six process bars are flagged
            ' "1". Its visibility is set both ways here.
            If RibbonBar8.Tag = "1" And _
                RibbonBar10.Tag = "1" And _
                RibbonBar27.Tag = "1" And _
                RibbonBar29.Tag = "1" And _
                RibbonBar31.Tag = "1" And _
                RibbonBar33.Tag = "1" Then

                Process.Visible = False

            Else
                Process.Visible = True
            End If
            '======================================================================================================
            'Inquiry
            '======================================================================================================

            'statment account
            RibbonBar4.Tag = 0

            'statment account
            ButtonItem50.Tag = dr.GetString("inquiry_statement_of_account")
            ' RibbonBar4 holds only the statement-of-account inquiry, so the inquiry tab
            ' RibbonTabItem6 follows that one permission string.
            If dr.GetString("inquiry_statement_of_account") = "0|0|0|0|0" Then
                ButtonItem50.Visible = False
            Else
                ButtonItem50.Visible = True
            End If

            If ButtonItem50.Visible = False Then

                RibbonBar4.Visible = False

                RibbonBar4.Tag = "1"

            End If

            ' The tab reads the bar flag, not the button, in the same way as the larger tabs do.
            If RibbonBar4.Tag = "1" Then

                RibbonTabItem6.Visible = False

            Else
                RibbonTabItem6.Visible = True
            End If

            '==============================================================================================

            'OFFICE
            'kantor
            RibbonBar6.Tag = "0"
            'personalia
            RibbonBar17.Tag = "0"
            'human relation
            RibbonBar22.Tag = "0"
            '-===================================================================================================
            ButtonItem17.Tag = dr.GetString("office_company")
            ' Office permissions: company and log program decide RibbonBar6, schedule of activity
            ' decides RibbonBar17, and employers decides RibbonBar22.
            If dr.GetString("office_company") = "0|0|0|0|0" Then
                ButtonItem17.Visible = False
            Else
                ButtonItem17.Visible = True
            End If

            ButtonItem16.Tag = dr.GetString("office_log_program")
            If dr.GetString("office_log_program") = "0|0|0|0|0" Then
                ButtonItem16.Visible = False
            Else
                ButtonItem16.Visible = True
            End If

            If ButtonItem17.Visible = False And _
                ButtonItem16.Visible = False Then
                ' In these office blocks the flag is written before Visible, unlike most blocks
                ' above. The order does not matter, because neither line reads the other.
                RibbonBar6.Tag = "1"
                RibbonBar6.Visible = False
            End If

            ButtonItem48.Tag = dr.GetString("office_schedule_of_activity")
            If dr.GetString("office_schedule_of_activity") = "0|0|0|0|0" Then
                ButtonItem48.Visible = False
            Else
                ButtonItem48.Visible = True
            End If

            If ButtonItem48.Visible = False Then
                RibbonBar17.Tag = "1"
                RibbonBar17.Visible = False
            End If

            'lapral
            ButtonItem14.Tag = dr.GetString("office_employers")
            If dr.GetString("office_employers") = "0|0|0|0|0" Then
                ButtonItem14.Visible = False
            Else
                ButtonItem14.Visible = True
            End If

            If ButtonItem14.Visible = False Then
                RibbonBar22.Tag = "1"
                RibbonBar22.Visible = False
            End If


            ' Kantor hides only when all three office bars are flagged.
            If RibbonBar6.Tag = "1" And RibbonBar17.Tag = "1" And RibbonBar22.Tag = "1" Then
                Kantor.Visible = False
            Else
                Kantor.Visible = True
            End If

            '-===================================================================================================

            'TOOLS
            'tools
            RibbonBar5.Tag = "0"
            ' Tools bar flags are reset: RibbonBar5 for keygen and numbering, and RibbonBar55 for
            ' old-data processing.
            RibbonBar55.Tag = "0"
            '-===================================================================================================

            ButtonItem53.Tag = dr.GetString("tools_keygen")
            If dr.GetString("tools_keygen") = "0|0|0|0|0" Then
                ButtonItem53.Visible = False
            Else
                ButtonItem53.Visible = True
            End If

            ButtonItem178.Tag = dr.GetString("no_inv_kwt")
            If dr.GetString("no_inv_kwt") = "0|0|0|0|0" Then
                ButtonItem178.Visible = False
            Else
                ButtonItem178.Visible = True
            End If

            ' Unlike many earlier bars, RibbonBar5 is set both ways. A later row in the loop can
            ' therefore make it visible again after an earlier row hid it.
            If ButtonItem53.Visible = False And _
                ButtonItem178.Visible = False Then
                RibbonBar5.Visible = False
                RibbonBar5.Tag = "1"
            Else
                RibbonBar5.Visible = True
                RibbonBar5.Tag = "0"
            End If
            '-===================================================================================================

            ButtonItem249.Tag = dr.GetString("process_old_data")
            ' Old-data processing alone decides RibbonBar55, which is also set both ways.
            If dr.GetString("process_old_data") = "0|0|0|0|0" Then
                ButtonItem249.Visible = False
            Else
                ButtonItem249.Visible = True
            End If

            If ButtonItem249.Visible = False Then
                RibbonBar55.Visible = False
                RibbonBar55.Tag = "1"
            Else
                RibbonBar55.Visible = True
                RibbonBar55.Tag = "0"
            End If


            ' RibbonTabItem7 hides only when both tools bars are flagged.
            If RibbonBar5.Tag = "1" And _
                RibbonBar55.Tag = "1" Then

                RibbonTabItem7.Visible = False

            Else
                RibbonTabItem7.Visible = True
            End If

            'SETTING
            'leveling
            RibbonBar13.Tag = "0"
            'kwitansi
            RibbonBar14.Tag = "0"
            'backup data
            RibbonBar16.Tag = "0"
            'Backgrond
            RibbonBar23.Tag = "0"
            'Export Import
            RibbonBar42.Tag = "0"
            ' Settings bar flags are reset here: leveling, backup, kwitansi, background and the
            ' two export and import bars.
            RibbonBar43.Tag = "0"

            ' The user-group and change-password buttons decide RibbonBar13.
            ButtonItem33.Tag = dr.GetString("setting_group_pengguna")
            If dr.GetString("setting_group_pengguna") = "0|0|0|0|0" Then
                ButtonItem33.Visible = False
            Else
                ButtonItem33.Visible = True
            End If

            ButtonItem32.Tag = dr.GetString("setting_change_password")
            If dr.GetString("setting_change_password") = "0|0|0|0|0" Then
                ButtonItem32.Visible = False
            Else
                ButtonItem32.Visible = True
            End If

            If ButtonItem33.Visible = False And _
                ButtonItem32.Visible = False Then

                RibbonBar13.Visible = False

                RibbonBar13.Tag = "1"

            End If

            ButtonItem15.Tag = dr.GetString("setting_backup_data")
            If dr.GetString("setting_backup_data") = "0|0|0|0|0" Then
                ButtonItem15.Visible = False
            Else
                ButtonItem15.Visible = True
            End If

            ' RestoreData follows the same rule as the numbered buttons. Together with backup and
            ' database connection, it decides RibbonBar14.
            RestoreData.Tag = dr.GetString("setting_restore_data")
            If dr.GetString("setting_restore_data") = "0|0|0|0|0" Then
                RestoreData.Visible = False
            Else
                RestoreData.Visible = True
            End If

            ButtonItem36.Tag = dr.GetString("setting_database_connection")
            If dr.GetString("setting_database_connection") = "0|0|0|0|0" Then
                ButtonItem36.Visible = False
            Else
                ButtonItem36.Visible = True
            End If

            If ButtonItem15.Visible = False And _
                RestoreData.Visible = False And _
                ButtonItem36.Visible = False Then

                RibbonBar14.Visible = False

                RibbonBar14.Tag = "1"

            End If

            'kwitansi
            ButtonItem78.Tag = dr.GetString("setting_content_kwitansi")
            ' The kwitansi content setting alone decides RibbonBar16.
            If dr.GetString("setting_content_kwitansi") = "0|0|0|0|0" Then
                ButtonItem78.Visible = False
            Else
                ButtonItem78.Visible = True
            End If

            If ButtonItem78.Visible = False Then

                RibbonBar16.Visible = False
                RibbonBar16.Tag = "1"

            End If

            'Backgrond
            ButtonItem85.Tag = dr.GetString("setting_background")
            ' The background and running-text settings decide RibbonBar23.
            If dr.GetString("setting_background") = "0|0|0|0|0" Then
                ButtonItem85.Visible = False
            Else
                ButtonItem85.Visible = True
            End If

            ButtonItem86.Tag = dr.GetString("setting_running_text")
            If dr.GetString("setting_running_text") = "0|0|0|0|0" Then
                ButtonItem86.Visible = False
            Else
                ButtonItem86.Visible = True
            End If

            If ButtonItem85.Visible = False And _
                ButtonItem86.Visible = False Then

                RibbonBar23.Visible = False

                RibbonBar23.Tag = "1"

            End If

            'export import
            ButtonItem190.Tag = dr.GetString("export_data")
            ' General export and import decide RibbonBar42.
            If dr.GetString("export_data") = "0|0|0|0|0" Then
                ButtonItem190.Visible = False
            Else
                ButtonItem190.Visible = True
            End If
            ButtonItem191.Tag = dr.GetString("import_data")
            If dr.GetString("import_data") = "0|0|0|0|0" Then
                ButtonItem191.Visible = False
            Else
                ButtonItem191.Visible = True
            End If

            If ButtonItem190.Visible = False And _
                ButtonItem191.Visible = False Then
                RibbonBar42.Visible = False
                RibbonBar42.Tag = "1"
            End If

            '==========================================================================================================
            'Export Import data Kwitansi
            ButtonItem192.Tag = dr.GetString("export_data_kwitansi")
            ' Kwitansi export and import decide RibbonBar43.
            If dr.GetString("export_data_kwitansi") = "0|0|0|0|0" Then
                ButtonItem192.Visible = False
            Else
                ButtonItem192.Visible = True
            End If

            ButtonItem193.Tag = dr.GetString("import_data_kwitansi")
            If dr.GetString("import_data_kwitansi") = "0|0|0|0|0" Then
                ButtonItem193.Visible = False
            Else
                ButtonItem193.Visible = True
            End If

            If ButtonItem192.Visible = False And _
                ButtonItem193.Visible = False Then
                RibbonBar43.Visible = False
                RibbonBar43.Tag = "1"
            End If

            '==========================================================================================================
            'Export Import data deposit
            ButtonItem247.Tag = dr.GetString("export_deposit")
            ' Deposit export and import decide RibbonBar54. That bar's Tag is written only when
            ' both are hidden.
            If dr.GetString("export_deposit") = "0|0|0|0|0" Then
                ButtonItem247.Visible = False
            Else
                ButtonItem247.Visible = True
            End If

            ButtonItem248.Tag = dr.GetString("import_deposit")
            If dr.GetString("import_deposit") = "0|0|0|0|0" Then
                ButtonItem248.Visible = False
            Else
                ButtonItem248.Visible = True
            End If

            If ButtonItem247.Visible = False And _
                ButtonItem248.Visible = False Then
                RibbonBar54.Visible = False
                RibbonBar54.Tag = "1"
            End If


            ' Exort data warehouse

            ButtonItem225.Tag = dr.GetString("export_data_warehouse")
            ' Warehouse export alone decides RibbonBar59, hidden and flagged only when it is
            ' denied.
            If dr.GetString("export_data_warehouse") = "0|0|0|0|0" Then
                ButtonItem225.Visible = False
            Else
                ButtonItem225.Visible = True
            End If

            If ButtonItem225.Visible = False Then
                RibbonBar59.Visible = False
                RibbonBar59.Tag = "1"
            End If


            '===============================================================================================
            'Setting Tambahan (master demokit,entry posting orderdemokit dan basecamp kit , setting porsi insentive sales&collection delivery)
            '==============================================================================================

            'Master Demokit
            ButtonItem182.Tag = dr.GetString("master_demokit")
            ' The seven demokit and basecamp buttons below are each shown or hidden on their own.
            ' None of them feeds a bar flag in this method.
            If dr.GetString("master_demokit") = "0|0|0|0|0" Then
                ButtonItem182.Visible = False
            Else
                ButtonItem182.Visible = True
            End If

            'Master Basecampkit
            ButtonItem183.Tag = dr.GetString("master_basecampkit")
            If dr.GetString("master_basecampkit") = "0|0|0|0|0" Then
                ButtonItem183.Visible = False
            Else
                ButtonItem183.Visible = True
            End If

            'Master Basecamp
            ButtonItem184.Tag = dr.GetString("master_basecamp")
            If dr.GetString("master_basecamp") = "0|0|0|0|0" Then
                ButtonItem184.Visible = False
            Else
                ButtonItem184.Visible = True
            End If

            'Entry Demokit Order
            ButtonItem185.Tag = dr.GetString("entry_demokit_order")
            If dr.GetString("entry_demokit_order") = "0|0|0|0|0" Then
                ButtonItem185.Visible = False
            Else
                ButtonItem185.Visible = True
            End If

            'Posting Demokit Order
            ButtonItem186.Tag = dr.GetString("process_demokit_order_posting")
            If dr.GetString("process_demokit_order_posting") = "0|0|0|0|0" Then
                ButtonItem186.Visible = False
            Else
                ButtonItem186.Visible = True
            End If

            'Entry Basecamp Order
            ButtonItem187.Tag = dr.GetString("entry_basecamp_order")
            If dr.GetString("entry_basecamp_order") = "0|0|0|0|0" Then
                ButtonItem187.Visible = False
            Else
                ButtonItem187.Visible = True
            End If

            'Posting Basecamp Order
            ButtonItem188.Tag = dr.GetString("process_basecamp_order_posting")
            If dr.GetString("process_basecamp_order_posting") = "0|0|0|0|0" Then
                ButtonItem188.Visible = False
            Else
                ButtonItem188.Visible = True
            End If

            '============================ CHECKING ===========================================
            'potong insentif sale
            ButtonItem145.Tag = dr.GetString("incentive_sales_scheme")
            ' The three incentive-scheme buttons decide RibbonBar35, which is set both ways.
            If dr.GetString("incentive_sales_scheme") = "0|0|0|0|0" Then
                ButtonItem145.Visible = False
            Else
                ButtonItem145.Visible = True
            End If

            ButtonItem106.Tag = dr.GetString("incentive_collection_scheme")
            If dr.GetString("incentive_collection_scheme") = "0|0|0|0|0" Then
                ButtonItem106.Visible = False
            Else
                ButtonItem106.Visible = True
            End If

            'ganti nama insentif kirim barang
            ButtonItem165.Tag = dr.GetString("incentive_delevery_scheme")
            If dr.GetString("incentive_delevery_scheme") = "0|0|0|0|0" Then
                ButtonItem165.Visible = False
            Else
                ButtonItem165.Visible = True
            End If

            If ButtonItem145.Visible = False And _
               ButtonItem106.Visible = False And _
               ButtonItem165.Visible = False Then
                RibbonBar35.Visible = False
                RibbonBar35.Tag = "1"
            Else
                RibbonBar35.Visible = True
                RibbonBar35.Tag = "0"
            End If

            'hitung insentif sale
            ButtonItem105.Tag = dr.GetString("incentive_2in1")
            ' The five incentive calculation buttons (2in1, demo, demo booker, team manager, asm)
            ' decide RibbonBar36, which is also set both ways.
            If dr.GetString("incentive_2in1") = "0|0|0|0|0" Then
                ButtonItem105.Visible = False
            Else
                ButtonItem105.Visible = True
            End If

            ButtonItem120.Tag = dr.GetString("incentive_demo")
            If dr.GetString("incentive_demo") = "0|0|0|0|0" Then
                ButtonItem120.Visible = False
            Else
                ButtonItem120.Visible = True
            End If

            ButtonItem121.Tag = dr.GetString("incentive_demo_booker")
            If dr.GetString("incentive_demo_booker") = "0|0|0|0|0" Then
                ButtonItem121.Visible = False
            Else
                ButtonItem121.Visible = True
            End If

            ButtonItem128.Tag = dr.GetString("incentive_team_manager")
            If dr.GetString("incentive_team_manager") = "0|0|0|0|0" Then
                ButtonItem128.Visible = False
            Else
                ButtonItem128.Visible = True
            End If

            ButtonItem136.Tag = dr.GetString("incentice_asm")
            If dr.GetString("incentice_asm") = "0|0|0|0|0" Then
                ButtonItem136.Visible = False
            Else
                ButtonItem136.Visible = True
            End If

            If ButtonItem105.Visible = False And _
               ButtonItem120.Visible = False And _
               ButtonItem121.Visible = False And _
                ButtonItem128.Visible = False And _
                ButtonItem136.Visible = False Then
                RibbonBar36.Visible = False
                RibbonBar36.Tag = "1"
            Else
                RibbonBar36.Visible = True
                RibbonBar36.Tag = "0"
            End If

            ' The five collection-side incentive buttons decide RibbonBar37, set both ways.
            ButtonItem160.Tag = dr.GetString("incentive_collector")
            If dr.GetString("incentive_collector") = "0|0|0|0|0" Then
                ButtonItem160.Visible = False
            Else
                ButtonItem160.Visible = True
            End If

            ButtonItem161.Tag = dr.GetString("incentive_verificator")
            If dr.GetString("incentive_verificator") = "0|0|0|0|0" Then
                ButtonItem161.Visible = False
            Else
                ButtonItem161.Visible = True
            End If

            ButtonItem162.Tag = dr.GetString("incentice_coordinator")
            If dr.GetString("incentice_coordinator") = "0|0|0|0|0" Then
                ButtonItem162.Visible = False
            Else
                ButtonItem162.Visible = True
            End If

            ButtonItem163.Tag = dr.GetString("incentive_supervisor")
            If dr.GetString("incentive_supervisor") = "0|0|0|0|0" Then
                ButtonItem163.Visible = False
            Else
                ButtonItem163.Visible = True
            End If

            ButtonItem164.Tag = dr.GetString("incentive_delivery_product")
            If dr.GetString("incentive_delivery_product") = "0|0|0|0|0" Then
                ButtonItem164.Visible = False
            Else
                ButtonItem164.Visible = True
            End If

            ' These three incentive bars get flags like the other bars. No tab-level test in this
            ' method reads them.
            If ButtonItem160.Visible = False And _
               ButtonItem161.Visible = False And _
               ButtonItem162.Visible = False And _
               ButtonItem163.Visible = False And _
                ButtonItem164.Visible = False Then
                RibbonBar37.Visible = False
                RibbonBar37.Tag = "1"
            Else
                RibbonBar37.Visible = True
                RibbonBar37.Tag = "0"
            End If


            '==============================================================================================

        Loop
        Finally
        ' Runs even when a GetString call throws, for example on a NULL value or a column name
        ' that master_group does not have. The reader, command and connection are released before
        ' the exception leaves Load.
        dr.Close()
        cmd.Dispose()
        ' This leaves conn closed at the end of Load whichever way the permission block ends.
        conn.Close()
        End Try

        ' Collapsing and re-expanding the ribbon around a Refresh makes it redraw with the
        ' visibility settings applied above, after every bar and tab has been decided.
        ribbonControl1.Expanded = False
        ribbonControl1.Refresh()
        ribbonControl1.Expanded = True

    End Sub


End Class
