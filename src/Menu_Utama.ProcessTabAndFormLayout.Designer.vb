Partial Class Menu_Utama
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Menu_Utama))
        'RibbonBar33
        Me.RibbonBar33.Location = New System.Drawing.Point(755, 0)
        Me.RibbonBar33.Name = "RibbonBar33"
        Me.RibbonBar33.Size = New System.Drawing.Size(57, 81)
        Me.RibbonBar33.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonBar33.TabIndex = 5
        Me.RibbonBar33.Text = "Posting"
        Me.RibbonBar33.TitleStyle.Class = ""
        Me.RibbonBar33.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar33.TitleStyleMouseOver.Class = ""
        Me.RibbonBar33.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem96
        Me.ButtonItem96.Image = CType(resources.GetObject("ButtonItem96.Image"), System.Drawing.Image)
        Me.ButtonItem96.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem96.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem96.Name = "ButtonItem96"
        Me.ButtonItem96.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem96, New DevComponents.DotNetBar.SuperTooltipInfo("Posting Process", "", "Execute of Collection Posting", CType(resources.GetObject("ButtonItem96.SuperToolt" & _
                        "ip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon))
        Me.ButtonItem96.Text = "Yearly Closing"
        'RibbonBar31
        Me.RibbonBar31.AutoOverflowEnabled = True
        Me.RibbonBar31.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar31.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar31.BackgroundStyle.Class = ""
        Me.RibbonBar31.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar31.ContainerControlProcessDialogKey = True
        Me.RibbonBar31.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar31.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem56})
        Me.RibbonBar31.Location = New System.Drawing.Point(689, 0)
        Me.RibbonBar31.Name = "RibbonBar31"
        Me.RibbonBar31.Size = New System.Drawing.Size(66, 81)
        Me.RibbonBar31.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonBar31.TabIndex = 4
        Me.RibbonBar31.Text = "Posting"
        Me.RibbonBar31.TitleStyle.Class = ""
        Me.RibbonBar31.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar31.TitleStyleMouseOver.Class = ""
        Me.RibbonBar31.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem56
        Me.ButtonItem56.Image = CType(resources.GetObject("ButtonItem56.Image"), System.Drawing.Image)
        Me.ButtonItem56.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem56.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem56.Name = "ButtonItem56"
        Me.ButtonItem56.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem56, New DevComponents.DotNetBar.SuperTooltipInfo("Posting Process", "", "Execute of Collection Posting", CType(resources.GetObject("ButtonItem56.SuperToolt" & _
                        "ip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon))
        Me.ButtonItem56.Text = "Collection Posting"
        'RibbonBar29
        Me.RibbonBar29.AutoOverflowEnabled = True
        Me.RibbonBar29.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar29.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar29.BackgroundStyle.Class = ""
        Me.RibbonBar29.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar29.ContainerControlProcessDialogKey = True
        Me.RibbonBar29.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar29.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem93})
        Me.RibbonBar29.Location = New System.Drawing.Point(610, 0)
        Me.RibbonBar29.Name = "RibbonBar29"
        Me.RibbonBar29.Size = New System.Drawing.Size(79, 81)
        Me.RibbonBar29.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonBar29.TabIndex = 3
        Me.RibbonBar29.Text = "Posting"
        Me.RibbonBar29.TitleStyle.Class = ""
        Me.RibbonBar29.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar29.TitleStyleMouseOver.Class = ""
        Me.RibbonBar29.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem93
        Me.ButtonItem93.Image = CType(resources.GetObject("ButtonItem93.Image"), System.Drawing.Image)
        Me.ButtonItem93.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem93.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem93.Name = "ButtonItem93"
        Me.ButtonItem93.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem93, New DevComponents.DotNetBar.SuperTooltipInfo("Posting Process", "", "Execute of Crdit Notes", CType(resources.GetObject("ButtonItem93.SuperToolt" & _
                        "ip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon))
        Me.ButtonItem93.Text = "Credit Notes Posting"
        'RibbonBar27
        Me.RibbonBar27.AutoOverflowEnabled = True
        Me.RibbonBar27.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar27.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar27.BackgroundStyle.Class = ""
        Me.RibbonBar27.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar27.ContainerControlProcessDialogKey = True
        Me.RibbonBar27.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar27.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem91})
        Me.RibbonBar27.Location = New System.Drawing.Point(529, 0)
        Me.RibbonBar27.Name = "RibbonBar27"
        Me.RibbonBar27.Size = New System.Drawing.Size(81, 81)
        Me.RibbonBar27.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonBar27.TabIndex = 2
        Me.RibbonBar27.Text = "Posting"
        Me.RibbonBar27.TitleStyle.Class = ""
        Me.RibbonBar27.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar27.TitleStyleMouseOver.Class = ""
        Me.RibbonBar27.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem91
        Me.ButtonItem91.Image = CType(resources.GetObject("ButtonItem91.Image"), System.Drawing.Image)
        Me.ButtonItem91.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem91.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem91.Name = "ButtonItem91"
        Me.ButtonItem91.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem91, New DevComponents.DotNetBar.SuperTooltipInfo("Posting Process", "", "Execute of Inventory Transactions", CType(resources.GetObject("ButtonItem91.SuperToolt" & _
                        "ip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon))
        Me.ButtonItem91.Text = "Inventory Transactions"
        'RibbonBar10
        Me.RibbonBar10.AutoOverflowEnabled = True
        Me.RibbonBar10.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar10.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar10.BackgroundStyle.Class = ""
        Me.RibbonBar10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar10.ContainerControlProcessDialogKey = True
        Me.RibbonBar10.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar10.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem57})
        Me.RibbonBar10.Location = New System.Drawing.Point(470, 0)
        Me.RibbonBar10.Name = "RibbonBar10"
        Me.RibbonBar10.Size = New System.Drawing.Size(59, 81)
        Me.RibbonBar10.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonBar10.TabIndex = 1
        Me.RibbonBar10.Text = "Kwitansi"
        Me.RibbonBar10.TitleStyle.Class = ""
        Me.RibbonBar10.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar10.TitleStyleMouseOver.Class = ""
        Me.RibbonBar10.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem57
        Me.ButtonItem57.Image = CType(resources.GetObject("ButtonItem57.Image"), System.Drawing.Image)
        Me.ButtonItem57.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem57.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem57.Name = "ButtonItem57"
        Me.ButtonItem57.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem254, Me.ButtonItem255})
        Me.ButtonItem57.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem57, New DevComponents.DotNetBar.SuperTooltipInfo("Posting Process", "", "Execute of Approve Kwitansi", CType(resources.GetObject("ButtonItem57.SuperToolt" & _
                        "ip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon))
        Me.ButtonItem57.Text = "Kwitansi"
        'ButtonItem254
        Me.ButtonItem254.Name = "ButtonItem254"
        Me.ButtonItem254.Text = "Approve Kwitansi"
        'ButtonItem255
        Me.ButtonItem255.Name = "ButtonItem255"
        Me.ButtonItem255.Text = "Re-index"
        'RibbonBar8
        Me.RibbonBar8.AutoOverflowEnabled = True
        Me.RibbonBar8.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar8.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar8.BackgroundStyle.Class = ""
        Me.RibbonBar8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar8.ContainerControlProcessDialogKey = True
        Me.RibbonBar8.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar8.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem23, Me.ButtonItem25, Me.ButtonItem27, Me.ButtonItem40, Me.ButtonItem49, Me.ButtonItem51, Me.TextBoxItem1})
        Me.RibbonBar8.Location = New System.Drawing.Point(3, 0)
        Me.RibbonBar8.Name = "RibbonBar8"
        Me.RibbonBar8.Size = New System.Drawing.Size(467, 81)
        Me.RibbonBar8.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonBar8.TabIndex = 0
        Me.RibbonBar8.Text = "Posting"
        Me.RibbonBar8.TitleStyle.Class = ""
        Me.RibbonBar8.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar8.TitleStyleMouseOver.Class = ""
        Me.RibbonBar8.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        'ButtonItem23
        Me.ButtonItem23.Image = CType(resources.GetObject("ButtonItem23.Image"), System.Drawing.Image)
        Me.ButtonItem23.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem23.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem23.Name = "ButtonItem23"
        Me.ButtonItem23.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem23, New DevComponents.DotNetBar.SuperTooltipInfo("Posting Process", "", "Execute of Sales Order Posting", CType(resources.GetObject("ButtonItem23.SuperToolt" & _
                        "ip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon))
        Me.ButtonItem23.Text = "Sales Order Posting"
        'ButtonItem25
        Me.ButtonItem25.Image = CType(resources.GetObject("ButtonItem25.Image"), System.Drawing.Image)
        Me.ButtonItem25.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem25.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem25.Name = "ButtonItem25"
        Me.ButtonItem25.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem25, New DevComponents.DotNetBar.SuperTooltipInfo("Posting Process", "", "Execute of Verificator Assignment Posting", CType(resources.GetObject("ButtonItem25.SuperToolt" & _
                        "ip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon))
        Me.ButtonItem25.Text = "Veri. Assign. Posting"
        'ButtonItem27
        Me.ButtonItem27.Image = CType(resources.GetObject("ButtonItem27.Image"), System.Drawing.Image)
        Me.ButtonItem27.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem27.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem27.Name = "ButtonItem27"
        Me.ButtonItem27.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem27, New DevComponents.DotNetBar.SuperTooltipInfo("Posting Process", "", "Execute of Post Verification Posting", CType(resources.GetObject("ButtonItem27.SuperToolt" & _
                        "ip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon))
        Me.ButtonItem27.Text = "Post Veri. Posting"
        'ButtonItem40
        Me.ButtonItem40.Image = CType(resources.GetObject("ButtonItem40.Image"), System.Drawing.Image)
        Me.ButtonItem40.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem40.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem40.Name = "ButtonItem40"
        Me.ButtonItem40.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem40, New DevComponents.DotNetBar.SuperTooltipInfo("Posting Process", "", "Execute of Delivery Assignment Posting", CType(resources.GetObject("ButtonItem40.SuperToolt" & _
                        "ip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon))
        Me.ButtonItem40.Text = "Deli. Assign. Posting"
        'ButtonItem49
        Me.ButtonItem49.Image = CType(resources.GetObject("ButtonItem49.Image"), System.Drawing.Image)
        Me.ButtonItem49.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem49.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem49.Name = "ButtonItem49"
        Me.ButtonItem49.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem49, New DevComponents.DotNetBar.SuperTooltipInfo("Posting Process", "", "Execute of Actual of Sales Posting", CType(resources.GetObject("ButtonItem49.SuperToolt" & _
                        "ip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon))
        Me.ButtonItem49.Text = "Actual Of Sales Posting"
        'ButtonItem51
        Me.ButtonItem51.Image = CType(resources.GetObject("ButtonItem51.Image"), System.Drawing.Image)
        Me.ButtonItem51.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem51.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem51.Name = "ButtonItem51"
        Me.ButtonItem51.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem51, New DevComponents.DotNetBar.SuperTooltipInfo("Posting Process", "", "Execute of Billing Posting", CType(resources.GetObject("ButtonItem51.SuperToolt" & _
                        "ip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon))
        Me.ButtonItem51.Text = "Billing Posting"
        'TextBoxItem1
        Me.TextBoxItem1.Name = "TextBoxItem1"
        Me.TextBoxItem1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.TextBoxItem1.Visible = False
        Me.TextBoxItem1.WatermarkColor = System.Drawing.SystemColors.GrayText
        'RibbonPanel4
        Me.RibbonPanel4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanel4.Location = New System.Drawing.Point(0, 0)
        Me.RibbonPanel4.Name = "RibbonPanel4"
        Me.RibbonPanel4.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RibbonPanel4.Size = New System.Drawing.Size(1336, 110)
        Me.RibbonPanel4.Style.Class = ""
        Me.RibbonPanel4.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel4.StyleMouseDown.Class = ""
        Me.RibbonPanel4.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel4.StyleMouseOver.Class = ""
        Me.RibbonPanel4.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel4.TabIndex = 10
        Me.RibbonPanel4.Visible = False
        'ButtonItem35
        Me.ButtonItem35.Command = Me.RibbonStateCommand
        Me.ButtonItem35.Image = CType(resources.GetObject("ButtonItem35.Image"), System.Drawing.Image)
        Me.ButtonItem35.Name = "ButtonItem35"
        Me.ButtonItem35.Text = "ButtonItem35"
        Me.ButtonItem35.Visible = False
        'RibbonStateCommand
        Me.RibbonStateCommand.Name = "RibbonStateCommand"
        Me.RibbonStateCommand.Visible = False
        'ribbonTabItem1
        Me.ribbonTabItem1.Name = "ribbonTabItem1"
        Me.ribbonTabItem1.Panel = Me.ribbonPanel1
        Me.ribbonTabItem1.Text = "Master"
        'RibbonTabItem2
        Me.RibbonTabItem2.Name = "RibbonTabItem2"
        Me.RibbonTabItem2.Panel = Me.RibbonPanel2
        Me.RibbonTabItem2.Text = "Entry"
        'RibbonTabItem8
        Me.RibbonTabItem8.Name = "RibbonTabItem8"
        Me.RibbonTabItem8.Panel = Me.RibbonPanel10
        Me.RibbonTabItem8.Text = "Report"
        'Process
        Me.Process.Name = "Process"
        Me.Process.Panel = Me.RibbonPanel7
        Me.Process.Text = "Process"
        'RibbonTabItem6
        Me.RibbonTabItem6.Name = "RibbonTabItem6"
        Me.RibbonTabItem6.Panel = Me.RibbonPanel8
        Me.RibbonTabItem6.Text = "Inquiry"
        'RibbonTabItem9
        Me.RibbonTabItem9.Name = "RibbonTabItem9"
        Me.RibbonTabItem9.Panel = Me.RibbonPanel11
        Me.RibbonTabItem9.Text = "Incentive dan Bonus"
        'Kantor
        Me.Kantor.Name = "Kantor"
        Me.Kantor.Panel = Me.RibbonPanel3
        Me.Kantor.Text = "Office"
        'RibbonTabItem7
        Me.RibbonTabItem7.Name = "RibbonTabItem7"
        Me.RibbonTabItem7.Panel = Me.RibbonPanel9
        Me.RibbonTabItem7.Text = "Tools"
        'RibbonTabItem4
        Me.RibbonTabItem4.Name = "RibbonTabItem4"
        Me.RibbonTabItem4.Panel = Me.RibbonPanel5
        Me.RibbonTabItem4.Text = "Setting"
        'RibbonTabItem10
        Me.RibbonTabItem10.Name = "RibbonTabItem10"
        Me.RibbonTabItem10.Panel = Me.RibbonPanel12
        Me.RibbonTabItem10.Text = "Inventaris"
        Me.RibbonTabItem10.Visible = False
        'RibbonTabItem5
        Me.RibbonTabItem5.Checked = True
        Me.RibbonTabItem5.Name = "RibbonTabItem5"
        Me.RibbonTabItem5.Panel = Me.RibbonPanel6
        Me.RibbonTabItem5.Text = "Exit"
        'RibbonTabItem3
        Me.RibbonTabItem3.Name = "RibbonTabItem3"
        Me.RibbonTabItem3.SplitButton = True
        Me.RibbonTabItem3.Visible = False
        'ButtonItem5
        Me.ButtonItem5.Image = CType(resources.GetObject("ButtonItem5.Image"), System.Drawing.Image)
        Me.ButtonItem5.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem5.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem5.Name = "ButtonItem5"
        Me.ButtonItem5.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem5, New DevComponents.DotNetBar.SuperTooltipInfo("Master Jasa", "", "Memasukkan semua jenis jasa yang di dilakukan" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " oleh toko/perusahaan", CType(resources.GetObject("ButtonItem5.SuperTooltip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon))
        Me.ButtonItem5.Text = "Area"
        'ButtonItem21
        Me.ButtonItem21.Image = CType(resources.GetObject("ButtonItem21.Image"), System.Drawing.Image)
        Me.ButtonItem21.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem21.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem21.Name = "ButtonItem21"
        Me.ButtonItem21.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem21, New DevComponents.DotNetBar.SuperTooltipInfo("Master Memo", "", "Enter all Sales Order", CType(resources.GetObject("ButtonItem21.SuperToolt" & _
                        "ip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon))
        Me.ButtonItem21.Text = "Sales Order"
        'ButtonItem22
        Me.ButtonItem22.Image = CType(resources.GetObject("ButtonItem22.Image"), System.Drawing.Image)
        Me.ButtonItem22.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem22.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem22.Name = "ButtonItem22"
        Me.ButtonItem22.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem22, New DevComponents.DotNetBar.SuperTooltipInfo("Master Memo", "", "Enter all Sales Order", CType(resources.GetObject("ButtonItem22.SuperToolt" & _
                        "ip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon))
        Me.ButtonItem22.Text = "Sales Order"
        'Timer1
        Me.Timer1.Enabled = True
        'Timer2
        Me.Timer2.Enabled = True
        'ImageList1
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "down.gif")
        Me.ImageList1.Images.SetKeyName(1, "right.gif")
        'StatusStrip
        Me.StatusStrip.BackgroundImage = CType(resources.GetObject("StatusStrip.BackgroundImage"), System.Drawing.Image)
        Me.StatusStrip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel5})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 377)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(1336, 24)
        Me.StatusStrip.TabIndex = 10
        Me.StatusStrip.Tag = ""
        Me.StatusStrip.Text = "StatusStrip"
        'ToolStripStatusLabel
        Me.ToolStripStatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.RightToLeftAutoMirrorImage = True
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(706, 19)
        Me.ToolStripStatusLabel.Spring = True
        Me.ToolStripStatusLabel.Text = "Status"
        Me.ToolStripStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'ToolStripStatusLabel2
        Me.ToolStripStatusLabel2.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(123, 19)
        Me.ToolStripStatusLabel2.Text = "ToolStripStatusLabel2"
        'ToolStripStatusLabel1
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(123, 19)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        'ToolStripStatusLabel3
        Me.ToolStripStatusLabel3.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(123, 19)
        Me.ToolStripStatusLabel3.Text = "ToolStripStatusLabel3"
        'ToolStripStatusLabel4
        Me.ToolStripStatusLabel4.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(123, 19)
        Me.ToolStripStatusLabel4.Text = "ToolStripStatusLabel4"
        'ToolStripStatusLabel5
        Me.ToolStripStatusLabel5.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(123, 19)
        Me.ToolStripStatusLabel5.Text = "ToolStripStatusLabel5"
        'ButtonItem52
        Me.ButtonItem52.Image = CType(resources.GetObject("ButtonItem52.Image"), System.Drawing.Image)
        Me.ButtonItem52.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem52.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem52.Name = "ButtonItem52"
        Me.ButtonItem52.SubItemsExpandWidth = 14
        Me.ButtonItem52.Text = "Shutdown"
        'Panel1
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 112)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1336, 265)
        Me.Panel1.TabIndex = 12
        'Menu_Utama
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1336, 401)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.ribbonControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "Menu_Utama"
        Me.Text = "Main Menu"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ribbonControl1.ResumeLayout(False)
        Me.ribbonControl1.PerformLayout()
        Me.RibbonPanel6.ResumeLayout(False)
        Me.RibbonPanel2.ResumeLayout(False)
        Me.ribbonPanel1.ResumeLayout(False)
        Me.RibbonPanel9.ResumeLayout(False)
        Me.RibbonPanel10.ResumeLayout(False)
        Me.RibbonPanel12.ResumeLayout(False)
        Me.RibbonPanel5.ResumeLayout(False)
        Me.RibbonPanel3.ResumeLayout(False)
        Me.RibbonPanel11.ResumeLayout(False)
        Me.RibbonPanel8.ResumeLayout(False)
        Me.RibbonPanel7.ResumeLayout(False)
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
