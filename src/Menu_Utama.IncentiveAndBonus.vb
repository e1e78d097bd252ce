' Swaps the screen shown in the main window's content area, Panel1, each time a menu item is
' clicked. Every handler with a body, except ButtonItem178's, runs the same sequence: clear
' Panel1, create a new instance of one form type, make that form a borderless child that fills the
' panel, then show it, raise it and focus it. Panel1 is the only state these handlers share, and
' when any of them finishes, the panel holds just the screen that handler created. ButtonItem178
' instead opens one of two modal dialogs, chosen by the Tag of a status bar label, and leaves
' Panel1 as it is.
Imports MySql.Data.MySqlClient
Partial Public Class Menu_Utama
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ButtonItem108's handler is the template that the rest of the file copies line for line,
    ''' changing only the form type after New. A change to how screens are hosted, such as keeping
    ''' the old screen or reusing an instance, has to be made in every copy, or menu items will
    ''' start behaving differently from each other.
    ''' </summary>
    Private Sub ButtonItem108_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem108.Click
        ' This removes the previous screen from the panel, and Panel1_ControlRemoved disposes it
        ' without closing it. Its FormClosing and FormClosed handlers do not run, so a screen cannot
        ' rely on them to save data when the user moves to another item.
        Panel1.Controls.Clear()
        ' A new instance is built on every click, so choosing the same menu item twice drops the
        ' first screen and any unsaved input in it, and the new screen starts from its own
        ' defaults. JP is a local variable, so once this handler returns, the screen can only be
        ' reached through Panel1.Controls.
        Dim JP As New scheme_bonus_demo
        ' A Form starts out as a top-level window, and WinForms throws an ArgumentException when a
        ' top-level control is added to another control's Controls collection. This line must
        ' therefore stay before the Add below.
        JP.TopLevel = False
        ' Panel1 becomes the parent here. Because Clear has already run, the new screen is the
        ' panel's only child and sits at index 0 of Panel1.Controls.
        Panel1.Controls.Add(JP)
        ' Fill makes the screen take up Panel1's whole client area and follow it when the main
        ' window is resized. The docking is worked out against the parent set on the line above.
        JP.Dock = DockStyle.Fill
        ' With no border the screen has no caption bar, so the user cannot drag it around inside
        ' the panel or close it with a title-bar button, and it looks like part of the main
        ' window.
        JP.FormBorderStyle = FormBorderStyle.None
        ' A child form stays hidden until it is shown. The first Show also raises the form's Load
        ' event, so any Load code in the screen runs with the docking and border settings already
        ' applied.
        JP.Show()
        ' Moving the screen to the top of Panel1's z-order means that, since it fills the panel,
        ' it is drawn over any other control that ends up in the panel.
        JP.BringToFront()
        ' Focus comes last because a control only accepts focus once it is visible and enabled,
        ' which Show has just made true. Its Boolean result is ignored, so a screen that refuses
        ' focus is still shown.
        JP.Focus()
    End Sub

    ''' <summary>
    ''' Which screen a menu item opens is decided only by the Handles clause and the type after New.
    ''' Remapping an item means editing those two places in its handler.
    ''' </summary>
    Private Sub ButtonItem107_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem107.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_incentive_demo
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    ''' <summary>
    ''' Because Clear runs before New, a constructor that throws for this screen leaves Panel1 empty
    ''' rather than still showing the previous screen.
    ''' </summary>
    Private Sub ButtonItem109_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem109.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_incentive_lain_demo
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    ''' <summary>
    ''' If Clear were moved after the Add, it would remove the screen that had just been added and
    ''' leave the panel blank. Clear must come first.
    ''' </summary>
    Private Sub ButtonItem110_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem110.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_month_target_demo
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    ''' <summary>
    ''' Clear removes every control in Panel1, not just the last screen. Anything else placed in the
    ''' panel is dropped too whenever a menu item is chosen.
    ''' </summary>
    Private Sub ButtonItem111_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem111.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_semester_demo
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    ''' <summary>
    ''' For example, choosing this item while another screen fills Panel1 removes that screen first
    ''' and only then docks scheme_bonus_year_demo. Two screens are never docked to fill the panel
    ''' at the same time.
    ''' </summary>
    Private Sub ButtonItem112_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem112.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_year_demo
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem114_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem114.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_incentive_demo_booker
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem115_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem115.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_demo_booker
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem116_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem116.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_incentive_lain_demo_booker
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    ''' <summary>
    ''' The missing underscore in this name changes nothing. The Handles clause, not the method
    ''' name, connects this method to ButtonItem117's Click event.
    ''' </summary>
    Private Sub ButtonItem117Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem117.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_month_target_demo_booker
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()

    End Sub

    Private Sub ButtonItem118_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem118.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_semester_demo_booker
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()

    End Sub

    ''' <summary>
    ''' Dock and FormBorderStyle are set while the form is still hidden, so the screen first appears
    ''' already filling the panel and without a border, rather than at its designed size.
    ''' </summary>
    Private Sub ButtonItem119_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem119.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_year_demo_booker
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()

    End Sub

    Private Sub ButtonItem120_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem120.Click
        Panel1.Controls.Clear()
        Dim JP As New incentive_bonus_demo
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem121_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem121.Click
        Panel1.Controls.Clear()
        Dim JP As New incentive_bonus_demo_booker
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem122_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem122.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_triwulan_demo
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()

    End Sub

    Private Sub ButtonItem123_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem123.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_triwulan_demo_booker
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    ''' <summary>
    ''' With TopLevel off, the screen is a child window inside Panel1, not a separate window of its
    ''' own. It moves, hides and minimizes together with the main window.
    ''' </summary>
    Private Sub ButtonItem125_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem125.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_incentive_tm
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem126_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem126.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_tm
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem127_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem127.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_year_tm
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem129_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem129.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_incentive_tm_target
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem131_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem131.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_tm_target
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    ''' <summary>
    ''' The handlers are not in numeric order; for example, ButtonItem128 comes after ButtonItem131
    ''' and ButtonItem113 after ButtonItem144. The order in the file has no effect on which click
    ''' runs which method.
    ''' </summary>
    Private Sub ButtonItem128_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem128.Click
        Panel1.Controls.Clear()
        Dim JP As New incentive_bonus_tm
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem130_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem130.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_tm_syarat_prestasi
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem133_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem133.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_asm
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem134_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem134.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_year_asm
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem135_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem135.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_asm_target
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem136_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem136.Click
        Panel1.Controls.Clear()
        Dim JP As New incentive_bonus_asm
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem138_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem138.Click

        Panel1.Controls.Clear()
        Dim JP As New scheme_incentive_canvas
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem139_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem139.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_incentive_canvas_extra_target
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()

    End Sub

    ''' <summary>
    ''' The screen is created with its parameterless constructor, and this handler passes it
    ''' nothing. Any context it needs has to come from somewhere other than this click.
    ''' </summary>
    Private Sub ButtonItem143_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem143.Click
        Panel1.Controls.Clear()
        Dim JP As New data_income_sales
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem144_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem144.Click
        Panel1.Controls.Clear()
        Dim JP As New data_Outcome_sales
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem113_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem113.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_collector
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()

    End Sub

    Private Sub ButtonItem124_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem124.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_incentive_collector
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()

    End Sub

    Private Sub ButtonItem132_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem132.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_incentive_collector_lain
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem106_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem106.Click

    End Sub

    ''' <summary>
    ''' The _1 suffix is only part of the method name. ButtonItem142.Click reaches this method
    ''' through its Handles clause, like every other handler here.
    ''' </summary>
    Private Sub ButtonItem142_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem142.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_verifikator
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem153_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem153.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_verifikator_rule
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem154_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem154.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_incentive_verifikator_sp_verifikasi
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem155_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem155.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_incentive_verifikator_collection
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem157_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem157.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_coordinator
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem159_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem159.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_supervisor
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem160_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem160.Click
        Panel1.Controls.Clear()
        Dim JP As New incentive_bonus_collector
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()

    End Sub

    Private Sub ButtonItem161_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem161.Click
        Panel1.Controls.Clear()
        Dim JP As New incentive_bonus_verifikator
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()

    End Sub

    Private Sub ButtonItem162_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem162.Click
        Panel1.Controls.Clear()
        Dim JP As New incentive_bonus_coordinator
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem163_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem163.Click
        Panel1.Controls.Clear()
        Dim JP As New incentive_bonus_supervisor
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()

    End Sub

    Private Sub ButtonItem166_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem166.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_incentive_delivery
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()

    End Sub

    Private Sub ButtonItem164_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem164.Click
        Panel1.Controls.Clear()
        Dim JP As New incentive_bonus_delivery
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()

    End Sub

    ''' <summary>
    ''' Nothing here looks at the user's role or at ToolStripStatusLabel5.Tag, unlike
    ''' ButtonItem178's handler. Every user who can click this item gets the same screen type.
    ''' </summary>
    Private Sub ButtonItem167_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem167.Click
        Panel1.Controls.Clear()
        Dim JP As New sales_canvas
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem140_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem140.Click

        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_canvas
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()

    End Sub

    Private Sub ButtonItem171_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem171.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_leader_canvas
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem173_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem173.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_leader_canvas_syarat_jumlah_prom
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub
    Private Sub ButtonItem169_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem169.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_salary_leader_canvas
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()

    End Sub
    Private Sub ButtonItem170_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem170.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_incentive_leader_canvas
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()

    End Sub
    Private Sub ButtonItem172_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem172.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_incentive_leader_canvas_extra_target
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()

    End Sub
    Private Sub ButtonItem175_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem175.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_bonus_driver_canvas
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()

    End Sub
    Private Sub ButtonItem176_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem176.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_incentive_driver_canvas
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()

    End Sub
    Private Sub ButtonItem177_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem177.Click
        Panel1.Controls.Clear()
        Dim JP As New scheme_incentive_driver_canvas_extra_target
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()

    End Sub
    Private Sub ButtonItem178_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem178.Click
        ' Tag is an Object being compared with a String, so VB compares them as text at run time.
        ' A Tag of Nothing counts as an empty string and does not match, which sends the click to
        ' the non-admin dialog.
        If ToolStripStatusLabel5.Tag = "ADM" Then
            ' The form's type name is used as a value, so VB shows its default form instance.
            ' ShowDialog blocks this handler until the dialog closes, and whatever screen is in
            ' Panel1 stays where it is.
            nomor_invoice_kwitansi_admin.ShowDialog()
        Else
            ' A form closed after ShowDialog is hidden rather than disposed. The same default
            ' instance, with the values left in its controls, can therefore come back on the next
            ' click, unlike the Panel1 screens, which are rebuilt every time.
            nomor_invoice_kwitansi.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Unlike ButtonItem178's dialogs, this screen opens with Show, not ShowDialog. The handler
    ''' returns at once, the menu stays usable, and choosing another item replaces the screen.
    ''' </summary>
    Private Sub ButtonItem179_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem179.Click
        Panel1.Controls.Clear()
        Dim JP As New master_cabang
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem180_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem180.Click
        Panel1.Controls.Clear()
        Dim JP As New report_credit_notes
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem182_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem182.Click
        Panel1.Controls.Clear()
        Dim JP As New demokit
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem183_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem183.Click
        Panel1.Controls.Clear()
        Dim JP As New basecampkit
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem184_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem184.Click
        Panel1.Controls.Clear()
        Dim JP As New basecamp
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    Private Sub ButtonItem185_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem185.Click
        Panel1.Controls.Clear()
        Dim JP As New entry_demokit_order
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub

    ''' <summary>
    ''' As a trace: clicking ButtonItem186 while master_cabang fills the panel first removes
    ''' master_cabang. A new process_demokit_order_posting is then created, made a borderless child
    ''' docked to fill Panel1, and shown (which runs its Load code). Finally it is raised above any
    ''' sibling and given focus.
    ''' </summary>
    Private Sub ButtonItem186_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem186.Click
        Panel1.Controls.Clear()
        Dim JP As New process_demokit_order_posting
        JP.TopLevel = False
        Panel1.Controls.Add(JP)
        JP.Dock = DockStyle.Fill
        JP.FormBorderStyle = FormBorderStyle.None
        JP.Show()
        JP.BringToFront()
        JP.Focus()
    End Sub
End Class
