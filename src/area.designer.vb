<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class area
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(area))
        Me.ComboBox14 = New System.Windows.Forms.ComboBox
        Me.TextBox33 = New System.Windows.Forms.TextBox
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label155 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.tabControl1 = New DevComponents.DotNetBar.TabControl
        Me.tabControlPanel1 = New DevComponents.DotNetBar.TabControlPanel
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.tabItem1 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.simpan = New DevComponents.DotNetBar.ButtonX
        Me.batal = New DevComponents.DotNetBar.ButtonX
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.first1 = New System.Windows.Forms.ToolStripButton
        Me.previous1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.next1 = New System.Windows.Forms.ToolStripButton
        Me.last1 = New System.Windows.Forms.ToolStripButton
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ButtonX1 = New DevComponents.DotNetBar.ButtonX
        Me.cetak = New DevComponents.DotNetBar.ButtonX
        Me.refresh1 = New DevComponents.DotNetBar.ButtonX
        Me.keluar = New DevComponents.DotNetBar.ButtonX
        Me.hapus = New DevComponents.DotNetBar.ButtonX
        Me.ubah = New DevComponents.DotNetBar.ButtonX
        Me.tambah = New DevComponents.DotNetBar.ButtonX
        Me.Cari = New DevComponents.DotNetBar.ButtonX
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.tabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabControl1.SuspendLayout()
        Me.tabControlPanel1.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboBox14
        '
        Me.ComboBox14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox14.FormattingEnabled = True
        Me.ComboBox14.Items.AddRange(New Object() {"Area Code", "Provinsi", "Kabupaten", "Kecamatan", "Desa"})
        Me.ComboBox14.Location = New System.Drawing.Point(28, 7)
        Me.ComboBox14.Name = "ComboBox14"
        Me.ComboBox14.Size = New System.Drawing.Size(137, 21)
        Me.ComboBox14.TabIndex = 22
        '
        'TextBox33
        '
        Me.TextBox33.Location = New System.Drawing.Point(173, 7)
        Me.TextBox33.MaxLength = 30
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(181, 20)
        Me.TextBox33.TabIndex = 23
        '
        'ListView1
        '
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.ForeColor = System.Drawing.Color.Black
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Location = New System.Drawing.Point(0, 252)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(946, 136)
        Me.ListView1.TabIndex = 12
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Panel4)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 229)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(946, 23)
        Me.Panel5.TabIndex = 307
        '
        'Panel4
        '
        Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
        Me.Panel4.Controls.Add(Me.Label155)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(946, 23)
        Me.Panel4.TabIndex = 73
        '
        'Label155
        '
        Me.Label155.BackColor = System.Drawing.Color.Transparent
        Me.Label155.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label155.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label155.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label155.Location = New System.Drawing.Point(0, 0)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(946, 19)
        Me.Label155.TabIndex = 7
        Me.Label155.Text = "List Of Data  [ Area ]"
        Me.Label155.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.BackColor = System.Drawing.Color.LightCyan
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.tabControl1)
        Me.Panel1.Controls.Add(Me.simpan)
        Me.Panel1.Controls.Add(Me.batal)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(946, 229)
        Me.Panel1.TabIndex = 305
        '
        'tabControl1
        '
        Me.tabControl1.BackColor = System.Drawing.Color.White
        Me.tabControl1.CanReorderTabs = True
        Me.tabControl1.Controls.Add(Me.tabControlPanel1)
        Me.tabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabControl1.ForeColor = System.Drawing.Color.Black
        Me.tabControl1.Location = New System.Drawing.Point(0, 0)
        Me.tabControl1.Name = "tabControl1"
        Me.tabControl1.SelectedTabFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tabControl1.SelectedTabIndex = 0
        Me.tabControl1.Size = New System.Drawing.Size(946, 193)
        Me.tabControl1.TabIndex = 335
        Me.tabControl1.TabLayoutType = DevComponents.DotNetBar.eTabLayoutType.SingleLineFit
        Me.tabControl1.Tabs.Add(Me.tabItem1)
        '
        'tabControlPanel1
        '
        Me.tabControlPanel1.Controls.Add(Me.Button6)
        Me.tabControlPanel1.Controls.Add(Me.Button5)
        Me.tabControlPanel1.Controls.Add(Me.Button4)
        Me.tabControlPanel1.Controls.Add(Me.Button3)
        Me.tabControlPanel1.Controls.Add(Me.Button2)
        Me.tabControlPanel1.Controls.Add(Me.ComboBox5)
        Me.tabControlPanel1.Controls.Add(Me.Label6)
        Me.tabControlPanel1.Controls.Add(Me.ComboBox4)
        Me.tabControlPanel1.Controls.Add(Me.Label5)
        Me.tabControlPanel1.Controls.Add(Me.ComboBox3)
        Me.tabControlPanel1.Controls.Add(Me.Label4)
        Me.tabControlPanel1.Controls.Add(Me.ComboBox2)
        Me.tabControlPanel1.Controls.Add(Me.Label2)
        Me.tabControlPanel1.Controls.Add(Me.ComboBox1)
        Me.tabControlPanel1.Controls.Add(Me.Label3)
        Me.tabControlPanel1.Controls.Add(Me.Label1)
        Me.tabControlPanel1.Controls.Add(Me.TextBox1)
        Me.tabControlPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabControlPanel1.Location = New System.Drawing.Point(0, 26)
        Me.tabControlPanel1.Name = "tabControlPanel1"
        Me.tabControlPanel1.Padding = New System.Windows.Forms.Padding(1)
        Me.tabControlPanel1.Size = New System.Drawing.Size(946, 167)
        Me.tabControlPanel1.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.tabControlPanel1.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.tabControlPanel1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.tabControlPanel1.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.tabControlPanel1.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Left Or DevComponents.DotNetBar.eBorderSide.Right) _
                    Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.tabControlPanel1.Style.GradientAngle = 90
        Me.tabControlPanel1.TabIndex = 1
        Me.tabControlPanel1.TabItem = Me.tabItem1
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(220, 138)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(21, 21)
        Me.Button6.TabIndex = 9
        Me.Button6.Text = "..."
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(292, 85)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(21, 21)
        Me.Button5.TabIndex = 7
        Me.Button5.Text = "..."
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(292, 58)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(21, 21)
        Me.Button4.TabIndex = 5
        Me.Button4.Text = "..."
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(292, 31)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(21, 21)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "..."
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(292, 4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(21, 21)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "..."
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ComboBox5
        '
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Location = New System.Drawing.Point(91, 138)
        Me.ComboBox5.MaxLength = 10
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(123, 21)
        Me.ComboBox5.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(35, 138)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 341
        Me.Label6.Text = "Price List"
        '
        'ComboBox4
        '
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(91, 85)
        Me.ComboBox4.MaxLength = 50
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(195, 21)
        Me.ComboBox4.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(53, 85)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 13)
        Me.Label5.TabIndex = 339
        Me.Label5.Text = "Desa"
        '
        'ComboBox3
        '
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(91, 58)
        Me.ComboBox3.MaxLength = 50
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(195, 21)
        Me.ComboBox3.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(28, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 337
        Me.Label4.Text = "Area Code"
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(91, 31)
        Me.ComboBox2.MaxLength = 50
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(195, 21)
        Me.ComboBox2.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(24, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 335
        Me.Label2.Text = "Kecamatan"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(91, 4)
        Me.ComboBox1.MaxLength = 50
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(195, 21)
        Me.ComboBox1.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(26, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 331
        Me.Label3.Text = "Kabupaten"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(41, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 330
        Me.Label1.Text = "Provinsi"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TextBox1.Location = New System.Drawing.Point(91, 112)
        Me.TextBox1.MaxLength = 10
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(195, 20)
        Me.TextBox1.TabIndex = 8
        '
        'tabItem1
        '
        Me.tabItem1.AttachedControl = Me.tabControlPanel1
        Me.tabItem1.Name = "tabItem1"
        Me.tabItem1.Text = "Area"
        '
        'simpan
        '
        Me.simpan.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.simpan.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.simpan.Image = CType(resources.GetObject("simpan.Image"), System.Drawing.Image)
        Me.simpan.Location = New System.Drawing.Point(13, 199)
        Me.simpan.Name = "simpan"
        Me.simpan.Size = New System.Drawing.Size(72, 24)
        Me.simpan.TabIndex = 10
        Me.simpan.Text = "<div align=""center"">Save</div>"
        '
        'batal
        '
        Me.batal.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.batal.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.batal.Image = CType(resources.GetObject("batal.Image"), System.Drawing.Image)
        Me.batal.ImageFixedSize = New System.Drawing.Size(20, 20)
        Me.batal.Location = New System.Drawing.Point(91, 199)
        Me.batal.Name = "batal"
        Me.batal.Size = New System.Drawing.Size(72, 24)
        Me.batal.TabIndex = 11
        Me.batal.Text = "<div align=""center"">Cancel</div>"
        '
        'ToolStrip3
        '
        Me.ToolStrip3.AutoSize = False
        Me.ToolStrip3.BackgroundImage = CType(resources.GetObject("ToolStrip3.BackgroundImage"), System.Drawing.Image)
        Me.ToolStrip3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.ToolStripSeparator4, Me.first1, Me.previous1, Me.ToolStripSeparator2, Me.ToolStripLabel4, Me.ToolStripSeparator3, Me.next1, Me.last1})
        Me.ToolStrip3.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 388)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(946, 23)
        Me.ToolStrip3.TabIndex = 13
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(50, 15)
        Me.ToolStripLabel2.Text = "Record :"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 23)
        '
        'first1
        '
        Me.first1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.first1.Image = CType(resources.GetObject("first1.Image"), System.Drawing.Image)
        Me.first1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.first1.Name = "first1"
        Me.first1.Size = New System.Drawing.Size(23, 20)
        Me.first1.Text = "Awal"
        '
        'previous1
        '
        Me.previous1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.previous1.Image = CType(resources.GetObject("previous1.Image"), System.Drawing.Image)
        Me.previous1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.previous1.Name = "previous1"
        Me.previous1.Size = New System.Drawing.Size(23, 20)
        Me.previous1.Text = "Sebelumnya"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 23)
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Font = New System.Drawing.Font("Segoe UI Symbol", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel4.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(89, 15)
        Me.ToolStripLabel4.Text = "ToolStripLabel4"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 23)
        '
        'next1
        '
        Me.next1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.next1.Image = CType(resources.GetObject("next1.Image"), System.Drawing.Image)
        Me.next1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.next1.Name = "next1"
        Me.next1.Size = New System.Drawing.Size(23, 20)
        Me.next1.Text = "Selanjutnya"
        '
        'last1
        '
        Me.last1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.last1.Image = CType(resources.GetObject("last1.Image"), System.Drawing.Image)
        Me.last1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.last1.Name = "last1"
        Me.last1.Size = New System.Drawing.Size(23, 20)
        Me.last1.Text = "Akhir"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.ButtonX1)
        Me.Panel2.Controls.Add(Me.cetak)
        Me.Panel2.Controls.Add(Me.refresh1)
        Me.Panel2.Controls.Add(Me.keluar)
        Me.Panel2.Controls.Add(Me.hapus)
        Me.Panel2.Controls.Add(Me.ubah)
        Me.Panel2.Controls.Add(Me.tambah)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 411)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(946, 41)
        Me.Panel2.TabIndex = 309
        '
        'ButtonX1
        '
        Me.ButtonX1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonX1.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ButtonX1.Image = CType(resources.GetObject("ButtonX1.Image"), System.Drawing.Image)
        Me.ButtonX1.Location = New System.Drawing.Point(782, 7)
        Me.ButtonX1.Name = "ButtonX1"
        Me.ButtonX1.Size = New System.Drawing.Size(72, 24)
        Me.ButtonX1.TabIndex = 19
        Me.ButtonX1.Text = "<div align=""center"">Search</div>"
        '
        'cetak
        '
        Me.cetak.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cetak.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.cetak.Image = CType(resources.GetObject("cetak.Image"), System.Drawing.Image)
        Me.cetak.Location = New System.Drawing.Point(246, 7)
        Me.cetak.Name = "cetak"
        Me.cetak.Size = New System.Drawing.Size(72, 24)
        Me.cetak.TabIndex = 17
        Me.cetak.Text = "<div align=""center"">Print </div>"
        '
        'refresh1
        '
        Me.refresh1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.refresh1.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.refresh1.Image = CType(resources.GetObject("refresh1.Image"), System.Drawing.Image)
        Me.refresh1.Location = New System.Drawing.Point(324, 7)
        Me.refresh1.Name = "refresh1"
        Me.refresh1.Size = New System.Drawing.Size(72, 24)
        Me.refresh1.TabIndex = 18
        Me.refresh1.Text = "<div align=""center"">Refresh</div>"
        '
        'keluar
        '
        Me.keluar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.keluar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.keluar.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.keluar.Image = CType(resources.GetObject("keluar.Image"), System.Drawing.Image)
        Me.keluar.ImageFixedSize = New System.Drawing.Size(20, 20)
        Me.keluar.Location = New System.Drawing.Point(860, 7)
        Me.keluar.Name = "keluar"
        Me.keluar.Size = New System.Drawing.Size(72, 24)
        Me.keluar.TabIndex = 20
        Me.keluar.Text = "<div align=""center"">Exit</div>"
        '
        'hapus
        '
        Me.hapus.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.hapus.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.hapus.Image = CType(resources.GetObject("hapus.Image"), System.Drawing.Image)
        Me.hapus.Location = New System.Drawing.Point(168, 7)
        Me.hapus.Name = "hapus"
        Me.hapus.Size = New System.Drawing.Size(72, 24)
        Me.hapus.TabIndex = 16
        Me.hapus.Text = "<div align=""center"">Delete</div>"
        '
        'ubah
        '
        Me.ubah.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ubah.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ubah.Image = CType(resources.GetObject("ubah.Image"), System.Drawing.Image)
        Me.ubah.Location = New System.Drawing.Point(90, 7)
        Me.ubah.Name = "ubah"
        Me.ubah.Size = New System.Drawing.Size(72, 24)
        Me.ubah.TabIndex = 15
        Me.ubah.Text = "<div align=""center"">Edit</div>"
        '
        'tambah
        '
        Me.tambah.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.tambah.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.tambah.Image = CType(resources.GetObject("tambah.Image"), System.Drawing.Image)
        Me.tambah.Location = New System.Drawing.Point(12, 7)
        Me.tambah.Name = "tambah"
        Me.tambah.Size = New System.Drawing.Size(72, 24)
        Me.tambah.TabIndex = 14
        Me.tambah.Text = "<div align=""center"">Add</div>"
        '
        'Cari
        '
        Me.Cari.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Cari.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.Cari.Image = CType(resources.GetObject("Cari.Image"), System.Drawing.Image)
        Me.Cari.Location = New System.Drawing.Point(360, 7)
        Me.Cari.Name = "Cari"
        Me.Cari.Size = New System.Drawing.Size(67, 20)
        Me.Cari.TabIndex = 24
        Me.Cari.Text = "Search"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Cari)
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Controls.Add(Me.TextBox33)
        Me.Panel3.Controls.Add(Me.ComboBox14)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 452)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(946, 35)
        Me.Panel3.TabIndex = 310
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(5, 7)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(19, 19)
        Me.Button1.TabIndex = 21
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button1.UseVisualStyleBackColor = True
        '
        'area
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(946, 487)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Name = "area"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ".: Master Area :."
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.tabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabControl1.ResumeLayout(False)
        Me.tabControlPanel1.ResumeLayout(False)
        Me.tabControlPanel1.PerformLayout()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
