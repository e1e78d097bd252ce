' Drives the main window's navigation. Most ribbon button handlers empty Panel1 and then host a
' newly created form inside it as a borderless child that fills the panel, so only one screen
' shows at a time. Panel1_ControlRemoved disposes whatever Panel1 loses, and this links the two
' halves: clearing the panel in a click handler is what releases the previous screen. Five
' handlers choose between two versions of a screen by counting the pipe-separated fields in their
' button's Tag. Two timers update the status strip, one with the current date and time and one by
' scrolling the first item's text, and a ribbon command switches the ribbon between expanded and
' collapsed.
Partial Public Class Menu_Utama
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On each Timer2 tick, writes the Date from Now into ToolStripStatusLabel4 through Visual
    ''' Basic's implicit conversion to text, so the shown format follows the current culture.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ToolStripStatusLabel4.Text = Now
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Scrolls the first status strip item's text one character to the left per tick by moving
        ' the first character to the end. For example, "ABCD" becomes "BCDA" and returns to "ABCD"
        ' after four ticks.
        Dim Str As String = StatusStrip.Items(0).Text
        ' A one-character text stays the same ("A" becomes "" & "A"). An empty text makes
        ' Substring(1) throw, so item 0 must hold at least one character while Timer1 runs.
        StatusStrip.Items(0).Text = Str.Substring(1) & Str.Substring(0, 1)
    End Sub
    ''' <summary>
    ''' Chooses the button image from the command's Checked flag as it stands when this click is
    ''' handled: ImageList1 index 1 when checked, index 0 otherwise. ImageList1 therefore needs at
    ''' least two images.
    ''' </summary>
    Private Sub ButtonItem35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem35.Click
        If RibbonStateCommand.Checked Then
            Me.ButtonItem35.Image = Me.ImageList1.Images(1)
        Else
            Me.ButtonItem35.Image = Me.ImageList1.Images(0)
        End If
    End Sub
    Private Sub RibbonStateCommand_Executed(ByVal sender As Object, ByVal e As System.EventArgs) Handles RibbonStateCommand.Executed
        ' Applies the old Checked value to the ribbon and then inverts it, so after each run
        ' Checked is the opposite of Expanded. Starting from Checked True, the ribbon expands and
        ' Checked becomes False, so the next run collapses it.
        ribbonControl1.Expanded = RibbonStateCommand.Checked
        RibbonStateCommand.Checked = Not RibbonStateCommand.Checked
    End Sub

    ''' <summary>
    ''' Opens master_provinsi in Panel1. The other screen handlers repeat these same steps with a
    ''' different form class, and the reason for each step is noted on that step.
    ''' </summary>
    Private Sub ButtonItem43_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem43.Click
        ' Each control removed here raises Panel1_ControlRemoved, which disposes it. The panel is
        ' emptied before the new form is constructed, so if that constructor throws, the panel
        ' stays blank.
        Panel1.Controls.Clear()
        Dim form As New master_provinsi()
        ' A Form is a top-level window by default, and WinForms will not add a top-level control
        ' to another control's Controls collection, so this must be cleared before the Add below.
        form.TopLevel = False
        ' The local variable goes out of scope when this method returns, so from here on Panel1's
        ' Controls collection is what holds the form until Panel1_ControlRemoved disposes it.
        Panel1.Controls.Add(form)
        ' Fill makes the form follow Panel1's size, so it resizes with the main window instead of
        ' keeping its designer size.
        form.Dock = DockStyle.Fill
        ' Without a border the form has no caption bar or sizing frame, so it cannot be moved or
        ' closed on its own and looks like part of the main window.
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        ' A form starts hidden, and adding it to Panel1 does not make it visible, so Show is still
        ' needed after the Add.
        form.Show()
        form.BringToFront()
        ' Gives keyboard input to the hosted form, so the user can type into it right after the
        ' ribbon click.
        form.Focus()
    End Sub

    ''' <summary>
    ''' Each click builds a new master_kabupaten, so unsaved input in a screen opened earlier is
    ''' lost when the Clear below disposes it.
    ''' </summary>
    Private Sub ButtonItem44_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem44.Click
        Panel1.Controls.Clear()
        Dim form As New master_kabupaten()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    ''' <summary>
    ''' Dock and border style are set before Show, so master_kecamatan first appears already filling
    ''' Panel1 and without a caption.
    ''' </summary>
    Private Sub ButtonItem45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem45.Click
        Panel1.Controls.Clear()
        Dim form As New master_kecamatan()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    ''' <summary>
    ''' Clicking this while master_desa is already showing still disposes that instance and creates
    ''' another, because nothing checks what Panel1 currently holds.
    ''' </summary>
    Private Sub ButtonItem46_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem46.Click
        Panel1.Controls.Clear()
        Dim form As New master_desa()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    ''' <summary>
    ''' term gets no data from this handler: it is built with its parameterless constructor and only
    ''' its layout properties are set, so it must load whatever it shows by itself.
    ''' </summary>
    Private Sub ButtonItem59_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem59.Click
        Panel1.Controls.Clear()
        Dim form As New term()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem61_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem61.Click
        Panel1.Controls.Clear()
        Dim form As New product()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem62_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem62.Click
        Panel1.Controls.Clear()
        Dim form As New product_set()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem60_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem60.Click
        Panel1.Controls.Clear()
        Dim form As New price_list()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem42.Click
        Panel1.Controls.Clear()
        Dim form As New area()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem4.Click
        Panel1.Controls.Clear()
        Dim form As New prospect()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem3.Click
        Panel1.Controls.Clear()
        Dim form As New memo()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem2.Click
        Panel1.Controls.Clear()
        Dim form As New customer()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem47_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem47.Click
        Panel1.Controls.Clear()
        Dim form As New warehouse()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem63_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem63.Click
        Panel1.Controls.Clear()
        Dim form As New operation_coordinator()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem65_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem65.Click
        Panel1.Controls.Clear()
        Dim form As New operation_verificator()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem66_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem66.Click
        Panel1.Controls.Clear()
        Dim form As New truck()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem67_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem67.Click
        Panel1.Controls.Clear()
        Dim form As New deliveryman()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem68_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem68.Click
        Panel1.Controls.Clear()
        Dim form As New operation_collector()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem70_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem70.Click
        Panel1.Controls.Clear()
        Dim form As New document_number()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()

    End Sub

    ''' <summary>
    ''' Picks the screen version from ButtonItem7's Tag. The text is split on "|", exactly six
    ''' fields open sales_asm_new, and any other count opens sales_asm. For example, "a|b|c|d|e|f"
    ''' has five pipes and six fields, while "a|b|c" has three fields and opens the older screen.
    ''' </summary>
    Private Sub ButtonItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem7.Click
        Panel1.Controls.Clear()
        ' Tag is an Object converted to String here. A Tag left as Nothing would make the Split
        ' below fail, so the button's Tag must be set before it is clicked. An empty Tag splits
        ' into one field and opens the older screen.
        Dim str As String = ButtonItem7.Tag
        Dim words As String() = str.Split(New Char() {"|"c})
        ' The test is an exact match, so seven or more fields also go to the Else branch.
        If words.Length = 6 Then
            Dim form As New sales_asm_new()
            form.TopLevel = False
            Panel1.Controls.Add(form)
            form.Dock = DockStyle.Fill
            form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            form.Show()
            form.BringToFront()
            form.Focus()
        Else
            Dim form As New sales_asm()
            form.TopLevel = False
            Panel1.Controls.Add(form)
            form.Dock = DockStyle.Fill
            form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            form.Show()
            form.BringToFront()
            form.Focus()
        End If
    End Sub

    ''' <summary>
    ''' ButtonItem8 applies the same six-field rule to its own Tag to choose between sales_tm_new
    ''' and sales_tm, so each button's version is decided independently of the others.
    ''' </summary>
    Private Sub ButtonItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem8.Click
        Panel1.Controls.Clear()
        Dim str As String = ButtonItem8.Tag
        Dim words As String() = str.Split(New Char() {"|"c})
        If words.Length = 6 Then
            Dim form As New sales_tm_new()
            form.TopLevel = False
            Panel1.Controls.Add(form)
            form.Dock = DockStyle.Fill
            form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            form.Show()
            form.BringToFront()
            form.Focus()
        Else
            Dim form As New sales_tm()
            form.TopLevel = False
            Panel1.Controls.Add(form)
            form.Dock = DockStyle.Fill
            form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            form.Show()
            form.BringToFront()
            form.Focus()
        End If
    End Sub

    Private Sub ButtonItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem9.Click
        Panel1.Controls.Clear()
        Dim str As String = ButtonItem9.Tag
        Dim words As String() = str.Split(New Char() {"|"c})
        If words.Length = 6 Then
            Dim form As New sales_db_new()
            form.TopLevel = False
            Panel1.Controls.Add(form)
            form.Dock = DockStyle.Fill
            form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            form.Show()
            form.BringToFront()
            form.Focus()
        Else
            Dim form As New sales_db()
            form.TopLevel = False
            Panel1.Controls.Add(form)
            form.Dock = DockStyle.Fill
            form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            form.Show()
            form.BringToFront()
            form.Focus()
        End If
    End Sub

    ''' <summary>
    ''' sales_twoinone_new and sales_twoinone go through identical hosting steps, so the Tag changes
    ''' only which class is created, not how it is placed in Panel1.
    ''' </summary>
    Private Sub ButtonItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem10.Click
        Panel1.Controls.Clear()
        Dim str As String = ButtonItem10.Tag
        Dim words As String() = str.Split(New Char() {"|"c})
        If words.Length = 6 Then
            Dim form As New sales_twoinone_new()
            form.TopLevel = False
            Panel1.Controls.Add(form)
            form.Dock = DockStyle.Fill
            form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            form.Show()
            form.BringToFront()
            form.Focus()
        Else
            Dim form As New sales_twoinone()
            form.TopLevel = False
            Panel1.Controls.Add(form)
            form.Dock = DockStyle.Fill
            form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            form.Show()
            form.BringToFront()
            form.Focus()
        End If
    End Sub

    ''' <summary>
    ''' As in the four handlers above, the Tag is read and split again on every click, so changing
    ''' ButtonItem11's Tag at run time changes which version the next click opens.
    ''' </summary>
    Private Sub ButtonItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem11.Click
        Panel1.Controls.Clear()
        Dim str As String = ButtonItem11.Tag
        Dim words As String() = str.Split(New Char() {"|"c})
        If words.Length = 6 Then
            Dim form As New sales_pd_new()
            form.TopLevel = False
            Panel1.Controls.Add(form)
            form.Dock = DockStyle.Fill
            form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            form.Show()
            form.BringToFront()
            form.Focus()
        Else
            Dim form As New sales_pd()
            form.TopLevel = False
            Panel1.Controls.Add(form)
            form.Dock = DockStyle.Fill
            form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            form.Show()
            form.BringToFront()
            form.Focus()
        End If
    End Sub

    Private Sub ButtonItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem12.Click
        Panel1.Controls.Clear()
        Dim form As New operation_spv()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub
    ''' <summary>
    ''' entry_sales_order and process_sales_order_posting (ButtonItem23) are opened by separate
    ''' buttons, each as a new instance, so nothing in this class passes data from one screen to the
    ''' other.
    ''' </summary>
    Private Sub ButtonItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem13.Click
        Panel1.Controls.Clear()
        Dim form As New entry_sales_order()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem23.Click
        Panel1.Controls.Clear()
        Dim form As New process_sales_order_posting()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem24.Click
        Panel1.Controls.Clear()
        Dim form As New entry_verificator_assignment()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
        form.Focus()
    End Sub

    Private Sub ButtonItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem25.Click
        Panel1.Controls.Clear()
        Dim form As New process_verificator_assignment_posting()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem26.Click
        Panel1.Controls.Clear()
        Dim form As New entry_post_verification_order()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem27.Click
        Panel1.Controls.Clear()
        Dim form As New process_post_verification_order_posting()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem28.Click
        Panel1.Controls.Clear()
        Dim form As New helper()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem37.Click
        Panel1.Controls.Clear()
        Dim form As New entry_deliveryman_assignment()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem40.Click
        Panel1.Controls.Clear()
        Dim form As New process_delivery_assignment_posting()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem41.Click
        Panel1.Controls.Clear()
        Dim form As New entry_actual_of_sales()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem49.Click
        Panel1.Controls.Clear()
        Dim form As New process_actual_of_sales_posting()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem50.Click
        Panel1.Controls.Clear()
        Dim form As New inquiry_statement_of_account()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem51.Click
        Panel1.Controls.Clear()
        Dim form As New process_billing_pra_posting()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    ''' <summary>
    ''' Unlike the hosting handlers, this shows generate as a modal dialog. Panel1 is not cleared,
    ''' the current screen stays in place, and this handler does not return until the dialog closes.
    ''' </summary>
    Private Sub ButtonItem53_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem53.Click
        generate.ShowDialog()
    End Sub

    Private Sub ButtonItem54_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem54.Click
        Panel1.Controls.Clear()
        Dim form As New entry_lembar_hasil_inkaso()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem55_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem55.Click
        Panel1.Controls.Clear()
        Dim form As New entry_collection()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem56_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem56.Click
        Panel1.Controls.Clear()
        Dim form As New process_collection_posting()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem57_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem57.Click

    End Sub

    ''' <summary>
    ''' Report screens are hosted the same way as entry screens, so opening a report replaces and
    ''' disposes whatever entry or process screen was showing.
    ''' </summary>
    Private Sub ButtonItem58_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem58.Click
        Panel1.Controls.Clear()
        Dim form As New report_sales_order()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem64_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem64.Click
        Panel1.Controls.Clear()
        Dim form As New report_verificator_assignment()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem71_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem71.Click
        Panel1.Controls.Clear()
        Dim form As New report_post_verification_order()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem72_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem72.Click
        Panel1.Controls.Clear()
        Dim form As New report_deliveryman_assignment()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem73_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem73.Click
        Panel1.Controls.Clear()
        Dim form As New report_actual_of_sales()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem74_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem74.Click
        Panel1.Controls.Clear()
        Dim form As New report_billing_process()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem75_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem75.Click
        Panel1.Controls.Clear()
        Dim form As New report_billing()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem17.Click
        Panel1.Controls.Clear()
        Dim form As New master_perusahaan()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem77_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem77.Click
        Panel1.Controls.Clear()
        Dim form As New report_collection()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem76_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem76.Click
        Panel1.Controls.Clear()
        Dim form As New report_lhi()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem79_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem79.Click
        Panel1.Controls.Clear()
        Dim form As New report_kwitansi()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem80_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem80.Click
        Panel1.Controls.Clear()
        Dim form As New cut_off_date_sales()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem81_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem81.Click
        Panel1.Controls.Clear()
        Dim form As New cut_off_date_collector()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()

    End Sub

    ''' <summary>
    ''' customer_sub is a different class from customer (ButtonItem2), so each button opens its own
    ''' new screen, and nothing here links one to the other.
    ''' </summary>
    Private Sub ButtonItem82_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem82.Click
        Panel1.Controls.Clear()
        Dim form As New customer_sub()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
        form.Focus()
    End Sub

    Private Sub ButtonItem83_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem83.Click
        Panel1.Controls.Clear()
        Dim form As New report_collection_closing()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    Private Sub ButtonItem84_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem84.Click
        Panel1.Controls.Clear()
        Dim form As New report_sales_closing()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    ''' <summary>
    ''' agenda uses the same hosting steps, so it replaces the current screen and is disposed in
    ''' turn when the next screen is opened.
    ''' </summary>
    Private Sub ButtonItem48_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem48.Click
        Panel1.Controls.Clear()
        Dim form As New agenda()
        form.TopLevel = False
        Panel1.Controls.Add(form)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        form.Show()
        form.BringToFront()
        form.Focus()
    End Sub

    ''' <summary>
    ''' Runs for each control that leaves Panel1, including every removal made by Controls.Clear in
    ''' the handlers above. A control taken out of Panel1 is therefore disposed and cannot be added
    ''' back later; a new instance is needed instead.
    ''' </summary>
    Private Sub Panel1_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Panel1.ControlRemoved
        ' A screen taken out of Panel1 is no longer used, so its window handles are released here.
        If Not e.Control.IsDisposed AndAlso Not e.Control.Disposing Then
            ' The guard skips controls that are already disposed or in the middle of disposing.
            ' Disposing a child also removes it from its parent and raises this event again, so
            ' without the guard Dispose would be re-entered from inside its own disposal.
            e.Control.Dispose()
        End If
    End Sub
End Class
