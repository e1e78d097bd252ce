Partial Class Menu_Utama
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Menu_Utama))
        '
        'RibbonBar13
        '
        Me.RibbonBar13.Location = New System.Drawing.Point(3, 0)
        Me.RibbonBar13.Name = "RibbonBar13"
        Me.RibbonBar13.Size = New System.Drawing.Size(112, 81)
        Me.RibbonBar13.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar13.TabIndex = 0
        Me.RibbonBar13.Text = "User Management"
        Me.RibbonBar13.TitleStyle.Class = ""
        Me.RibbonBar13.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar13.TitleStyleMouseOver.Class = ""
        Me.RibbonBar13.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem33
        '
        Me.ButtonItem33.Image = CType(resources.GetObject("ButtonItem33.Image"), System.Drawing.Image)
        Me.ButtonItem33.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem33.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem33.Name = "ButtonItem33"
        Me.ButtonItem33.SubItemsExpandWidth = 14
        Me.ButtonItem33.Text = "Group"
        '
        'ButtonItem32
        '
        Me.ButtonItem32.Image = CType(resources.GetObject("ButtonItem32.Image"), System.Drawing.Image)
        Me.ButtonItem32.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem32.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem32.Name = "ButtonItem32"
        Me.ButtonItem32.SubItemsExpandWidth = 14
        Me.ButtonItem32.Text = "Change Password"
        '
        'RibbonPanel3
        '
        Me.RibbonPanel3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonPanel3.Controls.Add(Me.RibbonBar22)
        Me.RibbonPanel3.Controls.Add(Me.RibbonBar17)
        Me.RibbonPanel3.Controls.Add(Me.RibbonBar6)
        Me.RibbonPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanel3.Location = New System.Drawing.Point(0, 26)
        Me.RibbonPanel3.Name = "RibbonPanel3"
        Me.RibbonPanel3.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RibbonPanel3.Size = New System.Drawing.Size(1336, 84)
        Me.RibbonPanel3.Style.Class = ""
        Me.RibbonPanel3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel3.StyleMouseDown.Class = ""
        Me.RibbonPanel3.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel3.StyleMouseOver.Class = ""
        Me.RibbonPanel3.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel3.TabIndex = 3
        Me.RibbonPanel3.Visible = False
        '
        'RibbonBar22
        '
        Me.RibbonBar22.AutoOverflowEnabled = True
        Me.RibbonBar22.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar22.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar22.BackgroundStyle.Class = ""
        Me.RibbonBar22.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar22.ContainerControlProcessDialogKey = True
        Me.RibbonBar22.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar22.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem14})
        Me.RibbonBar22.Location = New System.Drawing.Point(190, 0)
        Me.RibbonBar22.Name = "RibbonBar22"
        Me.RibbonBar22.Size = New System.Drawing.Size(69, 81)
        Me.RibbonBar22.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar22.TabIndex = 2
        Me.RibbonBar22.Text = "Office"
        Me.RibbonBar22.TitleStyle.Class = ""
        Me.RibbonBar22.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar22.TitleStyleMouseOver.Class = ""
        Me.RibbonBar22.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem14
        '
        Me.ButtonItem14.Image = CType(resources.GetObject("ButtonItem14.Image"), System.Drawing.Image)
        Me.ButtonItem14.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem14.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem14.Name = "ButtonItem14"
        Me.ButtonItem14.SubItemsExpandWidth = 14
        Me.ButtonItem14.Text = "Employers"
        '
        'RibbonBar17
        '
        Me.RibbonBar17.AutoOverflowEnabled = True
        Me.RibbonBar17.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar17.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar17.BackgroundStyle.Class = ""
        Me.RibbonBar17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar17.ContainerControlProcessDialogKey = True
        Me.RibbonBar17.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar17.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem48})
        Me.RibbonBar17.Location = New System.Drawing.Point(121, 0)
        Me.RibbonBar17.Name = "RibbonBar17"
        Me.RibbonBar17.Size = New System.Drawing.Size(69, 81)
        Me.RibbonBar17.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar17.TabIndex = 1
        Me.RibbonBar17.Text = "Notes"
        Me.RibbonBar17.TitleStyle.Class = ""
        Me.RibbonBar17.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar17.TitleStyleMouseOver.Class = ""
        Me.RibbonBar17.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem48
        '
        Me.ButtonItem48.Image = CType(resources.GetObject("ButtonItem48.Image"), System.Drawing.Image)
        Me.ButtonItem48.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem48.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem48.Name = "ButtonItem48"
        Me.ButtonItem48.SubItemsExpandWidth = 14
        Me.ButtonItem48.Text = "Schedule Of Activity"
        '
        'RibbonBar6
        '
        Me.RibbonBar6.AutoOverflowEnabled = True
        Me.RibbonBar6.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar6.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar6.BackgroundStyle.Class = ""
        Me.RibbonBar6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar6.ContainerControlProcessDialogKey = True
        Me.RibbonBar6.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar6.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem17, Me.ButtonItem16})
        Me.RibbonBar6.Location = New System.Drawing.Point(3, 0)
        Me.RibbonBar6.Name = "RibbonBar6"
        Me.RibbonBar6.Size = New System.Drawing.Size(118, 81)
        Me.RibbonBar6.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar6.TabIndex = 0
        Me.RibbonBar6.Text = "Office"
        Me.RibbonBar6.TitleStyle.Class = ""
        Me.RibbonBar6.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar6.TitleStyleMouseOver.Class = ""
        Me.RibbonBar6.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem17
        '
        Me.ButtonItem17.Image = CType(resources.GetObject("ButtonItem17.Image"), System.Drawing.Image)
        Me.ButtonItem17.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem17.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem17.Name = "ButtonItem17"
        Me.ButtonItem17.SubItemsExpandWidth = 14
        Me.ButtonItem17.Text = "Company"
        '
        'ButtonItem16
        '
        Me.ButtonItem16.Image = CType(resources.GetObject("ButtonItem16.Image"), System.Drawing.Image)
        Me.ButtonItem16.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem16.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem16.Name = "ButtonItem16"
        Me.ButtonItem16.SubItemsExpandWidth = 14
        Me.ButtonItem16.Text = "Log Program"
        '
        'RibbonPanel11
        '
        Me.RibbonPanel11.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonPanel11.Controls.Add(Me.RibbonBar37)
        Me.RibbonPanel11.Controls.Add(Me.RibbonBar36)
        Me.RibbonPanel11.Controls.Add(Me.RibbonBar35)
        Me.RibbonPanel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanel11.Location = New System.Drawing.Point(0, 26)
        Me.RibbonPanel11.Name = "RibbonPanel11"
        Me.RibbonPanel11.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RibbonPanel11.Size = New System.Drawing.Size(1336, 84)
        Me.RibbonPanel11.Style.Class = ""
        Me.RibbonPanel11.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel11.StyleMouseDown.Class = ""
        Me.RibbonPanel11.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel11.StyleMouseOver.Class = ""
        Me.RibbonPanel11.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel11.TabIndex = 12
        Me.RibbonPanel11.Visible = False
        '
        'RibbonBar37
        '
        Me.RibbonBar37.AutoOverflowEnabled = True
        Me.RibbonBar37.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar37.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar37.BackgroundStyle.Class = ""
        Me.RibbonBar37.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar37.ContainerControlProcessDialogKey = True
        Me.RibbonBar37.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar37.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem160, Me.ButtonItem161, Me.ButtonItem162, Me.ButtonItem163, Me.ButtonItem164})
        Me.RibbonBar37.Location = New System.Drawing.Point(383, 0)
        Me.RibbonBar37.Name = "RibbonBar37"
        Me.RibbonBar37.Size = New System.Drawing.Size(344, 81)
        Me.RibbonBar37.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar37.TabIndex = 12
        Me.RibbonBar37.Text = "Collection"
        Me.RibbonBar37.TitleStyle.Class = ""
        Me.RibbonBar37.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar37.TitleStyleMouseOver.Class = ""
        Me.RibbonBar37.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem160
        '
        Me.ButtonItem160.Image = CType(resources.GetObject("ButtonItem160.Image"), System.Drawing.Image)
        Me.ButtonItem160.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem160.Name = "ButtonItem160"
        Me.ButtonItem160.SubItemsExpandWidth = 14
        Me.ButtonItem160.Tag = "1|1|1|1|1"
        Me.ButtonItem160.Text = "Collector"
        '
        'ButtonItem161
        '
        Me.ButtonItem161.Image = CType(resources.GetObject("ButtonItem161.Image"), System.Drawing.Image)
        Me.ButtonItem161.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem161.Name = "ButtonItem161"
        Me.ButtonItem161.SubItemsExpandWidth = 14
        Me.ButtonItem161.Tag = "1|1|1|1|1"
        Me.ButtonItem161.Text = "Verificator"
        '
        'ButtonItem162
        '
        Me.ButtonItem162.Image = CType(resources.GetObject("ButtonItem162.Image"), System.Drawing.Image)
        Me.ButtonItem162.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem162.Name = "ButtonItem162"
        Me.ButtonItem162.SubItemsExpandWidth = 14
        Me.ButtonItem162.Tag = "1|1|1|1|1"
        Me.ButtonItem162.Text = "Coordinator"
        '
        'ButtonItem163
        '
        Me.ButtonItem163.Image = CType(resources.GetObject("ButtonItem163.Image"), System.Drawing.Image)
        Me.ButtonItem163.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem163.Name = "ButtonItem163"
        Me.ButtonItem163.SubItemsExpandWidth = 14
        Me.ButtonItem163.Tag = "1|1|1|1|1"
        Me.ButtonItem163.Text = "Supervisor"
        '
        'ButtonItem164
        '
        Me.ButtonItem164.Image = CType(resources.GetObject("ButtonItem164.Image"), System.Drawing.Image)
        Me.ButtonItem164.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem164.Name = "ButtonItem164"
        Me.ButtonItem164.SubItemsExpandWidth = 14
        Me.ButtonItem164.Tag = "1|1|1|1|1"
        Me.ButtonItem164.Text = "Delivery Product"
        '
        'RibbonBar36
        '
        Me.RibbonBar36.AutoOverflowEnabled = True
        Me.RibbonBar36.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar36.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar36.BackgroundStyle.Class = ""
        Me.RibbonBar36.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar36.ContainerControlProcessDialogKey = True
        Me.RibbonBar36.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar36.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem105, Me.ButtonItem120, Me.ButtonItem121, Me.ButtonItem128, Me.ButtonItem136})
        Me.RibbonBar36.Location = New System.Drawing.Point(153, 0)
        Me.RibbonBar36.Name = "RibbonBar36"
        Me.RibbonBar36.Size = New System.Drawing.Size(230, 81)
        Me.RibbonBar36.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar36.TabIndex = 11
        Me.RibbonBar36.Text = "Sales"
        Me.RibbonBar36.TitleStyle.Class = ""
        Me.RibbonBar36.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar36.TitleStyleMouseOver.Class = ""
        Me.RibbonBar36.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem105
        '
        Me.ButtonItem105.Image = CType(resources.GetObject("ButtonItem105.Image"), System.Drawing.Image)
        Me.ButtonItem105.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem105.Name = "ButtonItem105"
        Me.ButtonItem105.SubItemsExpandWidth = 14
        Me.ButtonItem105.Tag = "1|1|1|1|1"
        Me.ButtonItem105.Text = "2 in 1"
        '
        'ButtonItem120
        '
        Me.ButtonItem120.Image = CType(resources.GetObject("ButtonItem120.Image"), System.Drawing.Image)
        Me.ButtonItem120.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem120.Name = "ButtonItem120"
        Me.ButtonItem120.SubItemsExpandWidth = 14
        Me.ButtonItem120.Tag = "1|1|1|1|1"
        Me.ButtonItem120.Text = "Demo"
        '
        'ButtonItem121
        '
        Me.ButtonItem121.Image = CType(resources.GetObject("ButtonItem121.Image"), System.Drawing.Image)
        Me.ButtonItem121.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem121.Name = "ButtonItem121"
        Me.ButtonItem121.SubItemsExpandWidth = 14
        Me.ButtonItem121.Tag = "1|1|1|1|1"
        Me.ButtonItem121.Text = "Demo Booker"
        '
        'ButtonItem128
        '
        Me.ButtonItem128.Image = CType(resources.GetObject("ButtonItem128.Image"), System.Drawing.Image)
        Me.ButtonItem128.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem128.Name = "ButtonItem128"
        Me.ButtonItem128.SubItemsExpandWidth = 14
        Me.ButtonItem128.Tag = "1|1|1|1|1"
        Me.ButtonItem128.Text = "Team Manager"
        '
        'ButtonItem136
        '
        Me.ButtonItem136.Image = CType(resources.GetObject("ButtonItem136.Image"), System.Drawing.Image)
        Me.ButtonItem136.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem136.Name = "ButtonItem136"
        Me.ButtonItem136.SubItemsExpandWidth = 14
        Me.ButtonItem136.Tag = "1|1|1|1|1"
        Me.ButtonItem136.Text = "A S M"
        '
        'RibbonBar35
        '
        Me.RibbonBar35.AutoOverflowEnabled = True
        Me.RibbonBar35.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar35.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar35.BackgroundStyle.Class = ""
        Me.RibbonBar35.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar35.ContainerControlProcessDialogKey = True
        Me.RibbonBar35.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar35.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem145, Me.ButtonItem106, Me.ButtonItem165})
        Me.RibbonBar35.Location = New System.Drawing.Point(3, 0)
        Me.RibbonBar35.Name = "RibbonBar35"
        Me.RibbonBar35.Size = New System.Drawing.Size(150, 81)
        Me.RibbonBar35.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar35.TabIndex = 10
        Me.RibbonBar35.Text = "Master Scheme"
        Me.RibbonBar35.TitleStyle.Class = ""
        Me.RibbonBar35.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar35.TitleStyleMouseOver.Class = ""
        Me.RibbonBar35.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem145
        '
        Me.ButtonItem145.Image = CType(resources.GetObject("ButtonItem145.Image"), System.Drawing.Image)
        Me.ButtonItem145.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem145.Name = "ButtonItem145"
        Me.ButtonItem145.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem146, Me.ButtonItem147, Me.ButtonItem148, Me.ButtonItem149, Me.ButtonItem150, Me.ButtonItem151, Me.ButtonItem152})
        Me.ButtonItem145.SubItemsExpandWidth = 14
        Me.ButtonItem145.Text = "Sales"
        '
        'ButtonItem146
        '
        Me.ButtonItem146.Image = CType(resources.GetObject("ButtonItem146.Image"), System.Drawing.Image)
        Me.ButtonItem146.Name = "ButtonItem146"
        Me.ButtonItem146.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem99, Me.ButtonItem103, Me.ButtonItem102, Me.ButtonItem101, Me.ButtonItem100, Me.ButtonItem104})
        Me.ButtonItem146.Text = "Promotor 2 in 1"
        '
        'ButtonItem99
        '
        Me.ButtonItem99.Image = CType(resources.GetObject("ButtonItem99.Image"), System.Drawing.Image)
        Me.ButtonItem99.Name = "ButtonItem99"
        Me.ButtonItem99.Tag = "1|1|1|1|1"
        Me.ButtonItem99.Text = "Scheme Incentive Of Month"
        '
        'ButtonItem103
        '
        Me.ButtonItem103.Image = CType(resources.GetObject("ButtonItem103.Image"), System.Drawing.Image)
        Me.ButtonItem103.Name = "ButtonItem103"
        Me.ButtonItem103.Tag = "1|1|1|1|1"
        Me.ButtonItem103.Text = "Scheme Bonus Of Semester"
        '
        'ButtonItem102
        '
        Me.ButtonItem102.Image = CType(resources.GetObject("ButtonItem102.Image"), System.Drawing.Image)
        Me.ButtonItem102.Name = "ButtonItem102"
        Me.ButtonItem102.Tag = "1|1|1|1|1"
        Me.ButtonItem102.Text = "Month Target"
        Me.ButtonItem102.Visible = False
        '
        'ButtonItem101
        '
        Me.ButtonItem101.Image = CType(resources.GetObject("ButtonItem101.Image"), System.Drawing.Image)
        Me.ButtonItem101.Name = "ButtonItem101"
        Me.ButtonItem101.Tag = "1|1|1|1|1"
        Me.ButtonItem101.Text = "Scheme Other"
        '
        'ButtonItem100
        '
        Me.ButtonItem100.Image = CType(resources.GetObject("ButtonItem100.Image"), System.Drawing.Image)
        Me.ButtonItem100.Name = "ButtonItem100"
        Me.ButtonItem100.Tag = "1|1|1|1|1"
        Me.ButtonItem100.Text = "Scheme Bonus Of Month"
        '
        'ButtonItem104
        '
        Me.ButtonItem104.Image = CType(resources.GetObject("ButtonItem104.Image"), System.Drawing.Image)
        Me.ButtonItem104.Name = "ButtonItem104"
        Me.ButtonItem104.Tag = "1|1|1|1|1"
        Me.ButtonItem104.Text = "Scheme Bonus Of Year"
        '
        'ButtonItem147
        '
        Me.ButtonItem147.Image = CType(resources.GetObject("ButtonItem147.Image"), System.Drawing.Image)
        Me.ButtonItem147.Name = "ButtonItem147"
        Me.ButtonItem147.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem107, Me.ButtonItem111, Me.ButtonItem122, Me.ButtonItem110, Me.ButtonItem109, Me.ButtonItem108, Me.ButtonItem112})
        Me.ButtonItem147.Text = "Promotor Demo"
        '
        'ButtonItem107
        '
        Me.ButtonItem107.Image = CType(resources.GetObject("ButtonItem107.Image"), System.Drawing.Image)
        Me.ButtonItem107.Name = "ButtonItem107"
        Me.ButtonItem107.Tag = "1|1|1|1|1"
        Me.ButtonItem107.Text = "Scheme Incentive Of Month"
        '
        'ButtonItem111
        '
        Me.ButtonItem111.Image = CType(resources.GetObject("ButtonItem111.Image"), System.Drawing.Image)
        Me.ButtonItem111.Name = "ButtonItem111"
        Me.ButtonItem111.Tag = "1|1|1|1|1"
        Me.ButtonItem111.Text = "Scheme Bonus Of Semester"
        '
        'ButtonItem122
        '
        Me.ButtonItem122.Image = CType(resources.GetObject("ButtonItem122.Image"), System.Drawing.Image)
        Me.ButtonItem122.Name = "ButtonItem122"
        Me.ButtonItem122.Tag = "1|1|1|1|1"
        Me.ButtonItem122.Text = "Scheme Bonus Of Triwulan"
        '
        'ButtonItem110
        '
        Me.ButtonItem110.Image = CType(resources.GetObject("ButtonItem110.Image"), System.Drawing.Image)
        Me.ButtonItem110.Name = "ButtonItem110"
        Me.ButtonItem110.Tag = "1|1|1|1|1"
        Me.ButtonItem110.Text = "Month Target"
        Me.ButtonItem110.Visible = False
        '
        'ButtonItem109
        '
        Me.ButtonItem109.Image = CType(resources.GetObject("ButtonItem109.Image"), System.Drawing.Image)
        Me.ButtonItem109.Name = "ButtonItem109"
        Me.ButtonItem109.Tag = "1|1|1|1|1"
        Me.ButtonItem109.Text = "Scheme Other"
        '
        'ButtonItem108
        '
        Me.ButtonItem108.Image = CType(resources.GetObject("ButtonItem108.Image"), System.Drawing.Image)
        Me.ButtonItem108.Name = "ButtonItem108"
        Me.ButtonItem108.Tag = "1|1|1|1|1"
        Me.ButtonItem108.Text = "Scheme Bonus Of Month"
        '
        'ButtonItem112
        '
        Me.ButtonItem112.Image = CType(resources.GetObject("ButtonItem112.Image"), System.Drawing.Image)
        Me.ButtonItem112.Name = "ButtonItem112"
        Me.ButtonItem112.Tag = "1|1|1|1|1"
        Me.ButtonItem112.Text = "Scheme Bonus Of Year"
        '
        'ButtonItem148
        '
        Me.ButtonItem148.Image = CType(resources.GetObject("ButtonItem148.Image"), System.Drawing.Image)
        Me.ButtonItem148.Name = "ButtonItem148"
        Me.ButtonItem148.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem114, Me.ButtonItem118, Me.ButtonItem123, Me.ButtonItem117, Me.ButtonItem116, Me.ButtonItem115, Me.ButtonItem119})
        Me.ButtonItem148.Text = "Promotor Demo Booker"
        '
        'ButtonItem114
        '
        Me.ButtonItem114.Image = CType(resources.GetObject("ButtonItem114.Image"), System.Drawing.Image)
        Me.ButtonItem114.Name = "ButtonItem114"
        Me.ButtonItem114.Tag = "1|1|1|1|1"
        Me.ButtonItem114.Text = "Scheme Incentive Of Month"
        '
        'ButtonItem118
        '
        Me.ButtonItem118.Image = CType(resources.GetObject("ButtonItem118.Image"), System.Drawing.Image)
        Me.ButtonItem118.Name = "ButtonItem118"
        Me.ButtonItem118.Tag = "1|1|1|1|1"
        Me.ButtonItem118.Text = "Scheme Bonus Of Semester"
        '
        'ButtonItem123
        '
        Me.ButtonItem123.Image = CType(resources.GetObject("ButtonItem123.Image"), System.Drawing.Image)
        Me.ButtonItem123.Name = "ButtonItem123"
        Me.ButtonItem123.Tag = "1|1|1|1|1"
        Me.ButtonItem123.Text = "Scheme Bonus Of Triwulan"
        '
        'ButtonItem117
        '
        Me.ButtonItem117.Image = CType(resources.GetObject("ButtonItem117.Image"), System.Drawing.Image)
        Me.ButtonItem117.Name = "ButtonItem117"
        Me.ButtonItem117.Tag = "1|1|1|1|1"
        Me.ButtonItem117.Text = "Month Target"
        Me.ButtonItem117.Visible = False
        '
        'ButtonItem116
        '
        Me.ButtonItem116.Image = CType(resources.GetObject("ButtonItem116.Image"), System.Drawing.Image)
        Me.ButtonItem116.Name = "ButtonItem116"
        Me.ButtonItem116.Tag = "1|1|1|1|1"
        Me.ButtonItem116.Text = "Scheme Other"
        '
        'ButtonItem115
        '
        Me.ButtonItem115.Image = CType(resources.GetObject("ButtonItem115.Image"), System.Drawing.Image)
        Me.ButtonItem115.Name = "ButtonItem115"
        Me.ButtonItem115.Tag = "1|1|1|1|1"
        Me.ButtonItem115.Text = "Scheme Bonus Of Month"
        '
        'ButtonItem119
        '
        Me.ButtonItem119.Image = CType(resources.GetObject("ButtonItem119.Image"), System.Drawing.Image)
        Me.ButtonItem119.Name = "ButtonItem119"
        Me.ButtonItem119.Tag = "1|1|1|1|1"
        Me.ButtonItem119.Text = "Scheme Bonus Of Year"
        '
        'ButtonItem149
        '
        Me.ButtonItem149.Image = CType(resources.GetObject("ButtonItem149.Image"), System.Drawing.Image)
        Me.ButtonItem149.Name = "ButtonItem149"
        Me.ButtonItem149.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem125, Me.ButtonItem130, Me.ButtonItem131, Me.ButtonItem126, Me.ButtonItem129, Me.ButtonItem127})
        Me.ButtonItem149.Text = "Team Manager"
        '
        'ButtonItem125
        '
        Me.ButtonItem125.Image = CType(resources.GetObject("ButtonItem125.Image"), System.Drawing.Image)
        Me.ButtonItem125.Name = "ButtonItem125"
        Me.ButtonItem125.Tag = "1|1|1|1|1"
        Me.ButtonItem125.Text = "Scheme Incentive Of Month"
        '
        'ButtonItem130
        '
        Me.ButtonItem130.Image = CType(resources.GetObject("ButtonItem130.Image"), System.Drawing.Image)
        Me.ButtonItem130.Name = "ButtonItem130"
        Me.ButtonItem130.Tag = "1|1|1|1|1"
        Me.ButtonItem130.Text = "Rule Of Bonus Ekstra TM"
        '
        'ButtonItem131
        '
        Me.ButtonItem131.Image = CType(resources.GetObject("ButtonItem131.Image"), System.Drawing.Image)
        Me.ButtonItem131.Name = "ButtonItem131"
        Me.ButtonItem131.Tag = "1|1|1|1|1"
        Me.ButtonItem131.Text = "Target for TM Bonus Month"
        '
        'ButtonItem126
        '
        Me.ButtonItem126.Image = CType(resources.GetObject("ButtonItem126.Image"), System.Drawing.Image)
        Me.ButtonItem126.Name = "ButtonItem126"
        Me.ButtonItem126.Tag = "1|1|1|1|1"
        Me.ButtonItem126.Text = "Scheme Bonus Of Month"
        '
        'ButtonItem129
        '
        Me.ButtonItem129.Image = CType(resources.GetObject("ButtonItem129.Image"), System.Drawing.Image)
        Me.ButtonItem129.Name = "ButtonItem129"
        Me.ButtonItem129.Tag = "1|1|1|1|1"
        Me.ButtonItem129.Text = "Target for TM Incentive Month"
        '
        'ButtonItem127
        '
        Me.ButtonItem127.Image = CType(resources.GetObject("ButtonItem127.Image"), System.Drawing.Image)
        Me.ButtonItem127.Name = "ButtonItem127"
        Me.ButtonItem127.Tag = "1|1|1|1|1"
        Me.ButtonItem127.Text = "Scheme Bonus Of Year"
        '
        'ButtonItem150
        '
        Me.ButtonItem150.Image = CType(resources.GetObject("ButtonItem150.Image"), System.Drawing.Image)
        Me.ButtonItem150.Name = "ButtonItem150"
        Me.ButtonItem150.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem133, Me.ButtonItem135, Me.ButtonItem134})
        Me.ButtonItem150.Text = "A S M"
        '
        'ButtonItem133
        '
        Me.ButtonItem133.Image = CType(resources.GetObject("ButtonItem133.Image"), System.Drawing.Image)
        Me.ButtonItem133.Name = "ButtonItem133"
        Me.ButtonItem133.Tag = "1|1|1|1|1"
        Me.ButtonItem133.Text = "Scheme Bonus"
        '
        'ButtonItem135
        '
        Me.ButtonItem135.Image = CType(resources.GetObject("ButtonItem135.Image"), System.Drawing.Image)
        Me.ButtonItem135.Name = "ButtonItem135"
        Me.ButtonItem135.Tag = "1|1|1|1|1"
        Me.ButtonItem135.Text = "Target for ASM Bonus Month"
        '
        'ButtonItem134
        '
        Me.ButtonItem134.Image = CType(resources.GetObject("ButtonItem134.Image"), System.Drawing.Image)
        Me.ButtonItem134.Name = "ButtonItem134"
        Me.ButtonItem134.Tag = "1|1|1|1|1"
        Me.ButtonItem134.Text = "Scheme Bonus Of Year"
        '
        'ButtonItem151
        '
        Me.ButtonItem151.Image = CType(resources.GetObject("ButtonItem151.Image"), System.Drawing.Image)
        Me.ButtonItem151.Name = "ButtonItem151"
        Me.ButtonItem151.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem141, Me.ButtonItem168, Me.ButtonItem174})
        Me.ButtonItem151.Text = "Promotor Canvas"
        '
        'ButtonItem141
        '
        Me.ButtonItem141.Image = CType(resources.GetObject("ButtonItem141.Image"), System.Drawing.Image)
        Me.ButtonItem141.Name = "ButtonItem141"
        Me.ButtonItem141.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem138, Me.ButtonItem139, Me.ButtonItem140})
        Me.ButtonItem141.Text = "Promotor Canvas"
        '
        'ButtonItem138
        '
        Me.ButtonItem138.Image = CType(resources.GetObject("ButtonItem138.Image"), System.Drawing.Image)
        Me.ButtonItem138.Name = "ButtonItem138"
        Me.ButtonItem138.Tag = "1|1|1|1|1"
        Me.ButtonItem138.Text = "Scheme Incentive Of Month"
        '
        'ButtonItem139
        '
        Me.ButtonItem139.Image = CType(resources.GetObject("ButtonItem139.Image"), System.Drawing.Image)
        Me.ButtonItem139.Name = "ButtonItem139"
        Me.ButtonItem139.Tag = "1|1|1|1|1"
        Me.ButtonItem139.Text = "Target for Extra Incentive "
        '
        'ButtonItem140
        '
        Me.ButtonItem140.Image = CType(resources.GetObject("ButtonItem140.Image"), System.Drawing.Image)
        Me.ButtonItem140.Name = "ButtonItem140"
        Me.ButtonItem140.Tag = "1|1|1|1|1"
        Me.ButtonItem140.Text = "Scheme Bonus and Salary"
        '
        'ButtonItem168
        '
        Me.ButtonItem168.Image = CType(resources.GetObject("ButtonItem168.Image"), System.Drawing.Image)
        Me.ButtonItem168.Name = "ButtonItem168"
        Me.ButtonItem168.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem169, Me.ButtonItem170, Me.ButtonItem172, Me.ButtonItem171, Me.ButtonItem173})
        Me.ButtonItem168.Text = "Leader Canvas"
        '
        'ButtonItem169
        '
        Me.ButtonItem169.Image = CType(resources.GetObject("ButtonItem169.Image"), System.Drawing.Image)
        Me.ButtonItem169.Name = "ButtonItem169"
        Me.ButtonItem169.Tag = "1|1|1|1|1"
        Me.ButtonItem169.Text = "Salary"
        '
        'ButtonItem170
        '
        Me.ButtonItem170.Image = CType(resources.GetObject("ButtonItem170.Image"), System.Drawing.Image)
        Me.ButtonItem170.Name = "ButtonItem170"
        Me.ButtonItem170.Tag = "1|1|1|1|1"
        Me.ButtonItem170.Text = "Scheme Incentive Of Month"
        '
        'ButtonItem172
        '
        Me.ButtonItem172.Image = CType(resources.GetObject("ButtonItem172.Image"), System.Drawing.Image)
        Me.ButtonItem172.Name = "ButtonItem172"
        Me.ButtonItem172.Tag = "1|1|1|1|1"
        Me.ButtonItem172.Text = "Target for Extra Incentive "
        '
        'ButtonItem171
        '
        Me.ButtonItem171.Image = CType(resources.GetObject("ButtonItem171.Image"), System.Drawing.Image)
        Me.ButtonItem171.Name = "ButtonItem171"
        Me.ButtonItem171.Tag = "1|1|1|1|1"
        Me.ButtonItem171.Text = "Bonus and Prestasi"
        '
        'ButtonItem173
        '
        Me.ButtonItem173.Image = CType(resources.GetObject("ButtonItem173.Image"), System.Drawing.Image)
        Me.ButtonItem173.Name = "ButtonItem173"
        Me.ButtonItem173.Tag = "1|1|1|1|1"
        Me.ButtonItem173.Text = "Rule Of Bonus Jumlah Prom"
        '
        'ButtonItem174
        '
        Me.ButtonItem174.Image = CType(resources.GetObject("ButtonItem174.Image"), System.Drawing.Image)
        Me.ButtonItem174.Name = "ButtonItem174"
        Me.ButtonItem174.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem175, Me.ButtonItem176, Me.ButtonItem177})
        Me.ButtonItem174.Text = "Driver Canvas"
        '
        'ButtonItem175
        '
        Me.ButtonItem175.Image = CType(resources.GetObject("ButtonItem175.Image"), System.Drawing.Image)
        Me.ButtonItem175.Name = "ButtonItem175"
        Me.ButtonItem175.Tag = "1|1|1|1|1"
        Me.ButtonItem175.Text = "Bonus"
        '
        'ButtonItem176
        '
        Me.ButtonItem176.Image = CType(resources.GetObject("ButtonItem176.Image"), System.Drawing.Image)
        Me.ButtonItem176.Name = "ButtonItem176"
        Me.ButtonItem176.Tag = "1|1|1|1|1"
        Me.ButtonItem176.Text = "Scheme Incentive Of Month"
        '
        'ButtonItem177
        '
        Me.ButtonItem177.Image = CType(resources.GetObject("ButtonItem177.Image"), System.Drawing.Image)
        Me.ButtonItem177.Name = "ButtonItem177"
        Me.ButtonItem177.Tag = "1|1|1|1|1"
        Me.ButtonItem177.Text = "Target for Extra Incentive "
        '
        'ButtonItem152
        '
        Me.ButtonItem152.Image = CType(resources.GetObject("ButtonItem152.Image"), System.Drawing.Image)
        Me.ButtonItem152.Name = "ButtonItem152"
        Me.ButtonItem152.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem143, Me.ButtonItem144})
        Me.ButtonItem152.Text = "Sales Payment"
        '
        'ButtonItem143
        '
        Me.ButtonItem143.Name = "ButtonItem143"
        Me.ButtonItem143.Text = "Income"
        '
        'ButtonItem144
        '
        Me.ButtonItem144.Name = "ButtonItem144"
        Me.ButtonItem144.Text = "Outcome"
        '
        'ButtonItem106
        '
        Me.ButtonItem106.Image = CType(resources.GetObject("ButtonItem106.Image"), System.Drawing.Image)
        Me.ButtonItem106.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem106.Name = "ButtonItem106"
        Me.ButtonItem106.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem98, Me.ButtonItem137, Me.ButtonItem156, Me.ButtonItem158})
        Me.ButtonItem106.SubItemsExpandWidth = 14
        Me.ButtonItem106.Text = "Collection"
        '
        'ButtonItem98
        '
        Me.ButtonItem98.Image = CType(resources.GetObject("ButtonItem98.Image"), System.Drawing.Image)
        Me.ButtonItem98.Name = "ButtonItem98"
        Me.ButtonItem98.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem113, Me.ButtonItem124, Me.ButtonItem132})
        Me.ButtonItem98.Text = "Collector"
        '
        'ButtonItem113
        '
        Me.ButtonItem113.Image = CType(resources.GetObject("ButtonItem113.Image"), System.Drawing.Image)
        Me.ButtonItem113.Name = "ButtonItem113"
        Me.ButtonItem113.Tag = "1|1|1|1|1"
        Me.ButtonItem113.Text = "Bonus"
        '
        'ButtonItem124
        '
        Me.ButtonItem124.Image = CType(resources.GetObject("ButtonItem124.Image"), System.Drawing.Image)
        Me.ButtonItem124.Name = "ButtonItem124"
        Me.ButtonItem124.Tag = "1|1|1|1|1"
        Me.ButtonItem124.Text = "Incentive"
        '
        'ButtonItem132
        '
        Me.ButtonItem132.Image = CType(resources.GetObject("ButtonItem132.Image"), System.Drawing.Image)
        Me.ButtonItem132.Name = "ButtonItem132"
        Me.ButtonItem132.Tag = "1|1|1|1|1"
        Me.ButtonItem132.Text = "Other Incentive"
        '
        'ButtonItem137
        '
        Me.ButtonItem137.Image = CType(resources.GetObject("ButtonItem137.Image"), System.Drawing.Image)
        Me.ButtonItem137.Name = "ButtonItem137"
        Me.ButtonItem137.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem142, Me.ButtonItem153, Me.ButtonItem154, Me.ButtonItem155})
        Me.ButtonItem137.Text = "Verifikator"
        '
        'ButtonItem142
        '
        Me.ButtonItem142.Image = CType(resources.GetObject("ButtonItem142.Image"), System.Drawing.Image)
        Me.ButtonItem142.Name = "ButtonItem142"
        Me.ButtonItem142.Tag = "1|1|1|1|1"
        Me.ButtonItem142.Text = "Bonus"
        '
        'ButtonItem153
        '
        Me.ButtonItem153.Image = CType(resources.GetObject("ButtonItem153.Image"), System.Drawing.Image)
        Me.ButtonItem153.Name = "ButtonItem153"
        Me.ButtonItem153.Tag = "1|1|1|1|1"
        Me.ButtonItem153.Text = "Rule Of Bonus"
        '
        'ButtonItem154
        '
        Me.ButtonItem154.Image = CType(resources.GetObject("ButtonItem154.Image"), System.Drawing.Image)
        Me.ButtonItem154.Name = "ButtonItem154"
        Me.ButtonItem154.Tag = "1|1|1|1|1"
        Me.ButtonItem154.Text = "Incentive [ SP Verifikasi ]"
        '
        'ButtonItem155
        '
        Me.ButtonItem155.Image = CType(resources.GetObject("ButtonItem155.Image"), System.Drawing.Image)
        Me.ButtonItem155.Name = "ButtonItem155"
        Me.ButtonItem155.Tag = "1|1|1|1|1"
        Me.ButtonItem155.Text = "Incentive [ Collection ]"
        '
        'ButtonItem156
        '
        Me.ButtonItem156.Image = CType(resources.GetObject("ButtonItem156.Image"), System.Drawing.Image)
        Me.ButtonItem156.Name = "ButtonItem156"
        Me.ButtonItem156.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem157})
        Me.ButtonItem156.Text = "Coordinator"
        '
        'ButtonItem157
        '
        Me.ButtonItem157.Image = CType(resources.GetObject("ButtonItem157.Image"), System.Drawing.Image)
        Me.ButtonItem157.Name = "ButtonItem157"
        Me.ButtonItem157.Tag = "1|1|1|1|1"
        Me.ButtonItem157.Text = "Bonus"
        '
        'ButtonItem158
        '
        Me.ButtonItem158.Image = CType(resources.GetObject("ButtonItem158.Image"), System.Drawing.Image)
        Me.ButtonItem158.Name = "ButtonItem158"
        Me.ButtonItem158.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem159})
        Me.ButtonItem158.Text = "Supervisor"
        '
        'ButtonItem159
        '
        Me.ButtonItem159.Image = CType(resources.GetObject("ButtonItem159.Image"), System.Drawing.Image)
        Me.ButtonItem159.Name = "ButtonItem159"
        Me.ButtonItem159.Tag = "1|1|1|1|1"
        Me.ButtonItem159.Text = "Bonus"
        '
        'ButtonItem165
        '
        Me.ButtonItem165.Image = CType(resources.GetObject("ButtonItem165.Image"), System.Drawing.Image)
        Me.ButtonItem165.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem165.Name = "ButtonItem165"
        Me.ButtonItem165.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem166})
        Me.ButtonItem165.SubItemsExpandWidth = 14
        Me.ButtonItem165.Text = "Delivery Product"
        '
        'ButtonItem166
        '
        Me.ButtonItem166.Image = CType(resources.GetObject("ButtonItem166.Image"), System.Drawing.Image)
        Me.ButtonItem166.Name = "ButtonItem166"
        Me.ButtonItem166.Tag = "1|1|1|1|1"
        Me.ButtonItem166.Text = "Incentive"
        '
        'RibbonPanel8
        '
        Me.RibbonPanel8.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonPanel8.Controls.Add(Me.RibbonBar4)
        Me.RibbonPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanel8.Location = New System.Drawing.Point(0, 26)
        Me.RibbonPanel8.Name = "RibbonPanel8"
        Me.RibbonPanel8.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RibbonPanel8.Size = New System.Drawing.Size(1336, 84)
        Me.RibbonPanel8.Style.Class = ""
        Me.RibbonPanel8.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel8.StyleMouseDown.Class = ""
        Me.RibbonPanel8.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel8.StyleMouseOver.Class = ""
        Me.RibbonPanel8.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel8.TabIndex = 8
        Me.RibbonPanel8.Visible = False
        '
        'RibbonBar4
        '
        Me.RibbonBar4.AutoOverflowEnabled = True
        Me.RibbonBar4.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar4.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar4.BackgroundStyle.Class = ""
        Me.RibbonBar4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar4.ContainerControlProcessDialogKey = True
        Me.RibbonBar4.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar4.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem50})
        Me.RibbonBar4.Location = New System.Drawing.Point(3, 0)
        Me.RibbonBar4.Name = "RibbonBar4"
        Me.RibbonBar4.Size = New System.Drawing.Size(73, 81)
        Me.RibbonBar4.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar4.TabIndex = 0
        Me.RibbonBar4.Text = "Inquiry"
        Me.RibbonBar4.TitleStyle.Class = ""
        Me.RibbonBar4.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar4.TitleStyleMouseOver.Class = ""
        Me.RibbonBar4.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem50
        '
        Me.ButtonItem50.Image = CType(resources.GetObject("ButtonItem50.Image"), System.Drawing.Image)
        Me.ButtonItem50.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem50.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem50.Name = "ButtonItem50"
        Me.ButtonItem50.SubItemsExpandWidth = 14
        Me.ButtonItem50.Text = "Statement Of Account"
        '
        'RibbonPanel7
        '
        Me.RibbonPanel7.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonPanel7.Controls.Add(Me.RibbonBar58)
        Me.RibbonPanel7.Controls.Add(Me.RibbonBar33)
        Me.RibbonPanel7.Controls.Add(Me.RibbonBar31)
        Me.RibbonPanel7.Controls.Add(Me.RibbonBar29)
        Me.RibbonPanel7.Controls.Add(Me.RibbonBar27)
        Me.RibbonPanel7.Controls.Add(Me.RibbonBar10)
        Me.RibbonPanel7.Controls.Add(Me.RibbonBar8)
        Me.RibbonPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanel7.Location = New System.Drawing.Point(0, 26)
        Me.RibbonPanel7.Name = "RibbonPanel7"
        Me.RibbonPanel7.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RibbonPanel7.Size = New System.Drawing.Size(1336, 84)
        Me.RibbonPanel7.Style.Class = ""
        Me.RibbonPanel7.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel7.StyleMouseDown.Class = ""
        Me.RibbonPanel7.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel7.StyleMouseOver.Class = ""
        Me.RibbonPanel7.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel7.TabIndex = 7
        Me.RibbonPanel7.Visible = False
        '
        'RibbonBar58
        '
        Me.RibbonBar58.AutoOverflowEnabled = True
        Me.RibbonBar58.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar58.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar58.BackgroundStyle.Class = ""
        Me.RibbonBar58.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar58.ContainerControlProcessDialogKey = True
        Me.RibbonBar58.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar58.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem196})
        Me.RibbonBar58.Location = New System.Drawing.Point(812, 0)
        Me.RibbonBar58.Name = "RibbonBar58"
        Me.RibbonBar58.Size = New System.Drawing.Size(57, 81)
        Me.RibbonBar58.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar58.TabIndex = 6
        Me.RibbonBar58.Text = "Posting"
        Me.RibbonBar58.TitleStyle.Class = ""
        Me.RibbonBar58.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar58.TitleStyleMouseOver.Class = ""
        Me.RibbonBar58.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem196
        '
        Me.ButtonItem196.Image = CType(resources.GetObject("ButtonItem196.Image"), System.Drawing.Image)
        Me.ButtonItem196.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem196.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem196.Name = "ButtonItem196"
        Me.ButtonItem196.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem196, New DevComponents.DotNetBar.SuperTooltipInfo("Posting Process", "", "Execute of Collection Posting", CType(resources.GetObject("ButtonItem196.SuperTooltip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow))
        Me.ButtonItem196.Text = "Collection Target Closing"
        '
        'RibbonBar33
        '
        Me.RibbonBar33.AutoOverflowEnabled = True
        Me.RibbonBar33.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar33.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar33.BackgroundStyle.Class = ""
        Me.RibbonBar33.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar33.ContainerControlProcessDialogKey = True
        Me.RibbonBar33.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar33.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem96})
    End Sub

End Class
