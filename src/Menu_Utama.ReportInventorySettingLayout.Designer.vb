Partial Class Menu_Utama
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Menu_Utama))
        'RibbonBar30
        Me.RibbonBar30.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar30.ContainerControlProcessDialogKey = True
        Me.RibbonBar30.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar30.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem94})
        Me.RibbonBar30.Location = New System.Drawing.Point(782, 0)
        Me.RibbonBar30.Name = "RibbonBar30"
        Me.RibbonBar30.Size = New System.Drawing.Size(64, 81)
        Me.RibbonBar30.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar30.TabIndex = 9
        Me.RibbonBar30.Text = "Report"
        Me.RibbonBar30.TitleStyle.Class = ""
        Me.RibbonBar30.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar30.TitleStyleMouseOver.Class = ""
        Me.RibbonBar30.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem94
        Me.ButtonItem94.Image = CType(resources.GetObject("ButtonItem94.Image"), System.Drawing.Image)
        Me.ButtonItem94.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem94.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem94.Name = "ButtonItem94"
        Me.ButtonItem94.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem94, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", "Inventory Product", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Solar))
        Me.ButtonItem94.Text = "Inventory Product"
        'RibbonBar24
        Me.RibbonBar24.AutoOverflowEnabled = True
        Me.RibbonBar24.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar24.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar24.BackgroundStyle.Class = ""
        Me.RibbonBar24.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar24.ContainerControlProcessDialogKey = True
        Me.RibbonBar24.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar24.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem87, Me.ButtonItem88})
        Me.RibbonBar24.Location = New System.Drawing.Point(662, 0)
        Me.RibbonBar24.Name = "RibbonBar24"
        Me.RibbonBar24.Size = New System.Drawing.Size(120, 81)
        Me.RibbonBar24.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar24.TabIndex = 8
        Me.RibbonBar24.Text = "Report"
        Me.RibbonBar24.TitleStyle.Class = ""
        Me.RibbonBar24.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar24.TitleStyleMouseOver.Class = ""
        Me.RibbonBar24.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem87
        Me.ButtonItem87.Image = CType(resources.GetObject("ButtonItem87.Image"), System.Drawing.Image)
        Me.ButtonItem87.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem87.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem87.Name = "ButtonItem87"
        Me.ButtonItem87.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem87, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", "Sales Analysis", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Solar))
        Me.ButtonItem87.Text = "Sales Analysis"
        'ButtonItem88
        Me.ButtonItem88.Image = CType(resources.GetObject("ButtonItem88.Image"), System.Drawing.Image)
        Me.ButtonItem88.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem88.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem88.Name = "ButtonItem88"
        Me.ButtonItem88.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem88, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", "Collection Analysis", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Solar))
        Me.ButtonItem88.Text = "Collection Analysis"
        'RibbonBar21
        Me.RibbonBar21.AutoOverflowEnabled = True
        Me.RibbonBar21.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar21.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar21.BackgroundStyle.Class = ""
        Me.RibbonBar21.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar21.ContainerControlProcessDialogKey = True
        Me.RibbonBar21.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar21.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem84, Me.ButtonItem83})
        Me.RibbonBar21.Location = New System.Drawing.Point(548, 0)
        Me.RibbonBar21.Name = "RibbonBar21"
        Me.RibbonBar21.Size = New System.Drawing.Size(114, 81)
        Me.RibbonBar21.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar21.TabIndex = 7
        Me.RibbonBar21.Text = "Report"
        Me.RibbonBar21.TitleStyle.Class = ""
        Me.RibbonBar21.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar21.TitleStyleMouseOver.Class = ""
        Me.RibbonBar21.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem84
        Me.ButtonItem84.Image = CType(resources.GetObject("ButtonItem84.Image"), System.Drawing.Image)
        Me.ButtonItem84.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem84.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem84.Name = "ButtonItem84"
        Me.ButtonItem84.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem84, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", "Closing Sales", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Solar))
        Me.ButtonItem84.Text = "Closing Sales"
        'ButtonItem83
        Me.ButtonItem83.Image = CType(resources.GetObject("ButtonItem83.Image"), System.Drawing.Image)
        Me.ButtonItem83.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem83.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem83.Name = "ButtonItem83"
        Me.ButtonItem83.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem83, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", "Closing Collection", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Solar))
        Me.ButtonItem83.Text = "Closing Collection"
        'RibbonBar12
        Me.RibbonBar12.AutoOverflowEnabled = True
        Me.RibbonBar12.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar12.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar12.BackgroundStyle.Class = ""
        Me.RibbonBar12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar12.ContainerControlProcessDialogKey = True
        Me.RibbonBar12.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar12.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem76, Me.ButtonItem77, Me.ButtonItem79})
        Me.RibbonBar12.Location = New System.Drawing.Point(399, 0)
        Me.RibbonBar12.Name = "RibbonBar12"
        Me.RibbonBar12.Size = New System.Drawing.Size(149, 81)
        Me.RibbonBar12.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar12.TabIndex = 6
        Me.RibbonBar12.Text = "Report"
        Me.RibbonBar12.TitleStyle.Class = ""
        Me.RibbonBar12.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar12.TitleStyleMouseOver.Class = ""
        Me.RibbonBar12.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem76
        Me.ButtonItem76.Image = CType(resources.GetObject("ButtonItem76.Image"), System.Drawing.Image)
        Me.ButtonItem76.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem76.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem76.Name = "ButtonItem76"
        Me.ButtonItem76.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem76, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", "L H I", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Solar))
        Me.ButtonItem76.Text = "L H I"
        'ButtonItem77
        Me.ButtonItem77.Image = CType(resources.GetObject("ButtonItem77.Image"), System.Drawing.Image)
        Me.ButtonItem77.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem77.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem77.Name = "ButtonItem77"
        Me.ButtonItem77.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem77, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", "Collection", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Solar))
        Me.ButtonItem77.Text = "Collection"
        'ButtonItem79
        Me.ButtonItem79.Image = CType(resources.GetObject("ButtonItem79.Image"), System.Drawing.Image)
        Me.ButtonItem79.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem79.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem79.Name = "ButtonItem79"
        Me.ButtonItem79.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem79, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", "Kwitansi", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Solar))
        Me.ButtonItem79.Text = "Kwitansi"
        'RibbonBar11
        Me.RibbonBar11.AutoOverflowEnabled = True
        Me.RibbonBar11.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar11.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar11.BackgroundStyle.Class = ""
        Me.RibbonBar11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar11.ContainerControlProcessDialogKey = True
        Me.RibbonBar11.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar11.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem58, Me.ButtonItem64, Me.ButtonItem71, Me.ButtonItem72, Me.ButtonItem73, Me.ButtonItem74, Me.ButtonItem75})
        Me.RibbonBar11.Location = New System.Drawing.Point(3, 0)
        Me.RibbonBar11.Name = "RibbonBar11"
        Me.RibbonBar11.Size = New System.Drawing.Size(396, 81)
        Me.RibbonBar11.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar11.TabIndex = 5
        Me.RibbonBar11.Text = "Report"
        Me.RibbonBar11.TitleStyle.Class = ""
        Me.RibbonBar11.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar11.TitleStyleMouseOver.Class = ""
        Me.RibbonBar11.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem58
        Me.ButtonItem58.Image = CType(resources.GetObject("ButtonItem58.Image"), System.Drawing.Image)
        Me.ButtonItem58.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem58.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem58.Name = "ButtonItem58"
        Me.ButtonItem58.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem58, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", "Sales Order", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Solar))
        Me.ButtonItem58.Text = "Sales Order"
        'ButtonItem64
        Me.ButtonItem64.Image = CType(resources.GetObject("ButtonItem64.Image"), System.Drawing.Image)
        Me.ButtonItem64.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem64.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem64.Name = "ButtonItem64"
        Me.ButtonItem64.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem64, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", "Verificator Assignment", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Solar))
        Me.ButtonItem64.Text = "Verificator Assignment"
        'ButtonItem71
        Me.ButtonItem71.Image = CType(resources.GetObject("ButtonItem71.Image"), System.Drawing.Image)
        Me.ButtonItem71.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem71.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem71.Name = "ButtonItem71"
        Me.ButtonItem71.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem71, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", "Post Verification Order", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Solar))
        Me.ButtonItem71.Text = "Post Veri. Order"
        'ButtonItem72
        Me.ButtonItem72.Image = CType(resources.GetObject("ButtonItem72.Image"), System.Drawing.Image)
        Me.ButtonItem72.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem72.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem72.Name = "ButtonItem72"
        Me.ButtonItem72.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem72, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", "Deliveryman Assignment", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Solar))
        Me.ButtonItem72.Text = "Deliveryman Assignment"
        'ButtonItem73
        Me.ButtonItem73.Image = CType(resources.GetObject("ButtonItem73.Image"), System.Drawing.Image)
        Me.ButtonItem73.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem73.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem73.Name = "ButtonItem73"
        Me.ButtonItem73.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem73, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", " Actual Of Sales", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Solar))
        Me.ButtonItem73.Text = "Actual Of Sales"
        'ButtonItem74
        Me.ButtonItem74.Image = CType(resources.GetObject("ButtonItem74.Image"), System.Drawing.Image)
        Me.ButtonItem74.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem74.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem74.Name = "ButtonItem74"
        Me.ButtonItem74.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem74, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", "Billing Process", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Solar))
        Me.ButtonItem74.Text = "Billing Process"
        Me.ButtonItem74.Visible = False
        'ButtonItem75
        Me.ButtonItem75.Image = CType(resources.GetObject("ButtonItem75.Image"), System.Drawing.Image)
        Me.ButtonItem75.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem75.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem75.Name = "ButtonItem75"
        Me.ButtonItem75.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem75, New DevComponents.DotNetBar.SuperTooltipInfo("Report", "", "Post Of Billing", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Solar))
        Me.ButtonItem75.Text = "Post Of Billing"
        'RibbonPanel12
        Me.RibbonPanel12.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonPanel12.Controls.Add(Me.RibbonBar41)
        Me.RibbonPanel12.Controls.Add(Me.RibbonBar40)
        Me.RibbonPanel12.Controls.Add(Me.RibbonBar39)
        Me.RibbonPanel12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanel12.Location = New System.Drawing.Point(0, 26)
        Me.RibbonPanel12.Name = "RibbonPanel12"
        Me.RibbonPanel12.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RibbonPanel12.Size = New System.Drawing.Size(1336, 84)
        Me.RibbonPanel12.Style.Class = ""
        Me.RibbonPanel12.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel12.StyleMouseDown.Class = ""
        Me.RibbonPanel12.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel12.StyleMouseOver.Class = ""
        Me.RibbonPanel12.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel12.TabIndex = 13
        Me.RibbonPanel12.Visible = False
        'RibbonBar41
        Me.RibbonBar41.AutoOverflowEnabled = True
        Me.RibbonBar41.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar41.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar41.BackgroundStyle.Class = ""
        Me.RibbonBar41.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar41.ContainerControlProcessDialogKey = True
        Me.RibbonBar41.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar41.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem186, Me.ButtonItem188})
        Me.RibbonBar41.Location = New System.Drawing.Point(277, 0)
        Me.RibbonBar41.Name = "RibbonBar41"
        Me.RibbonBar41.Size = New System.Drawing.Size(168, 81)
        Me.RibbonBar41.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar41.TabIndex = 2
        Me.RibbonBar41.Text = "Process"
        Me.RibbonBar41.TitleStyle.Class = ""
        Me.RibbonBar41.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar41.TitleStyleMouseOver.Class = ""
        Me.RibbonBar41.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem186
        Me.ButtonItem186.Image = CType(resources.GetObject("ButtonItem186.Image"), System.Drawing.Image)
        Me.ButtonItem186.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem186.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem186.Name = "ButtonItem186"
        Me.ButtonItem186.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem186, New DevComponents.DotNetBar.SuperTooltipInfo("Posting Process", "", "Execute of Demokit Order Posting", CType(resources.GetObject("ButtonItem186.SuperTooltip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.Blue))
        Me.ButtonItem186.Text = "Demokit Order Posting"
        'ButtonItem188
        Me.ButtonItem188.Image = CType(resources.GetObject("ButtonItem188.Image"), System.Drawing.Image)
        Me.ButtonItem188.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem188.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem188.Name = "ButtonItem188"
        Me.ButtonItem188.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem188, New DevComponents.DotNetBar.SuperTooltipInfo("Posting Process", "", "Execute of Demokit Order Posting", CType(resources.GetObject("ButtonItem188.SuperTooltip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.Blue))
        Me.ButtonItem188.Text = "Furniture Order Posting"
        'RibbonBar40
        Me.RibbonBar40.AutoOverflowEnabled = True
        Me.RibbonBar40.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar40.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar40.BackgroundStyle.Class = ""
        Me.RibbonBar40.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar40.ContainerControlProcessDialogKey = True
        Me.RibbonBar40.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar40.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem185, Me.ButtonItem187, Me.ButtonItem189})
        Me.RibbonBar40.Location = New System.Drawing.Point(109, 0)
        Me.RibbonBar40.Name = "RibbonBar40"
        Me.RibbonBar40.Size = New System.Drawing.Size(168, 81)
        Me.RibbonBar40.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar40.TabIndex = 1
        Me.RibbonBar40.Text = "Entry"
        Me.RibbonBar40.TitleStyle.Class = ""
        Me.RibbonBar40.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar40.TitleStyleMouseOver.Class = ""
        Me.RibbonBar40.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem185
        Me.ButtonItem185.Image = CType(resources.GetObject("ButtonItem185.Image"), System.Drawing.Image)
        Me.ButtonItem185.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem185.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem185.Name = "ButtonItem185"
        Me.ButtonItem185.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem185, New DevComponents.DotNetBar.SuperTooltipInfo("Entry", "", "Enter all Demokit Order", CType(resources.GetObject("ButtonItem185.SuperTooltip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.Blue))
        Me.ButtonItem185.Text = "Demokit Order"
        'ButtonItem187
        Me.ButtonItem187.Image = CType(resources.GetObject("ButtonItem187.Image"), System.Drawing.Image)
        Me.ButtonItem187.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem187.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem187.Name = "ButtonItem187"
        Me.ButtonItem187.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem187, New DevComponents.DotNetBar.SuperTooltipInfo("Entry", "", "Enter all Demokit Order", CType(resources.GetObject("ButtonItem187.SuperTooltip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.Blue))
        Me.ButtonItem187.Text = "Furniture   Order"
        'ButtonItem189
        Me.ButtonItem189.Image = CType(resources.GetObject("ButtonItem189.Image"), System.Drawing.Image)
        Me.ButtonItem189.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem189.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem189.Name = "ButtonItem189"
        Me.ButtonItem189.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem189, New DevComponents.DotNetBar.SuperTooltipInfo("Entry", "", "Enter all Demokit Order", CType(resources.GetObject("ButtonItem189.SuperTooltip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.Blue))
        Me.ButtonItem189.Tag = "1|1|1|1|1"
        Me.ButtonItem189.Text = "Sales Service"
        'RibbonBar39
        Me.RibbonBar39.AutoOverflowEnabled = True
        Me.RibbonBar39.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar39.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar39.BackgroundStyle.Class = ""
        Me.RibbonBar39.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar39.ContainerControlProcessDialogKey = True
        Me.RibbonBar39.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar39.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem181, Me.ButtonItem184})
        Me.RibbonBar39.Location = New System.Drawing.Point(3, 0)
        Me.RibbonBar39.Name = "RibbonBar39"
        Me.RibbonBar39.Size = New System.Drawing.Size(106, 81)
        Me.RibbonBar39.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar39.TabIndex = 0
        Me.RibbonBar39.Text = "Master"
        Me.RibbonBar39.TitleStyle.Class = ""
        Me.RibbonBar39.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar39.TitleStyleMouseOver.Class = ""
        Me.RibbonBar39.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem181
        Me.ButtonItem181.Image = CType(resources.GetObject("ButtonItem181.Image"), System.Drawing.Image)
        Me.ButtonItem181.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem181.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem181.Name = "ButtonItem181"
        Me.ButtonItem181.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem182, Me.ButtonItem183})
        Me.ButtonItem181.SubItemsExpandWidth = 14
        Me.ButtonItem181.Text = "Tools"
        'ButtonItem182
        Me.ButtonItem182.Image = CType(resources.GetObject("ButtonItem182.Image"), System.Drawing.Image)
        Me.ButtonItem182.Name = "ButtonItem182"
        Me.ButtonItem182.Text = "Demokit"
        'ButtonItem183
        Me.ButtonItem183.Image = CType(resources.GetObject("ButtonItem183.Image"), System.Drawing.Image)
        Me.ButtonItem183.Name = "ButtonItem183"
        Me.ButtonItem183.Text = "Basecamp Furniture"
        'ButtonItem184
        Me.ButtonItem184.Image = CType(resources.GetObject("ButtonItem184.Image"), System.Drawing.Image)
        Me.ButtonItem184.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem184.Name = "ButtonItem184"
        Me.ButtonItem184.SubItemsExpandWidth = 14
        Me.ButtonItem184.Text = "Basecamp"
        'RibbonPanel5
        Me.RibbonPanel5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonPanel5.Controls.Add(Me.RibbonBar59)
        Me.RibbonPanel5.Controls.Add(Me.RibbonBar54)
        Me.RibbonPanel5.Controls.Add(Me.RibbonBar43)
        Me.RibbonPanel5.Controls.Add(Me.RibbonBar42)
        Me.RibbonPanel5.Controls.Add(Me.RibbonBar23)
        Me.RibbonPanel5.Controls.Add(Me.RibbonBar16)
        Me.RibbonPanel5.Controls.Add(Me.RibbonBar14)
        Me.RibbonPanel5.Controls.Add(Me.RibbonBar13)
        Me.RibbonPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanel5.Location = New System.Drawing.Point(0, 26)
        Me.RibbonPanel5.Name = "RibbonPanel5"
        Me.RibbonPanel5.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RibbonPanel5.Size = New System.Drawing.Size(1336, 84)
        Me.RibbonPanel5.Style.Class = ""
        Me.RibbonPanel5.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel5.StyleMouseDown.Class = ""
        Me.RibbonPanel5.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel5.StyleMouseOver.Class = ""
        Me.RibbonPanel5.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel5.TabIndex = 5
        Me.RibbonPanel5.Visible = False
        'RibbonBar59
        Me.RibbonBar59.AutoOverflowEnabled = True
        Me.RibbonBar59.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar59.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar59.BackgroundStyle.Class = ""
        Me.RibbonBar59.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar59.ContainerControlProcessDialogKey = True
        Me.RibbonBar59.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar59.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem225})
        Me.RibbonBar59.Location = New System.Drawing.Point(895, 0)
        Me.RibbonBar59.Name = "RibbonBar59"
        Me.RibbonBar59.Size = New System.Drawing.Size(104, 81)
        Me.RibbonBar59.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar59.TabIndex = 7
        Me.RibbonBar59.Text = "Data Warehouse"
        Me.RibbonBar59.TitleStyle.Class = ""
        Me.RibbonBar59.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar59.TitleStyleMouseOver.Class = ""
        Me.RibbonBar59.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem225
        Me.ButtonItem225.Image = CType(resources.GetObject("ButtonItem225.Image"), System.Drawing.Image)
        Me.ButtonItem225.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem225.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem225.Name = "ButtonItem225"
        Me.ButtonItem225.SubItemsExpandWidth = 14
        Me.ButtonItem225.Text = "Export Data Warehouse"
        'RibbonBar54
        Me.RibbonBar54.AutoOverflowEnabled = True
        Me.RibbonBar54.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar54.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar54.BackgroundStyle.Class = ""
        Me.RibbonBar54.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar54.ContainerControlProcessDialogKey = True
        Me.RibbonBar54.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar54.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem247, Me.ButtonItem248})
        Me.RibbonBar54.Location = New System.Drawing.Point(791, 0)
        Me.RibbonBar54.Name = "RibbonBar54"
        Me.RibbonBar54.Size = New System.Drawing.Size(104, 81)
        Me.RibbonBar54.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar54.TabIndex = 6
        Me.RibbonBar54.Text = "Data Deposit"
        Me.RibbonBar54.TitleStyle.Class = ""
        Me.RibbonBar54.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar54.TitleStyleMouseOver.Class = ""
        Me.RibbonBar54.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem247
        Me.ButtonItem247.Image = CType(resources.GetObject("ButtonItem247.Image"), System.Drawing.Image)
        Me.ButtonItem247.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem247.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem247.Name = "ButtonItem247"
        Me.ButtonItem247.SubItemsExpandWidth = 14
        Me.ButtonItem247.Text = "Export Data"
        'ButtonItem248
        Me.ButtonItem248.Image = CType(resources.GetObject("ButtonItem248.Image"), System.Drawing.Image)
        Me.ButtonItem248.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem248.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem248.Name = "ButtonItem248"
        Me.ButtonItem248.SubItemsExpandWidth = 14
        Me.ButtonItem248.Text = "Import Data"
        'RibbonBar43
        Me.RibbonBar43.AutoOverflowEnabled = True
        Me.RibbonBar43.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar43.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar43.BackgroundStyle.Class = ""
        Me.RibbonBar43.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar43.ContainerControlProcessDialogKey = True
        Me.RibbonBar43.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar43.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem192, Me.ButtonItem193})
        Me.RibbonBar43.Location = New System.Drawing.Point(632, 0)
        Me.RibbonBar43.Name = "RibbonBar43"
        Me.RibbonBar43.Size = New System.Drawing.Size(159, 81)
        Me.RibbonBar43.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar43.TabIndex = 5
        Me.RibbonBar43.Text = "Server To Client"
        Me.RibbonBar43.TitleStyle.Class = ""
        Me.RibbonBar43.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar43.TitleStyleMouseOver.Class = ""
        Me.RibbonBar43.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem192
        Me.ButtonItem192.Image = CType(resources.GetObject("ButtonItem192.Image"), System.Drawing.Image)
        Me.ButtonItem192.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem192.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem192.Name = "ButtonItem192"
        Me.ButtonItem192.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem198, Me.ButtonItem199})
        Me.ButtonItem192.SubItemsExpandWidth = 14
        Me.ButtonItem192.Text = "Export Data Kwit. / Master"
        'ButtonItem198
        Me.ButtonItem198.Name = "ButtonItem198"
        Me.ButtonItem198.Text = "Export Data Kwitansi"
        'ButtonItem199
        Me.ButtonItem199.Name = "ButtonItem199"
        Me.ButtonItem199.Text = "Export Data Master"
        'ButtonItem193
        Me.ButtonItem193.Image = CType(resources.GetObject("ButtonItem193.Image"), System.Drawing.Image)
        Me.ButtonItem193.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem193.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem193.Name = "ButtonItem193"
        Me.ButtonItem193.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem200, Me.ButtonItem201})
        Me.ButtonItem193.SubItemsExpandWidth = 14
        Me.ButtonItem193.Text = "Import Data Kwit. / Master"
        'ButtonItem200
        Me.ButtonItem200.Name = "ButtonItem200"
        Me.ButtonItem200.Text = "Import Data Kwitansi"
        'ButtonItem201
        Me.ButtonItem201.Name = "ButtonItem201"
        Me.ButtonItem201.Text = "Import Data Master"
        'RibbonBar42
        Me.RibbonBar42.AutoOverflowEnabled = True
        Me.RibbonBar42.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar42.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar42.BackgroundStyle.Class = ""
        Me.RibbonBar42.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar42.ContainerControlProcessDialogKey = True
        Me.RibbonBar42.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar42.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem190, Me.ButtonItem191})
        Me.RibbonBar42.Location = New System.Drawing.Point(528, 0)
        Me.RibbonBar42.Name = "RibbonBar42"
        Me.RibbonBar42.Size = New System.Drawing.Size(104, 81)
        Me.RibbonBar42.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar42.TabIndex = 4
        Me.RibbonBar42.Text = "Client To Server"
        Me.RibbonBar42.TitleStyle.Class = ""
        Me.RibbonBar42.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar42.TitleStyleMouseOver.Class = ""
        Me.RibbonBar42.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem190
        Me.ButtonItem190.Image = CType(resources.GetObject("ButtonItem190.Image"), System.Drawing.Image)
        Me.ButtonItem190.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem190.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem190.Name = "ButtonItem190"
        Me.ButtonItem190.SubItemsExpandWidth = 14
        Me.ButtonItem190.Text = "Export Data"
        'ButtonItem191
        Me.ButtonItem191.Image = CType(resources.GetObject("ButtonItem191.Image"), System.Drawing.Image)
        Me.ButtonItem191.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem191.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem191.Name = "ButtonItem191"
        Me.ButtonItem191.SubItemsExpandWidth = 14
        Me.ButtonItem191.Text = "Import Data"
        'RibbonBar23
        Me.RibbonBar23.AutoOverflowEnabled = True
        Me.RibbonBar23.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar23.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar23.BackgroundStyle.Class = ""
        Me.RibbonBar23.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar23.ContainerControlProcessDialogKey = True
        Me.RibbonBar23.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar23.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem85, Me.ButtonItem86})
        Me.RibbonBar23.Location = New System.Drawing.Point(396, 0)
        Me.RibbonBar23.Name = "RibbonBar23"
        Me.RibbonBar23.Size = New System.Drawing.Size(132, 81)
        Me.RibbonBar23.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar23.TabIndex = 3
        Me.RibbonBar23.Text = "View"
        Me.RibbonBar23.TitleStyle.Class = ""
        Me.RibbonBar23.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar23.TitleStyleMouseOver.Class = ""
        Me.RibbonBar23.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem85
        Me.ButtonItem85.Image = CType(resources.GetObject("ButtonItem85.Image"), System.Drawing.Image)
        Me.ButtonItem85.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem85.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem85.Name = "ButtonItem85"
        Me.ButtonItem85.SubItemsExpandWidth = 14
        Me.ButtonItem85.Text = "Background"
        'ButtonItem86
        Me.ButtonItem86.Image = CType(resources.GetObject("ButtonItem86.Image"), System.Drawing.Image)
        Me.ButtonItem86.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem86.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem86.Name = "ButtonItem86"
        Me.ButtonItem86.SubItemsExpandWidth = 14
        Me.ButtonItem86.Text = "Running Text"
        'RibbonBar16
        Me.RibbonBar16.AutoOverflowEnabled = True
        Me.RibbonBar16.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar16.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar16.BackgroundStyle.Class = ""
        Me.RibbonBar16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar16.ContainerControlProcessDialogKey = True
        Me.RibbonBar16.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar16.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem78})
        Me.RibbonBar16.Location = New System.Drawing.Point(281, 0)
        Me.RibbonBar16.Name = "RibbonBar16"
        Me.RibbonBar16.Size = New System.Drawing.Size(115, 81)
        Me.RibbonBar16.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar16.TabIndex = 2
        Me.RibbonBar16.Text = "Kwitansi / Collection"
        Me.RibbonBar16.TitleStyle.Class = ""
        Me.RibbonBar16.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar16.TitleStyleMouseOver.Class = ""
        Me.RibbonBar16.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem78
        Me.ButtonItem78.Image = CType(resources.GetObject("ButtonItem78.Image"), System.Drawing.Image)
        Me.ButtonItem78.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem78.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem78.Name = "ButtonItem78"
        Me.ButtonItem78.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem264, Me.ButtonItem265, Me.ButtonItem197, Me.ButtonItem202})
        Me.ButtonItem78.SubItemsExpandWidth = 14
        Me.ButtonItem78.Text = "Conf. Popup / Kwitansi"
        'ButtonItem264
        Me.ButtonItem264.Name = "ButtonItem264"
        Me.ButtonItem264.Text = "Content Of Kwitansi"
        'ButtonItem265
        Me.ButtonItem265.Name = "ButtonItem265"
        Me.ButtonItem265.Text = "Early Warning Kwitansi"
        'ButtonItem197
        Me.ButtonItem197.Name = "ButtonItem197"
        Me.ButtonItem197.Text = "Early Warning Lock Collection"
        'ButtonItem202
        Me.ButtonItem202.Name = "ButtonItem202"
        Me.ButtonItem202.Text = "Setting Update Program"
        'RibbonBar14
        Me.RibbonBar14.AutoOverflowEnabled = True
        Me.RibbonBar14.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar14.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar14.BackgroundStyle.Class = ""
        Me.RibbonBar14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar14.ContainerControlProcessDialogKey = True
        Me.RibbonBar14.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar14.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem15, Me.RestoreData, Me.ButtonItem36})
        Me.RibbonBar14.Location = New System.Drawing.Point(115, 0)
        Me.RibbonBar14.Name = "RibbonBar14"
        Me.RibbonBar14.Size = New System.Drawing.Size(166, 81)
        Me.RibbonBar14.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar14.TabIndex = 1
        Me.RibbonBar14.Text = "Database"
        Me.RibbonBar14.TitleStyle.Class = ""
        Me.RibbonBar14.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar14.TitleStyleMouseOver.Class = ""
        Me.RibbonBar14.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem15
        Me.ButtonItem15.Image = CType(resources.GetObject("ButtonItem15.Image"), System.Drawing.Image)
        Me.ButtonItem15.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem15.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem15.Name = "ButtonItem15"
        Me.ButtonItem15.SubItemsExpandWidth = 14
        Me.ButtonItem15.Text = "Backup Data"
        'RestoreData
        Me.RestoreData.Image = CType(resources.GetObject("RestoreData.Image"), System.Drawing.Image)
        Me.RestoreData.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.RestoreData.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.RestoreData.Name = "RestoreData"
        Me.RestoreData.SubItemsExpandWidth = 14
        Me.RestoreData.Text = "Restore Data"
        'ButtonItem36
        Me.ButtonItem36.Image = CType(resources.GetObject("ButtonItem36.Image"), System.Drawing.Image)
        Me.ButtonItem36.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem36.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem36.Name = "ButtonItem36"
        Me.ButtonItem36.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem204, Me.ButtonItem205})
        Me.ButtonItem36.SubItemsExpandWidth = 14
        Me.ButtonItem36.Text = "Database Connection"
        'ButtonItem204
        Me.ButtonItem204.Name = "ButtonItem204"
        Me.ButtonItem204.Text = "Database Connection"
        'ButtonItem205
        Me.ButtonItem205.Name = "ButtonItem205"
        Me.ButtonItem205.Text = "Repair Database"
        'RibbonBar13
        Me.RibbonBar13.AutoOverflowEnabled = True
        Me.RibbonBar13.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar13.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar13.BackgroundStyle.Class = ""
        Me.RibbonBar13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar13.ContainerControlProcessDialogKey = True
        Me.RibbonBar13.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar13.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem33, Me.ButtonItem32})
    End Sub
End Class
