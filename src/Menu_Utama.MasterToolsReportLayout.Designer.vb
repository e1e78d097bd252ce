Partial Class Menu_Utama
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Menu_Utama))
        '
        'ButtonItem37
        '
        Me.ButtonItem37.Text = "Deliveryman Assignment"
        '
        'ButtonItem41
        '
        Me.ButtonItem41.Image = CType(resources.GetObject("ButtonItem41.Image"), System.Drawing.Image)
        Me.ButtonItem41.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem41.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem41.Name = "ButtonItem41"
        Me.ButtonItem41.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem41, New DevComponents.DotNetBar.SuperTooltipInfo("Entry", "", "Enter all Actual Of Sales", CType(resources.GetObject("ButtonItem41.SuperTooltip"), System.Drawing.Image), Nothing, CType(9, DevComponents.DotNetBar.eTooltipColor)))
        Me.ButtonItem41.Text = "Actual Of Sales"
        '
        'ribbonPanel1
        '
        Me.ribbonPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ribbonPanel1.CanvasColor = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ribbonPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ribbonPanel1.Controls.Add(Me.RibbonBar53)
        Me.ribbonPanel1.Controls.Add(Me.RibbonBar3)
        Me.ribbonPanel1.Controls.Add(Me.RibbonBar19)
        Me.ribbonPanel1.Controls.Add(Me.RibbonBar18)
        Me.ribbonPanel1.Controls.Add(Me.RibbonBar2)
        Me.ribbonPanel1.Controls.Add(Me.ribbonBar1)
        Me.ribbonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ribbonPanel1.Location = New System.Drawing.Point(0, 26)
        Me.ribbonPanel1.Name = "ribbonPanel1"
        Me.ribbonPanel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.ribbonPanel1.Size = New System.Drawing.Size(1336, 84)
        '
        '
        '
        Me.ribbonPanel1.Style.Class = ""
        Me.ribbonPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.ribbonPanel1.StyleMouseDown.Class = ""
        Me.ribbonPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.ribbonPanel1.StyleMouseOver.Class = ""
        Me.ribbonPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ribbonPanel1.TabIndex = 1
        Me.ribbonPanel1.Visible = False
        '
        'RibbonBar53
        '
        Me.RibbonBar53.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar53.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar53.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar53.BackgroundStyle.Class = ""
        Me.RibbonBar53.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar53.ContainerControlProcessDialogKey = True
        Me.RibbonBar53.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar53.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem236})
        Me.RibbonBar53.Location = New System.Drawing.Point(748, 0)
        Me.RibbonBar53.Name = "RibbonBar53"
        Me.RibbonBar53.Size = New System.Drawing.Size(56, 83)
        Me.RibbonBar53.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar53.TabIndex = 9
        Me.RibbonBar53.Text = "File"
        '
        '
        '
        Me.RibbonBar53.TitleStyle.Class = ""
        Me.RibbonBar53.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar53.TitleStyleMouseOver.Class = ""
        Me.RibbonBar53.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem236
        '
        Me.ButtonItem236.Image = CType(resources.GetObject("ButtonItem236.Image"), System.Drawing.Image)
        Me.ButtonItem236.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem236.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem236.Name = "ButtonItem236"
        Me.ButtonItem236.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem239, Me.ButtonItem237, Me.ButtonItem238, Me.ButtonItem240})
        Me.ButtonItem236.SubItemsExpandWidth = 14
        Me.ButtonItem236.Text = "Bank"
        '
        'ButtonItem239
        '
        Me.ButtonItem239.Image = CType(resources.GetObject("ButtonItem239.Image"), System.Drawing.Image)
        Me.ButtonItem239.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem239.Name = "ButtonItem239"
        Me.ButtonItem239.SubItemsExpandWidth = 14
        Me.ButtonItem239.Text = "Bank Name"
        '
        'ButtonItem237
        '
        Me.ButtonItem237.Image = CType(resources.GetObject("ButtonItem237.Image"), System.Drawing.Image)
        Me.ButtonItem237.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem237.Name = "ButtonItem237"
        Me.ButtonItem237.SubItemsExpandWidth = 14
        Me.ButtonItem237.Text = "Account Bank"
        '
        'ButtonItem238
        '
        Me.ButtonItem238.Image = CType(resources.GetObject("ButtonItem238.Image"), System.Drawing.Image)
        Me.ButtonItem238.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem238.Name = "ButtonItem238"
        Me.ButtonItem238.SubItemsExpandWidth = 14
        Me.ButtonItem238.Text = "Deposit Bank Of Center"
        '
        'ButtonItem240
        '
        Me.ButtonItem240.Image = CType(resources.GetObject("ButtonItem240.Image"), System.Drawing.Image)
        Me.ButtonItem240.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem240.Name = "ButtonItem240"
        Me.ButtonItem240.SubItemsExpandWidth = 14
        Me.ButtonItem240.Text = "Deposit Bank Of Branch"
        '
        'RibbonBar3
        '
        Me.RibbonBar3.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar3.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar3.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar3.BackgroundStyle.Class = ""
        Me.RibbonBar3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.ContainerControlProcessDialogKey = True
        Me.RibbonBar3.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar3.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem29, Me.ButtonItem30, Me.ButtonItem31})
        Me.RibbonBar3.Location = New System.Drawing.Point(595, 0)
        Me.RibbonBar3.Name = "RibbonBar3"
        Me.RibbonBar3.Size = New System.Drawing.Size(153, 83)
        Me.RibbonBar3.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar3.TabIndex = 8
        Me.RibbonBar3.Text = "Entreprenur"
        '
        '
        '
        Me.RibbonBar3.TitleStyle.Class = ""
        Me.RibbonBar3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar3.TitleStyleMouseOver.Class = ""
        Me.RibbonBar3.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem29
        '
        Me.ButtonItem29.Image = CType(resources.GetObject("ButtonItem29.Image"), System.Drawing.Image)
        Me.ButtonItem29.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem29.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem29.Name = "ButtonItem29"
        Me.ButtonItem29.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem7, Me.ButtonItem8, Me.ButtonItem9, Me.ButtonItem10, Me.ButtonItem11, Me.ButtonItem167})
        Me.ButtonItem29.SubItemsExpandWidth = 14
        Me.ButtonItem29.Text = "Sales"
        '
        'ButtonItem7
        '
        Me.ButtonItem7.Image = CType(resources.GetObject("ButtonItem7.Image"), System.Drawing.Image)
        Me.ButtonItem7.Name = "ButtonItem7"
        Me.ButtonItem7.SubItemsExpandWidth = 14
        Me.ButtonItem7.Text = "Area Sales Manager"
        '
        'ButtonItem8
        '
        Me.ButtonItem8.Image = CType(resources.GetObject("ButtonItem8.Image"), System.Drawing.Image)
        Me.ButtonItem8.Name = "ButtonItem8"
        Me.ButtonItem8.SubItemsExpandWidth = 14
        Me.ButtonItem8.Text = "Team Manager"
        '
        'ButtonItem9
        '
        Me.ButtonItem9.Image = CType(resources.GetObject("ButtonItem9.Image"), System.Drawing.Image)
        Me.ButtonItem9.Name = "ButtonItem9"
        Me.ButtonItem9.SubItemsExpandWidth = 14
        Me.ButtonItem9.Text = "Demo Booker"
        '
        'ButtonItem10
        '
        Me.ButtonItem10.Image = CType(resources.GetObject("ButtonItem10.Image"), System.Drawing.Image)
        Me.ButtonItem10.Name = "ButtonItem10"
        Me.ButtonItem10.SubItemsExpandWidth = 14
        Me.ButtonItem10.Text = "2 / 1"
        '
        'ButtonItem11
        '
        Me.ButtonItem11.Image = CType(resources.GetObject("ButtonItem11.Image"), System.Drawing.Image)
        Me.ButtonItem11.Name = "ButtonItem11"
        Me.ButtonItem11.SubItemsExpandWidth = 14
        Me.ButtonItem11.Text = "Promotor Demo"
        '
        'ButtonItem167
        '
        Me.ButtonItem167.Image = CType(resources.GetObject("ButtonItem167.Image"), System.Drawing.Image)
        Me.ButtonItem167.Name = "ButtonItem167"
        Me.ButtonItem167.Text = "Canvas"
        '
        'ButtonItem30
        '
        Me.ButtonItem30.Image = CType(resources.GetObject("ButtonItem30.Image"), System.Drawing.Image)
        Me.ButtonItem30.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem30.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem30.Name = "ButtonItem30"
        Me.ButtonItem30.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem12, Me.ButtonItem63, Me.ButtonItem65, Me.ButtonItem68})
        Me.ButtonItem30.SubItemsExpandWidth = 14
        Me.ButtonItem30.Text = "Operation"
        '
        'ButtonItem12
        '
        Me.ButtonItem12.Image = CType(resources.GetObject("ButtonItem12.Image"), System.Drawing.Image)
        Me.ButtonItem12.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem12.Name = "ButtonItem12"
        Me.ButtonItem12.SubItemsExpandWidth = 14
        Me.ButtonItem12.Text = "Supervisor"
        '
        'ButtonItem63
        '
        Me.ButtonItem63.Image = CType(resources.GetObject("ButtonItem63.Image"), System.Drawing.Image)
        Me.ButtonItem63.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem63.Name = "ButtonItem63"
        Me.ButtonItem63.SubItemsExpandWidth = 14
        Me.ButtonItem63.Text = "Coordinator"
        '
        'ButtonItem65
        '
        Me.ButtonItem65.Image = CType(resources.GetObject("ButtonItem65.Image"), System.Drawing.Image)
        Me.ButtonItem65.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem65.Name = "ButtonItem65"
        Me.ButtonItem65.SubItemsExpandWidth = 14
        Me.ButtonItem65.Text = "Verificator"
        '
        'ButtonItem68
        '
        Me.ButtonItem68.Image = CType(resources.GetObject("ButtonItem68.Image"), System.Drawing.Image)
        Me.ButtonItem68.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem68.Name = "ButtonItem68"
        Me.ButtonItem68.SubItemsExpandWidth = 14
        Me.ButtonItem68.Text = "Collector"
        '
        'ButtonItem31
        '
        Me.ButtonItem31.Image = CType(resources.GetObject("ButtonItem31.Image"), System.Drawing.Image)
        Me.ButtonItem31.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem31.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem31.Name = "ButtonItem31"
        Me.ButtonItem31.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem67, Me.ButtonItem28})
        Me.ButtonItem31.SubItemsExpandWidth = 14
        Me.ButtonItem31.Text = "Support"
        '
        'ButtonItem67
        '
        Me.ButtonItem67.Image = CType(resources.GetObject("ButtonItem67.Image"), System.Drawing.Image)
        Me.ButtonItem67.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem67.Name = "ButtonItem67"
        Me.ButtonItem67.SubItemsExpandWidth = 14
        Me.ButtonItem67.Text = "Deliveryman"
        '
        'ButtonItem28
        '
        Me.ButtonItem28.Image = CType(resources.GetObject("ButtonItem28.Image"), System.Drawing.Image)
        Me.ButtonItem28.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem28.Name = "ButtonItem28"
        Me.ButtonItem28.SubItemsExpandWidth = 14
        Me.ButtonItem28.Text = "Helper"
        '
        'RibbonBar19
        '
        Me.RibbonBar19.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar19.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar19.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar19.BackgroundStyle.Class = ""
        Me.RibbonBar19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar19.ContainerControlProcessDialogKey = True
        Me.RibbonBar19.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar19.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem69, Me.ButtonItem70})
        Me.RibbonBar19.Location = New System.Drawing.Point(488, 0)
        Me.RibbonBar19.Name = "RibbonBar19"
        Me.RibbonBar19.Size = New System.Drawing.Size(107, 83)
        Me.RibbonBar19.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar19.TabIndex = 7
        Me.RibbonBar19.Text = "File"
        '
        '
        '
        Me.RibbonBar19.TitleStyle.Class = ""
        Me.RibbonBar19.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar19.TitleStyleMouseOver.Class = ""
        Me.RibbonBar19.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem69
        '
        Me.ButtonItem69.Image = CType(resources.GetObject("ButtonItem69.Image"), System.Drawing.Image)
        Me.ButtonItem69.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem69.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem69.Name = "ButtonItem69"
        Me.ButtonItem69.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem80, Me.ButtonItem81})
        Me.ButtonItem69.SubItemsExpandWidth = 14
        Me.ButtonItem69.Text = "Cut of Date"
        '
        'ButtonItem80
        '
        Me.ButtonItem80.Image = CType(resources.GetObject("ButtonItem80.Image"), System.Drawing.Image)
        Me.ButtonItem80.Name = "ButtonItem80"
        Me.ButtonItem80.Text = "Sales"
        '
        'ButtonItem81
        '
        Me.ButtonItem81.Image = CType(resources.GetObject("ButtonItem81.Image"), System.Drawing.Image)
        Me.ButtonItem81.Name = "ButtonItem81"
        Me.ButtonItem81.Text = "Collector"
        '
        'ButtonItem70
        '
        Me.ButtonItem70.Image = CType(resources.GetObject("ButtonItem70.Image"), System.Drawing.Image)
        Me.ButtonItem70.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem70.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem70.Name = "ButtonItem70"
        Me.ButtonItem70.SubItemsExpandWidth = 14
        Me.ButtonItem70.Text = "Document Number"
        Me.ButtonItem70.Visible = False
        '
        'RibbonBar18
        '
        Me.RibbonBar18.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar18.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar18.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar18.BackgroundStyle.Class = ""
        Me.RibbonBar18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar18.ContainerControlProcessDialogKey = True
        Me.RibbonBar18.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar18.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem47, Me.ButtonItem66})
        Me.RibbonBar18.Location = New System.Drawing.Point(371, 0)
        Me.RibbonBar18.Name = "RibbonBar18"
        Me.RibbonBar18.Size = New System.Drawing.Size(117, 83)
        Me.RibbonBar18.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar18.TabIndex = 6
        Me.RibbonBar18.Text = "File"
        '
        '
        '
        Me.RibbonBar18.TitleStyle.Class = ""
        Me.RibbonBar18.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar18.TitleStyleMouseOver.Class = ""
        Me.RibbonBar18.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem47
        '
        Me.ButtonItem47.Image = CType(resources.GetObject("ButtonItem47.Image"), System.Drawing.Image)
        Me.ButtonItem47.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem47.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem47.Name = "ButtonItem47"
        Me.ButtonItem47.SubItemsExpandWidth = 14
        Me.ButtonItem47.Text = "Warehouse"
        '
        'ButtonItem66
        '
        Me.ButtonItem66.Image = CType(resources.GetObject("ButtonItem66.Image"), System.Drawing.Image)
        Me.ButtonItem66.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem66.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem66.Name = "ButtonItem66"
        Me.ButtonItem66.SubItemsExpandWidth = 14
        Me.ButtonItem66.Text = "Truck"
        '
        'RibbonBar2
        '
        Me.RibbonBar2.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar2.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar2.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar2.BackgroundStyle.Class = ""
        Me.RibbonBar2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.ContainerControlProcessDialogKey = True
        Me.RibbonBar2.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem42, Me.ButtonItem4, Me.ButtonItem3, Me.ButtonItem2, Me.ButtonItem6, Me.ButtonItem59, Me.ButtonItem60})
        Me.RibbonBar2.Location = New System.Drawing.Point(58, 0)
        Me.RibbonBar2.Name = "RibbonBar2"
        Me.RibbonBar2.Size = New System.Drawing.Size(313, 83)
        Me.RibbonBar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar2.TabIndex = 5
        Me.RibbonBar2.Text = "File"
        '
        '
        '
        Me.RibbonBar2.TitleStyle.Class = ""
        Me.RibbonBar2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar2.TitleStyleMouseOver.Class = ""
        Me.RibbonBar2.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem42
        '
        Me.ButtonItem42.Image = CType(resources.GetObject("ButtonItem42.Image"), System.Drawing.Image)
        Me.ButtonItem42.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem42.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem42.Name = "ButtonItem42"
        Me.ButtonItem42.SubItemsExpandWidth = 14
        Me.ButtonItem42.Text = "Area"
        '
        'ButtonItem4
        '
        Me.ButtonItem4.Image = CType(resources.GetObject("ButtonItem4.Image"), System.Drawing.Image)
        Me.ButtonItem4.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem4.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem4.Name = "ButtonItem4"
        Me.ButtonItem4.SubItemsExpandWidth = 14
        Me.ButtonItem4.Text = "Prospect"
        '
        'ButtonItem3
        '
        Me.ButtonItem3.Image = CType(resources.GetObject("ButtonItem3.Image"), System.Drawing.Image)
        Me.ButtonItem3.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem3.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem3.Name = "ButtonItem3"
        Me.ButtonItem3.SubItemsExpandWidth = 14
        Me.ButtonItem3.Text = "Memo"
        '
        'ButtonItem2
        '
        Me.ButtonItem2.Image = CType(resources.GetObject("ButtonItem2.Image"), System.Drawing.Image)
        Me.ButtonItem2.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem2.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem2.Name = "ButtonItem2"
        Me.ButtonItem2.SubItemsExpandWidth = 14
        Me.ButtonItem2.Text = "Customer"
        '
        'ButtonItem6
        '
        Me.ButtonItem6.Image = CType(resources.GetObject("ButtonItem6.Image"), System.Drawing.Image)
        Me.ButtonItem6.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem6.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem6.Name = "ButtonItem6"
        Me.ButtonItem6.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem61, Me.ButtonItem62})
        Me.ButtonItem6.SubItemsExpandWidth = 14
        Me.ButtonItem6.Text = "Product"
        '
        'ButtonItem61
        '
        Me.ButtonItem61.Name = "ButtonItem61"
        Me.ButtonItem61.Text = "Product"
        '
        'ButtonItem62
        '
        Me.ButtonItem62.Name = "ButtonItem62"
        Me.ButtonItem62.Text = "Product Set"
        '
        'ButtonItem59
        '
        Me.ButtonItem59.Image = CType(resources.GetObject("ButtonItem59.Image"), System.Drawing.Image)
        Me.ButtonItem59.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem59.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem59.Name = "ButtonItem59"
        Me.ButtonItem59.SubItemsExpandWidth = 14
        Me.ButtonItem59.Text = "Term"
        '
        'ButtonItem60
        '
        Me.ButtonItem60.Image = CType(resources.GetObject("ButtonItem60.Image"), System.Drawing.Image)
        Me.ButtonItem60.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem60.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem60.Name = "ButtonItem60"
        Me.ButtonItem60.SubItemsExpandWidth = 14
        Me.ButtonItem60.Text = "Price List"
        '
        'ribbonBar1
        '
        Me.ribbonBar1.AutoOverflowEnabled = True
        '
        '
        '
        Me.ribbonBar1.BackgroundMouseOverStyle.Class = ""
        Me.ribbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.ribbonBar1.BackgroundStyle.Class = ""
        Me.ribbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ribbonBar1.ContainerControlProcessDialogKey = True
        Me.ribbonBar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ribbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.buttonItem1})
        Me.ribbonBar1.Location = New System.Drawing.Point(0, 0)
        Me.ribbonBar1.Name = "ribbonBar1"
        Me.ribbonBar1.Size = New System.Drawing.Size(58, 83)
        Me.ribbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ribbonBar1.TabIndex = 0
        Me.ribbonBar1.Text = "Data"
        '
        '
        '
        Me.ribbonBar1.TitleStyle.Class = ""
        Me.ribbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.ribbonBar1.TitleStyleMouseOver.Class = ""
        Me.ribbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'buttonItem1
        '
        Me.buttonItem1.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.buttonItem1.Image = CType(resources.GetObject("buttonItem1.Image"), System.Drawing.Image)
        Me.buttonItem1.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.buttonItem1.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.buttonItem1.Name = "buttonItem1"
        Me.buttonItem1.PopupFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonItem1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem43, Me.ButtonItem44, Me.ButtonItem45, Me.ButtonItem46, Me.ButtonItem179})
        Me.SuperTooltip1.SetSuperTooltip(Me.buttonItem1, New DevComponents.DotNetBar.SuperTooltipInfo("Master Region", "", "Enter all the data areas in Indonesia", CType(resources.GetObject("buttonItem1.SuperTooltip"), System.Drawing.Image), Nothing, CType(9, DevComponents.DotNetBar.eTooltipColor)))
        Me.buttonItem1.Text = "<div align=""center"">Region<br/></div>"
        '
        'ButtonItem43
        '
        Me.ButtonItem43.Image = CType(resources.GetObject("ButtonItem43.Image"), System.Drawing.Image)
        Me.ButtonItem43.Name = "ButtonItem43"
        Me.ButtonItem43.Text = "Province"
        '
        'ButtonItem44
        '
        Me.ButtonItem44.Image = CType(resources.GetObject("ButtonItem44.Image"), System.Drawing.Image)
        Me.ButtonItem44.Name = "ButtonItem44"
        Me.ButtonItem44.Text = "Kabupaten"
        '
        'ButtonItem45
        '
        Me.ButtonItem45.Image = CType(resources.GetObject("ButtonItem45.Image"), System.Drawing.Image)
        Me.ButtonItem45.Name = "ButtonItem45"
        Me.ButtonItem45.Text = "Kecamatan"
        '
        'ButtonItem46
        '
        Me.ButtonItem46.Image = CType(resources.GetObject("ButtonItem46.Image"), System.Drawing.Image)
        Me.ButtonItem46.Name = "ButtonItem46"
        Me.ButtonItem46.Text = "Desa"
        '
        'ButtonItem179
        '
        Me.ButtonItem179.Image = CType(resources.GetObject("ButtonItem179.Image"), System.Drawing.Image)
        Me.ButtonItem179.Name = "ButtonItem179"
        Me.ButtonItem179.Text = "Branch"
        '
        'RibbonPanel9
        '
        Me.RibbonPanel9.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonPanel9.Controls.Add(Me.RibbonBar55)
        Me.RibbonPanel9.Controls.Add(Me.RibbonBar5)
        Me.RibbonPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanel9.Location = New System.Drawing.Point(0, 26)
        Me.RibbonPanel9.Name = "RibbonPanel9"
        Me.RibbonPanel9.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RibbonPanel9.Size = New System.Drawing.Size(1336, 84)
        '
        '
        '
        Me.RibbonPanel9.Style.Class = ""
        Me.RibbonPanel9.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonPanel9.StyleMouseDown.Class = ""
        Me.RibbonPanel9.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonPanel9.StyleMouseOver.Class = ""
        Me.RibbonPanel9.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel9.TabIndex = 9
        Me.RibbonPanel9.Visible = False
        '
        'RibbonBar55
        '
        Me.RibbonBar55.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar55.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar55.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar55.BackgroundStyle.Class = ""
        Me.RibbonBar55.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar55.ContainerControlProcessDialogKey = True
        Me.RibbonBar55.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar55.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem249, Me.ButtonItem250})
        Me.RibbonBar55.Location = New System.Drawing.Point(209, 0)
        Me.RibbonBar55.Name = "RibbonBar55"
        Me.RibbonBar55.Size = New System.Drawing.Size(130, 81)
        Me.RibbonBar55.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar55.TabIndex = 7
        Me.RibbonBar55.Text = "Data History"
        '
        '
        '
        Me.RibbonBar55.TitleStyle.Class = ""
        Me.RibbonBar55.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar55.TitleStyleMouseOver.Class = ""
        Me.RibbonBar55.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem249
        '
        Me.ButtonItem249.Image = CType(resources.GetObject("ButtonItem249.Image"), System.Drawing.Image)
        Me.ButtonItem249.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem249.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem249.Name = "ButtonItem249"
        Me.ButtonItem249.SubItemsExpandWidth = 14
        Me.ButtonItem249.Text = "Tranfer Old Data"
        '
        'ButtonItem250
        '
        Me.ButtonItem250.Image = CType(resources.GetObject("ButtonItem250.Image"), System.Drawing.Image)
        Me.ButtonItem250.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem250.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem250.Name = "ButtonItem250"
        Me.ButtonItem250.SubItemsExpandWidth = 14
        Me.ButtonItem250.Text = "Restore Old Data"
        Me.ButtonItem250.Visible = False
        '
        'RibbonBar5
        '
        Me.RibbonBar5.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar5.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar5.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar5.BackgroundStyle.Class = ""
        Me.RibbonBar5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar5.ContainerControlProcessDialogKey = True
        Me.RibbonBar5.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar5.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem53, Me.ButtonItem178, Me.ButtonItem226})
        Me.RibbonBar5.Location = New System.Drawing.Point(3, 0)
        Me.RibbonBar5.Name = "RibbonBar5"
        Me.RibbonBar5.Size = New System.Drawing.Size(206, 81)
        Me.RibbonBar5.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar5.TabIndex = 0
        Me.RibbonBar5.Text = "Tools"
        '
        '
        '
        Me.RibbonBar5.TitleStyle.Class = ""
        Me.RibbonBar5.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar5.TitleStyleMouseOver.Class = ""
        Me.RibbonBar5.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem53
        '
        Me.ButtonItem53.Image = CType(resources.GetObject("ButtonItem53.Image"), System.Drawing.Image)
        Me.ButtonItem53.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem53.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem53.Name = "ButtonItem53"
        Me.ButtonItem53.SubItemsExpandWidth = 14
        Me.ButtonItem53.Text = "Keygen"
        '
        'ButtonItem178
        '
        Me.ButtonItem178.Image = CType(resources.GetObject("ButtonItem178.Image"), System.Drawing.Image)
        Me.ButtonItem178.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem178.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem178.Name = "ButtonItem178"
        Me.ButtonItem178.SubItemsExpandWidth = 14
        Me.ButtonItem178.Text = "Nomor Inv Kwt"
        '
        'ButtonItem226
        '
        Me.ButtonItem226.Image = CType(resources.GetObject("ButtonItem226.Image"), System.Drawing.Image)
        Me.ButtonItem226.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem226.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem226.Name = "ButtonItem226"
        Me.ButtonItem226.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem233, Me.ButtonItem263})
        Me.ButtonItem226.SubItemsExpandWidth = 14
        Me.ButtonItem226.Text = "Help"
        '
        'ButtonItem233
        '
        Me.ButtonItem233.Name = "ButtonItem233"
        Me.ButtonItem233.Tag = "1|1|1|1|1"
        Me.ButtonItem233.Text = "DP Check for not paid yet"
        '
        'ButtonItem263
        '
        Me.ButtonItem263.Name = "ButtonItem263"
        Me.ButtonItem263.Tag = "1|1|1|1|1"
        Me.ButtonItem263.Text = " "
        '
        'RibbonPanel10
        '
        Me.RibbonPanel10.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonPanel10.Controls.Add(Me.RibbonBar45)
        Me.RibbonPanel10.Controls.Add(Me.RibbonBar57)
        Me.RibbonPanel10.Controls.Add(Me.RibbonBar56)
        Me.RibbonPanel10.Controls.Add(Me.RibbonBar44)
        Me.RibbonPanel10.Controls.Add(Me.RibbonBar38)
        Me.RibbonPanel10.Controls.Add(Me.RibbonBar32)
        Me.RibbonPanel10.Controls.Add(Me.RibbonBar30)
        Me.RibbonPanel10.Controls.Add(Me.RibbonBar24)
        Me.RibbonPanel10.Controls.Add(Me.RibbonBar21)
        Me.RibbonPanel10.Controls.Add(Me.RibbonBar12)
        Me.RibbonPanel10.Controls.Add(Me.RibbonBar11)
        Me.RibbonPanel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanel10.Location = New System.Drawing.Point(0, 26)
        Me.RibbonPanel10.Name = "RibbonPanel10"
        Me.RibbonPanel10.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RibbonPanel10.Size = New System.Drawing.Size(1336, 84)
        '
        '
        '
        Me.RibbonPanel10.Style.Class = ""
        Me.RibbonPanel10.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonPanel10.StyleMouseDown.Class = ""
        Me.RibbonPanel10.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonPanel10.StyleMouseOver.Class = ""
        Me.RibbonPanel10.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel10.TabIndex = 11
        Me.RibbonPanel10.Visible = False
        '
        'RibbonBar45
        '
        Me.RibbonBar45.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar45.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar45.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar45.BackgroundStyle.Class = ""
        Me.RibbonBar45.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar45.ContainerControlProcessDialogKey = True
        Me.RibbonBar45.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar45.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem203})
        Me.RibbonBar45.Location = New System.Drawing.Point(1204, 0)
        Me.RibbonBar45.Name = "RibbonBar45"
        Me.RibbonBar45.Size = New System.Drawing.Size(75, 81)
        Me.RibbonBar45.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar45.TabIndex = 15
        Me.RibbonBar45.Text = "Report"
        '
        '
        '
        Me.RibbonBar45.TitleStyle.Class = ""
        Me.RibbonBar45.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar45.TitleStyleMouseOver.Class = ""
        Me.RibbonBar45.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem203
        '
        Me.ButtonItem203.Image = CType(resources.GetObject("ButtonItem203.Image"), System.Drawing.Image)
        Me.ButtonItem203.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem203.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem203.Name = "ButtonItem203"
        Me.ButtonItem203.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem203, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", "Customer CA", Nothing, Nothing, CType(17, DevComponents.DotNetBar.eTooltipColor)))
        Me.ButtonItem203.Text = "Custumer   CA"
        '
        'RibbonBar57
        '
        Me.RibbonBar57.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar57.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar57.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar57.BackgroundStyle.Class = ""
        Me.RibbonBar57.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar57.ContainerControlProcessDialogKey = True
        Me.RibbonBar57.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar57.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem252})
        Me.RibbonBar57.Location = New System.Drawing.Point(1129, 0)
        Me.RibbonBar57.Name = "RibbonBar57"
        Me.RibbonBar57.Size = New System.Drawing.Size(75, 81)
        Me.RibbonBar57.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar57.TabIndex = 14
        Me.RibbonBar57.Text = "Report"
        '
        '
        '
        Me.RibbonBar57.TitleStyle.Class = ""
        Me.RibbonBar57.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar57.TitleStyleMouseOver.Class = ""
        Me.RibbonBar57.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem252
        '
        Me.ButtonItem252.Image = CType(resources.GetObject("ButtonItem252.Image"), System.Drawing.Image)
        Me.ButtonItem252.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem252.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem252.Name = "ButtonItem252"
        Me.ButtonItem252.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem252, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", "Deposit Bank", Nothing, Nothing, CType(17, DevComponents.DotNetBar.eTooltipColor)))
        Me.ButtonItem252.Text = "Deposit Bank"
        '
        'RibbonBar56
        '
        Me.RibbonBar56.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar56.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar56.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar56.BackgroundStyle.Class = ""
        Me.RibbonBar56.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar56.ContainerControlProcessDialogKey = True
        Me.RibbonBar56.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar56.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem251})
        Me.RibbonBar56.Location = New System.Drawing.Point(1054, 0)
        Me.RibbonBar56.Name = "RibbonBar56"
        Me.RibbonBar56.Size = New System.Drawing.Size(75, 81)
        Me.RibbonBar56.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar56.TabIndex = 13
        Me.RibbonBar56.Text = "Report"
        '
        '
        '
        Me.RibbonBar56.TitleStyle.Class = ""
        Me.RibbonBar56.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar56.TitleStyleMouseOver.Class = ""
        Me.RibbonBar56.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem251
        '
        Me.ButtonItem251.Image = CType(resources.GetObject("ButtonItem251.Image"), System.Drawing.Image)
        Me.ButtonItem251.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem251.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem251.Name = "ButtonItem251"
        Me.ButtonItem251.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem251, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", "Population Product", Nothing, Nothing, CType(17, DevComponents.DotNetBar.eTooltipColor)))
        Me.ButtonItem251.Text = "Bank Number"
        '
        'RibbonBar44
        '
        Me.RibbonBar44.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar44.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar44.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar44.BackgroundStyle.Class = ""
        Me.RibbonBar44.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar44.ContainerControlProcessDialogKey = True
        Me.RibbonBar44.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar44.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem195})
        Me.RibbonBar44.Location = New System.Drawing.Point(979, 0)
        Me.RibbonBar44.Name = "RibbonBar44"
        Me.RibbonBar44.Size = New System.Drawing.Size(75, 81)
        Me.RibbonBar44.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar44.TabIndex = 12
        Me.RibbonBar44.Text = "Report"
        '
        '
        '
        Me.RibbonBar44.TitleStyle.Class = ""
        Me.RibbonBar44.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar44.TitleStyleMouseOver.Class = ""
        Me.RibbonBar44.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem195
        '
        Me.ButtonItem195.Image = CType(resources.GetObject("ButtonItem195.Image"), System.Drawing.Image)
        Me.ButtonItem195.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem195.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem195.Name = "ButtonItem195"
        Me.ButtonItem195.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem195, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", "Population Product", Nothing, Nothing, CType(17, DevComponents.DotNetBar.eTooltipColor)))
        Me.ButtonItem195.Text = "Population Product"
        '
        'RibbonBar38
        '
        Me.RibbonBar38.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar38.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar38.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar38.BackgroundStyle.Class = ""
        Me.RibbonBar38.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar38.ContainerControlProcessDialogKey = True
        Me.RibbonBar38.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar38.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem180})
        Me.RibbonBar38.Location = New System.Drawing.Point(930, 0)
        Me.RibbonBar38.Name = "RibbonBar38"
        Me.RibbonBar38.Size = New System.Drawing.Size(49, 81)
        Me.RibbonBar38.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar38.TabIndex = 11
        Me.RibbonBar38.Text = "Report"
        '
        '
        '
        Me.RibbonBar38.TitleStyle.Class = ""
        Me.RibbonBar38.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar38.TitleStyleMouseOver.Class = ""
        Me.RibbonBar38.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem180
        '
        Me.ButtonItem180.Image = CType(resources.GetObject("ButtonItem180.Image"), System.Drawing.Image)
        Me.ButtonItem180.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem180.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem180.Name = "ButtonItem180"
        Me.ButtonItem180.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem180, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", "Credit Notes", Nothing, Nothing, CType(17, DevComponents.DotNetBar.eTooltipColor)))
        Me.ButtonItem180.Text = "Credit Notes"
        '
        'RibbonBar32
        '
        Me.RibbonBar32.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar32.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar32.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar32.BackgroundStyle.Class = ""
        Me.RibbonBar32.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar32.ContainerControlProcessDialogKey = True
        Me.RibbonBar32.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar32.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem95})
        Me.RibbonBar32.Location = New System.Drawing.Point(846, 0)
        Me.RibbonBar32.Name = "RibbonBar32"
        Me.RibbonBar32.Size = New System.Drawing.Size(84, 81)
        Me.RibbonBar32.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar32.TabIndex = 10
        Me.RibbonBar32.Text = "Report"
        '
        '
        '
        Me.RibbonBar32.TitleStyle.Class = ""
        Me.RibbonBar32.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar32.TitleStyleMouseOver.Class = ""
        Me.RibbonBar32.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem95
        '
        Me.ButtonItem95.Image = CType(resources.GetObject("ButtonItem95.Image"), System.Drawing.Image)
        Me.ButtonItem95.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem95.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem95.Name = "ButtonItem95"
        Me.ButtonItem95.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem95, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", "Inventory Transactions", Nothing, Nothing, CType(17, DevComponents.DotNetBar.eTooltipColor)))
        Me.ButtonItem95.Text = "Inventory Transactions"
        '
        'RibbonBar30
        '
        Me.RibbonBar30.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar30.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar30.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar30.BackgroundStyle.Class = ""
    End Sub

End Class
