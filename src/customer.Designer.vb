<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class customer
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
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label155 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.tabControl1 = New DevComponents.DotNetBar.TabControl
        Me.tabControlPanel1 = New DevComponents.DotNetBar.TabControlPanel
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox20 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.TextBox18 = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.Label19 = New System.Windows.Forms.Label
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker
        Me.Label20 = New System.Windows.Forms.Label
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker
        Me.TextBox16 = New System.Windows.Forms.TextBox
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
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.tambah = New DevComponents.DotNetBar.ButtonX
        Me.ubah = New DevComponents.DotNetBar.ButtonX
        Me.hapus = New DevComponents.DotNetBar.ButtonX
        Me.cetak = New DevComponents.DotNetBar.ButtonX
        Me.refresh1 = New DevComponents.DotNetBar.ButtonX
        Me.ButtonX1 = New DevComponents.DotNetBar.ButtonX
        Me.keluar = New DevComponents.DotNetBar.ButtonX
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.ComboBox14 = New System.Windows.Forms.ComboBox
        Me.TextBox33 = New System.Windows.Forms.TextBox
        Me.Cari = New DevComponents.DotNetBar.ButtonX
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
        'ListView1
        '
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.ForeColor = System.Drawing.Color.Black
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Location = New System.Drawing.Point(0, 308)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(946, 178)
        Me.ListView1.TabIndex = 40
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Panel4)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 285)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(946, 23)
        Me.Panel5.TabIndex = 41
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label155)
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(946, 23)
        Me.Panel4.TabIndex = 0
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
        Me.Label155.TabIndex = 0
        Me.Label155.Text = "List Of Data  [ Customer ]"
        Me.Label155.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.tabControl1)
        Me.Panel1.Controls.Add(Me.simpan)
        Me.Panel1.Controls.Add(Me.batal)
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.LightCyan
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(946, 285)
        Me.Panel1.TabIndex = 0
        '
        'tabControl1
        '
        Me.tabControl1.Controls.Add(Me.tabControlPanel1)
        Me.tabControl1.BackColor = System.Drawing.Color.White
        Me.tabControl1.CanReorderTabs = True
        Me.tabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabControl1.ForeColor = System.Drawing.Color.Black
        Me.tabControl1.Location = New System.Drawing.Point(0, 0)
        Me.tabControl1.Name = "tabControl1"
        Me.tabControl1.SelectedTabFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tabControl1.SelectedTabIndex = 0
        Me.tabControl1.Size = New System.Drawing.Size(946, 246)
        Me.tabControl1.TabIndex = 0
        Me.tabControl1.TabLayoutType = DevComponents.DotNetBar.eTabLayoutType.SingleLineFit
        Me.tabControl1.Tabs.Add(Me.tabItem1)
        '
        'tabControlPanel1
        '
        Me.tabControlPanel1.Controls.Add(Me.Label1)
        Me.tabControlPanel1.Controls.Add(Me.TextBox15)
        Me.tabControlPanel1.Controls.Add(Me.Label2)
        Me.tabControlPanel1.Controls.Add(Me.TextBox5)
        Me.tabControlPanel1.Controls.Add(Me.TextBox6)
        Me.tabControlPanel1.Controls.Add(Me.Label3)
        Me.tabControlPanel1.Controls.Add(Me.TextBox1)
        Me.tabControlPanel1.Controls.Add(Me.TextBox19)
        Me.tabControlPanel1.Controls.Add(Me.Label4)
        Me.tabControlPanel1.Controls.Add(Me.TextBox2)
        Me.tabControlPanel1.Controls.Add(Me.Label5)
        Me.tabControlPanel1.Controls.Add(Me.TextBox13)
        Me.tabControlPanel1.Controls.Add(Me.Label6)
        Me.tabControlPanel1.Controls.Add(Me.TextBox21)
        Me.tabControlPanel1.Controls.Add(Me.Label7)
        Me.tabControlPanel1.Controls.Add(Me.TextBox20)
        Me.tabControlPanel1.Controls.Add(Me.Label8)
        Me.tabControlPanel1.Controls.Add(Me.DateTimePicker4)
        Me.tabControlPanel1.Controls.Add(Me.Label9)
        Me.tabControlPanel1.Controls.Add(Me.TextBox3)
        Me.tabControlPanel1.Controls.Add(Me.Label10)
        Me.tabControlPanel1.Controls.Add(Me.TextBox14)
        Me.tabControlPanel1.Controls.Add(Me.Label11)
        Me.tabControlPanel1.Controls.Add(Me.TextBox4)
        Me.tabControlPanel1.Controls.Add(Me.Label12)
        Me.tabControlPanel1.Controls.Add(Me.TextBox11)
        Me.tabControlPanel1.Controls.Add(Me.Label13)
        Me.tabControlPanel1.Controls.Add(Me.TextBox12)
        Me.tabControlPanel1.Controls.Add(Me.Label14)
        Me.tabControlPanel1.Controls.Add(Me.ComboBox2)
        Me.tabControlPanel1.Controls.Add(Me.Label15)
        Me.tabControlPanel1.Controls.Add(Me.ComboBox3)
        Me.tabControlPanel1.Controls.Add(Me.Label16)
        Me.tabControlPanel1.Controls.Add(Me.TextBox17)
        Me.tabControlPanel1.Controls.Add(Me.Label17)
        Me.tabControlPanel1.Controls.Add(Me.TextBox18)
        Me.tabControlPanel1.Controls.Add(Me.Label18)
        Me.tabControlPanel1.Controls.Add(Me.DateTimePicker1)
        Me.tabControlPanel1.Controls.Add(Me.Label19)
        Me.tabControlPanel1.Controls.Add(Me.DateTimePicker2)
        Me.tabControlPanel1.Controls.Add(Me.Label20)
        Me.tabControlPanel1.Controls.Add(Me.DateTimePicker3)
        Me.tabControlPanel1.Controls.Add(Me.TextBox16)
        Me.tabControlPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabControlPanel1.Location = New System.Drawing.Point(0, 26)
        Me.tabControlPanel1.Name = "tabControlPanel1"
        Me.tabControlPanel1.Padding = New System.Windows.Forms.Padding(1)
        Me.tabControlPanel1.Size = New System.Drawing.Size(946, 220)
        Me.tabControlPanel1.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.tabControlPanel1.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.tabControlPanel1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.tabControlPanel1.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.tabControlPanel1.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Left Or DevComponents.DotNetBar.eBorderSide.Right) Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.tabControlPanel1.Style.GradientAngle = 90
        Me.tabControlPanel1.TabIndex = 1
        Me.tabControlPanel1.TabItem = Me.tabItem1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(10, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Area Code"
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(100, 6)
        Me.TextBox15.MaxLength = 10
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(90, 20)
        Me.TextBox15.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(10, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "RT / RW"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(100, 32)
        Me.TextBox5.MaxLength = 3
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(45, 20)
        Me.TextBox5.TabIndex = 2
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(151, 32)
        Me.TextBox6.MaxLength = 3
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(45, 20)
        Me.TextBox6.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(10, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Customer Code"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TextBox1.Location = New System.Drawing.Point(100, 58)
        Me.TextBox1.MaxLength = 50
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(170, 20)
        Me.TextBox1.TabIndex = 4
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(276, 58)
        Me.TextBox19.MaxLength = 5
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(30, 20)
        Me.TextBox19.TabIndex = 5
        Me.TextBox19.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(10, 87)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Name (Mr)"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(100, 84)
        Me.TextBox2.MaxLength = 100
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(180, 20)
        Me.TextBox2.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(10, 113)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Name (Mrs)"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(100, 110)
        Me.TextBox13.MaxLength = 100
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(180, 20)
        Me.TextBox13.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(10, 139)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "NIK"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(100, 136)
        Me.TextBox21.MaxLength = 100
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(180, 20)
        Me.TextBox21.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(10, 165)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Place Of Birth"
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(100, 162)
        Me.TextBox20.MaxLength = 100
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(180, 20)
        Me.TextBox20.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(10, 191)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Date Of Birth"
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.CustomFormat = "dd/MM/yyyy"
        Me.DateTimePicker4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker4.Location = New System.Drawing.Point(100, 188)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.ShowCheckBox = True
        Me.DateTimePicker4.Size = New System.Drawing.Size(100, 20)
        Me.DateTimePicker4.TabIndex = 10
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(296, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Address 1"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(366, 6)
        Me.TextBox3.MaxLength = 255
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(180, 20)
        Me.TextBox3.TabIndex = 11
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(296, 35)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Address 2"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(366, 32)
        Me.TextBox14.MaxLength = 255
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(180, 20)
        Me.TextBox14.TabIndex = 12
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(296, 61)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Post Code"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(366, 58)
        Me.TextBox4.MaxLength = 50
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(90, 20)
        Me.TextBox4.TabIndex = 13
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(296, 87)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Phone"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(366, 84)
        Me.TextBox11.MaxLength = 100
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(160, 20)
        Me.TextBox11.TabIndex = 14
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(296, 113)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "NPWP"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(366, 110)
        Me.TextBox12.MaxLength = 100
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(160, 20)
        Me.TextBox12.TabIndex = 15
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(296, 139)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "PKP"
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"Y", "N"})
        Me.ComboBox2.Location = New System.Drawing.Point(366, 136)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(90, 21)
        Me.ComboBox2.TabIndex = 16
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(296, 165)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Class"
        '
        'ComboBox3
        '
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {"A", "B", "C", "D"})
        Me.ComboBox3.Location = New System.Drawing.Point(366, 162)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(90, 21)
        Me.ComboBox3.TabIndex = 17
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(296, 191)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "Email"
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(366, 188)
        Me.TextBox17.MaxLength = 100
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(180, 20)
        Me.TextBox17.TabIndex = 18
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(566, 9)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "Facebook"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(676, 6)
        Me.TextBox18.MaxLength = 100
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(110, 20)
        Me.TextBox18.TabIndex = 19
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(566, 35)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Registration Date"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "dd/MM/yyyy"
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(676, 32)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(100, 20)
        Me.DateTimePicker1.TabIndex = 20
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(566, 61)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "Last Sales Date"
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.CustomFormat = "dd/MM/yyyy"
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker2.Location = New System.Drawing.Point(676, 58)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(100, 20)
        Me.DateTimePicker2.TabIndex = 21
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(566, 87)
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "Last Payment Date"
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.CustomFormat = "dd/MM/yyyy"
        Me.DateTimePicker3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker3.Location = New System.Drawing.Point(676, 84)
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.Size = New System.Drawing.Size(100, 20)
        Me.DateTimePicker3.TabIndex = 22
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(566, 188)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(220, 20)
        Me.TextBox16.TabIndex = 23
        Me.TextBox16.Visible = False
        '
        'tabItem1
        '
        Me.tabItem1.AttachedControl = Me.tabControlPanel1
        Me.tabItem1.Name = "tabItem1"
        Me.tabItem1.Text = "Customer"
        '
        'simpan
        '
        Me.simpan.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.simpan.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.simpan.Location = New System.Drawing.Point(13, 253)
        Me.simpan.Name = "simpan"
        Me.simpan.Size = New System.Drawing.Size(72, 24)
        Me.simpan.TabIndex = 24
        Me.simpan.Text = "<div align=""center"">Save</div>"
        '
        'batal
        '
        Me.batal.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.batal.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.batal.Location = New System.Drawing.Point(91, 253)
        Me.batal.Name = "batal"
        Me.batal.Size = New System.Drawing.Size(72, 24)
        Me.batal.TabIndex = 25
        Me.batal.Text = "<div align=""center"">Cancel</div>"
        '
        'ToolStrip3
        '
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.ToolStripSeparator4, Me.first1, Me.previous1, Me.ToolStripSeparator2, Me.ToolStripLabel4, Me.ToolStripSeparator3, Me.next1, Me.last1, Me.ToolStripSeparator1, Me.ToolStripLabel1, Me.ToolStripComboBox1})
        Me.ToolStrip3.AutoSize = False
        Me.ToolStrip3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip3.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 486)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(946, 23)
        Me.ToolStrip3.TabIndex = 42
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
        Me.first1.Name = "first1"
        Me.first1.Size = New System.Drawing.Size(23, 20)
        Me.first1.Text = "<<"
        Me.first1.ToolTipText = "Awal"
        '
        'previous1
        '
        Me.previous1.Name = "previous1"
        Me.previous1.Size = New System.Drawing.Size(23, 20)
        Me.previous1.Text = "<"
        Me.previous1.ToolTipText = "Sebelumnya"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 23)
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(89, 15)
        Me.ToolStripLabel4.Text = "0 - 0 from 0"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 23)
        '
        'next1
        '
        Me.next1.Name = "next1"
        Me.next1.Size = New System.Drawing.Size(23, 20)
        Me.next1.Text = ">"
        Me.next1.ToolTipText = "Selanjutnya"
        '
        'last1
        '
        Me.last1.Name = "last1"
        Me.last1.Size = New System.Drawing.Size(23, 20)
        Me.last1.Text = ">>"
        Me.last1.ToolTipText = "Akhir"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 23)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(77, 15)
        Me.ToolStripLabel1.Text = "Registration "
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox1.Items.AddRange(New Object() {"Now", "All"})
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(80, 23)
        Me.ToolStripComboBox1.Tag = "0"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.tambah)
        Me.Panel2.Controls.Add(Me.ubah)
        Me.Panel2.Controls.Add(Me.hapus)
        Me.Panel2.Controls.Add(Me.cetak)
        Me.Panel2.Controls.Add(Me.refresh1)
        Me.Panel2.Controls.Add(Me.ButtonX1)
        Me.Panel2.Controls.Add(Me.keluar)
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 509)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(946, 41)
        Me.Panel2.TabIndex = 43
        '
        'tambah
        '
        Me.tambah.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.tambah.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.tambah.Location = New System.Drawing.Point(12, 7)
        Me.tambah.Name = "tambah"
        Me.tambah.Size = New System.Drawing.Size(72, 24)
        Me.tambah.TabIndex = 26
        Me.tambah.Text = "<div align=""center"">Add</div>"
        '
        'ubah
        '
        Me.ubah.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ubah.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ubah.Location = New System.Drawing.Point(90, 7)
        Me.ubah.Name = "ubah"
        Me.ubah.Size = New System.Drawing.Size(72, 24)
        Me.ubah.TabIndex = 27
        Me.ubah.Text = "<div align=""center"">Edit</div>"
        '
        'hapus
        '
        Me.hapus.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.hapus.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.hapus.Location = New System.Drawing.Point(168, 7)
        Me.hapus.Name = "hapus"
        Me.hapus.Size = New System.Drawing.Size(72, 24)
        Me.hapus.TabIndex = 28
        Me.hapus.Text = "<div align=""center"">Delete</div>"
        '
        'cetak
        '
        Me.cetak.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cetak.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.cetak.Location = New System.Drawing.Point(246, 7)
        Me.cetak.Name = "cetak"
        Me.cetak.Size = New System.Drawing.Size(72, 24)
        Me.cetak.TabIndex = 29
        Me.cetak.Text = "<div align=""center"">Print </div>"
        '
        'refresh1
        '
        Me.refresh1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.refresh1.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.refresh1.Location = New System.Drawing.Point(324, 7)
        Me.refresh1.Name = "refresh1"
        Me.refresh1.Size = New System.Drawing.Size(72, 24)
        Me.refresh1.TabIndex = 30
        Me.refresh1.Text = "<div align=""center"">Refresh</div>"
        '
        'ButtonX1
        '
        Me.ButtonX1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonX1.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ButtonX1.Location = New System.Drawing.Point(782, 7)
        Me.ButtonX1.Name = "ButtonX1"
        Me.ButtonX1.Size = New System.Drawing.Size(72, 24)
        Me.ButtonX1.TabIndex = 31
        Me.ButtonX1.Text = "<div align=""center"">Search</div>"
        '
        'keluar
        '
        Me.keluar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.keluar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.keluar.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.keluar.Location = New System.Drawing.Point(860, 7)
        Me.keluar.Name = "keluar"
        Me.keluar.Size = New System.Drawing.Size(72, 24)
        Me.keluar.TabIndex = 32
        Me.keluar.Text = "<div align=""center"">Exit</div>"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Controls.Add(Me.ComboBox14)
        Me.Panel3.Controls.Add(Me.TextBox33)
        Me.Panel3.Controls.Add(Me.Cari)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 550)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(946, 35)
        Me.Panel3.TabIndex = 44
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(5, 7)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(19, 19)
        Me.Button1.TabIndex = 33
        Me.Button1.Text = "x"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ComboBox14
        '
        Me.ComboBox14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox14.FormattingEnabled = True
        Me.ComboBox14.Items.AddRange(New Object() {"Customer code", "Customer name", "Address", "Location code"})
        Me.ComboBox14.Location = New System.Drawing.Point(28, 7)
        Me.ComboBox14.Name = "ComboBox14"
        Me.ComboBox14.Size = New System.Drawing.Size(137, 21)
        Me.ComboBox14.TabIndex = 34
        '
        'TextBox33
        '
        Me.TextBox33.Location = New System.Drawing.Point(173, 7)
        Me.TextBox33.MaxLength = 30
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(181, 20)
        Me.TextBox33.TabIndex = 35
        '
        'Cari
        '
        Me.Cari.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Cari.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.Cari.Location = New System.Drawing.Point(360, 7)
        Me.Cari.Name = "Cari"
        Me.Cari.Size = New System.Drawing.Size(67, 20)
        Me.Cari.TabIndex = 36
        Me.Cari.Text = "Search"
        '
        'customer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(946, 621)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Name = "customer"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ".: Master Customer :."
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.tabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabControl1.ResumeLayout(False)
        Me.tabControl1.PerformLayout()
        Me.tabControlPanel1.ResumeLayout(False)
        Me.tabControlPanel1.PerformLayout()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label155 As System.Windows.Forms.Label
    Friend WithEvents tabControl1 As DevComponents.DotNetBar.TabControl
    Friend WithEvents tabControlPanel1 As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents tabItem1 As DevComponents.DotNetBar.TabItem
    Friend WithEvents simpan As DevComponents.DotNetBar.ButtonX
    Friend WithEvents batal As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents tambah As DevComponents.DotNetBar.ButtonX
    Friend WithEvents cetak As DevComponents.DotNetBar.ButtonX
    Friend WithEvents refresh1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents keluar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Cari As DevComponents.DotNetBar.ButtonX
End Class
