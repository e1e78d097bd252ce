Partial Class Menu_Utama
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Menu_Utama))
        Me.ButtonItem18 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem19 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem20 = New DevComponents.DotNetBar.ButtonItem
        Me.ribbonControl1 = New DevComponents.DotNetBar.RibbonControl
        Me.RibbonPanel6 = New DevComponents.DotNetBar.RibbonPanel
        Me.RibbonBar15 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem38 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem39 = New DevComponents.DotNetBar.ButtonItem
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem
        Me.RibbonPanel2 = New DevComponents.DotNetBar.RibbonPanel
        Me.RibbonBar34 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem97 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar28 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem92 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar26 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem90 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar25 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem194 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem89 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem253 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar20 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem82 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar9 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem54 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem55 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar7 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem13 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem24 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem26 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem37 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem41 = New DevComponents.DotNetBar.ButtonItem
        Me.ribbonPanel1 = New DevComponents.DotNetBar.RibbonPanel
        Me.RibbonBar53 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem236 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem239 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem237 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem238 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem240 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar3 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem29 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem7 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem8 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem9 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem10 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem11 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem167 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem30 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem12 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem63 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem65 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem68 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem31 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem67 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem28 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar19 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem69 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem80 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem81 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem70 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar18 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem47 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem66 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar2 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem42 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem4 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem3 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem2 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem6 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem61 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem62 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem59 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem60 = New DevComponents.DotNetBar.ButtonItem
        Me.ribbonBar1 = New DevComponents.DotNetBar.RibbonBar
        Me.buttonItem1 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem43 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem44 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem45 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem46 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem179 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonPanel9 = New DevComponents.DotNetBar.RibbonPanel
        Me.RibbonBar55 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem249 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem250 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar5 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem53 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem178 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem226 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem233 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem263 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonPanel10 = New DevComponents.DotNetBar.RibbonPanel
        Me.RibbonBar45 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem203 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar57 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem252 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar56 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem251 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar44 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem195 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar38 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem180 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar32 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem95 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar30 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem94 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar24 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem87 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem88 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar21 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem84 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem83 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar12 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem76 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem77 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem79 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar11 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem58 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem64 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem71 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem72 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem73 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem74 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem75 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonPanel12 = New DevComponents.DotNetBar.RibbonPanel
        Me.RibbonBar41 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem186 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem188 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar40 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem185 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem187 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem189 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar39 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem181 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem182 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem183 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem184 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonPanel5 = New DevComponents.DotNetBar.RibbonPanel
        Me.RibbonBar59 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem225 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar54 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem247 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem248 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar43 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem192 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem198 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem199 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem193 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem200 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem201 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar42 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem190 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem191 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar23 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem85 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem86 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar16 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem78 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem264 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem265 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem197 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem202 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar14 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem15 = New DevComponents.DotNetBar.ButtonItem
        Me.RestoreData = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem36 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem204 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem205 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar13 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem33 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem32 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonPanel3 = New DevComponents.DotNetBar.RibbonPanel
        Me.RibbonBar22 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem14 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar17 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem48 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar6 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem17 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem16 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonPanel11 = New DevComponents.DotNetBar.RibbonPanel
        Me.RibbonBar37 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem160 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem161 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem162 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem163 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem164 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar36 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem105 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem120 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem121 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem128 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem136 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar35 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem145 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem146 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem99 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem103 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem102 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem101 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem100 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem104 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem147 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem107 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem111 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem122 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem110 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem109 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem108 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem112 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem148 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem114 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem118 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem123 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem117 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem116 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem115 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem119 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem149 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem125 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem130 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem131 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem126 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem129 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem127 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem150 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem133 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem135 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem134 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem151 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem141 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem138 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem139 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem140 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem168 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem169 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem170 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem172 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem171 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem173 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem174 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem175 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem176 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem177 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem152 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem143 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem144 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem106 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem98 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem113 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem124 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem132 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem137 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem142 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem153 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem154 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem155 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem156 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem157 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem158 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem159 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem165 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem166 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonPanel8 = New DevComponents.DotNetBar.RibbonPanel
        Me.RibbonBar4 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem50 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonPanel7 = New DevComponents.DotNetBar.RibbonPanel
        Me.RibbonBar58 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem196 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar33 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem96 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar31 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem56 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar29 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem93 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar27 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem91 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar10 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem57 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem254 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem255 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonBar8 = New DevComponents.DotNetBar.RibbonBar
        Me.ButtonItem23 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem25 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem27 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem40 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem49 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem51 = New DevComponents.DotNetBar.ButtonItem
        Me.TextBoxItem1 = New DevComponents.DotNetBar.TextBoxItem
        Me.RibbonPanel4 = New DevComponents.DotNetBar.RibbonPanel
        Me.ButtonItem35 = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonStateCommand = New DevComponents.DotNetBar.Command(Me.components)
        Me.ribbonTabItem1 = New DevComponents.DotNetBar.RibbonTabItem
        Me.RibbonTabItem2 = New DevComponents.DotNetBar.RibbonTabItem
        Me.RibbonTabItem8 = New DevComponents.DotNetBar.RibbonTabItem
        Me.Process = New DevComponents.DotNetBar.RibbonTabItem
        Me.RibbonTabItem6 = New DevComponents.DotNetBar.RibbonTabItem
        Me.RibbonTabItem9 = New DevComponents.DotNetBar.RibbonTabItem
        Me.Kantor = New DevComponents.DotNetBar.RibbonTabItem
        Me.RibbonTabItem7 = New DevComponents.DotNetBar.RibbonTabItem
        Me.RibbonTabItem4 = New DevComponents.DotNetBar.RibbonTabItem
        Me.RibbonTabItem10 = New DevComponents.DotNetBar.RibbonTabItem
        Me.RibbonTabItem5 = New DevComponents.DotNetBar.RibbonTabItem
        Me.RibbonTabItem3 = New DevComponents.DotNetBar.RibbonTabItem
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip
        Me.ButtonItem5 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem21 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem22 = New DevComponents.DotNetBar.ButtonItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ButtonItem52 = New DevComponents.DotNetBar.ButtonItem
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Cachedwarehouse_cetak1 = New ZalneLia.Cachedwarehouse_cetak
        Me.Cachedprospect_cetak1 = New ZalneLia.Cachedprospect_cetak
        Me.ribbonControl1.SuspendLayout()
        Me.RibbonPanel6.SuspendLayout()
        Me.RibbonPanel2.SuspendLayout()
        Me.ribbonPanel1.SuspendLayout()
        Me.RibbonPanel9.SuspendLayout()
        Me.RibbonPanel10.SuspendLayout()
        Me.RibbonPanel12.SuspendLayout()
        Me.RibbonPanel5.SuspendLayout()
        Me.RibbonPanel3.SuspendLayout()
        Me.RibbonPanel11.SuspendLayout()
        Me.RibbonPanel8.SuspendLayout()
        Me.RibbonPanel7.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonItem18
        '
        Me.ButtonItem18.Image = CType(resources.GetObject("ButtonItem18.Image"), System.Drawing.Image)
        Me.ButtonItem18.ImageFixedSize = New System.Drawing.Size(30, 35)
        Me.ButtonItem18.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem18.Name = "ButtonItem18"
        Me.ButtonItem18.SubItemsExpandWidth = 14
        Me.ButtonItem18.Text = "Penjualan"
        '
        'ButtonItem19
        '
        Me.ButtonItem19.Name = "ButtonItem19"
        '
        'ButtonItem20
        '
        Me.ButtonItem20.Image = CType(resources.GetObject("ButtonItem20.Image"), System.Drawing.Image)
        Me.ButtonItem20.ImageFixedSize = New System.Drawing.Size(30, 35)
        Me.ButtonItem20.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem20.Name = "ButtonItem20"
        Me.ButtonItem20.SubItemsExpandWidth = 14
        Me.ButtonItem20.Text = "Perusahaan"
        '
        'ribbonControl1
        '
        Me.ribbonControl1.BackColor = System.Drawing.Color.LightBlue
        '
        '
        '
        Me.ribbonControl1.BackgroundStyle.Class = ""
        Me.ribbonControl1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ribbonControl1.CategorizeMode = DevComponents.DotNetBar.eCategorizeMode.NonCategorized
        Me.ribbonControl1.Controls.Add(Me.RibbonPanel6)
        Me.ribbonControl1.Controls.Add(Me.RibbonPanel7)
        Me.ribbonControl1.Controls.Add(Me.RibbonPanel10)
        Me.ribbonControl1.Controls.Add(Me.RibbonPanel2)
        Me.ribbonControl1.Controls.Add(Me.ribbonPanel1)
        Me.ribbonControl1.Controls.Add(Me.RibbonPanel9)
        Me.ribbonControl1.Controls.Add(Me.RibbonPanel12)
        Me.ribbonControl1.Controls.Add(Me.RibbonPanel5)
        Me.ribbonControl1.Controls.Add(Me.RibbonPanel3)
        Me.ribbonControl1.Controls.Add(Me.RibbonPanel11)
        Me.ribbonControl1.Controls.Add(Me.RibbonPanel8)
        Me.ribbonControl1.Controls.Add(Me.RibbonPanel4)
        Me.ribbonControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ribbonControl1.ForeColor = System.Drawing.Color.Black
        Me.ribbonControl1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem35, Me.ribbonTabItem1, Me.RibbonTabItem2, Me.RibbonTabItem8, Me.Process, Me.RibbonTabItem6, Me.RibbonTabItem9, Me.Kantor, Me.RibbonTabItem7, Me.RibbonTabItem4, Me.RibbonTabItem10, Me.RibbonTabItem5, Me.RibbonTabItem3})
        Me.ribbonControl1.KeyTipsFont = New System.Drawing.Font("Tahoma", 7.0!)
        Me.ribbonControl1.Location = New System.Drawing.Point(0, 0)
        Me.ribbonControl1.Name = "ribbonControl1"
        Me.ribbonControl1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.ribbonControl1.Size = New System.Drawing.Size(1336, 112)
        Me.ribbonControl1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ribbonControl1.SystemText.MaximizeRibbonText = "&Maximize the Ribbon"
        Me.ribbonControl1.SystemText.MinimizeRibbonText = "Mi&nimize the Ribbon"
        Me.ribbonControl1.SystemText.QatAddItemText = "&Add to Quick Access Toolbar"
        Me.ribbonControl1.SystemText.QatCustomizeMenuLabel = "<b>Customize Quick Access Toolbar</b>"
        Me.ribbonControl1.SystemText.QatCustomizeText = "&Customize Quick Access Toolbar..."
        Me.ribbonControl1.SystemText.QatDialogAddButton = "&Add >>"
        Me.ribbonControl1.SystemText.QatDialogCancelButton = "Cancel"
        Me.ribbonControl1.SystemText.QatDialogCaption = "Customize Quick Access Toolbar"
        Me.ribbonControl1.SystemText.QatDialogCategoriesLabel = "&Choose commands from:"
        Me.ribbonControl1.SystemText.QatDialogOkButton = "OK"
        Me.ribbonControl1.SystemText.QatDialogPlacementCheckbox = "&Place Quick Access Toolbar below the Ribbon"
        Me.ribbonControl1.SystemText.QatDialogRemoveButton = "&Remove"
        Me.ribbonControl1.SystemText.QatPlaceAboveRibbonText = "&Place Quick Access Toolbar above the Ribbon"
        Me.ribbonControl1.SystemText.QatPlaceBelowRibbonText = "&Place Quick Access Toolbar below the Ribbon"
        Me.ribbonControl1.SystemText.QatRemoveItemText = "&Remove from Quick Access Toolbar"
        Me.ribbonControl1.TabGroupHeight = 14
        Me.ribbonControl1.TabIndex = 6
        Me.ribbonControl1.Text = "ribbonControl1"
        '
        'RibbonPanel6
        '
        Me.RibbonPanel6.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonPanel6.Controls.Add(Me.RibbonBar15)
        Me.RibbonPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanel6.Location = New System.Drawing.Point(0, 26)
        Me.RibbonPanel6.Name = "RibbonPanel6"
        Me.RibbonPanel6.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RibbonPanel6.Size = New System.Drawing.Size(1336, 84)
        '
        '
        '
        Me.RibbonPanel6.Style.Class = ""
        Me.RibbonPanel6.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonPanel6.StyleMouseDown.Class = ""
        Me.RibbonPanel6.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonPanel6.StyleMouseOver.Class = ""
        Me.RibbonPanel6.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel6.TabIndex = 6
        '
        'RibbonBar15
        '
        Me.RibbonBar15.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar15.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar15.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar15.BackgroundStyle.Class = ""
        Me.RibbonBar15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar15.ContainerControlProcessDialogKey = True
        Me.RibbonBar15.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar15.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem38, Me.ButtonItem39, Me.LabelItem1})
        Me.RibbonBar15.Location = New System.Drawing.Point(3, 0)
        Me.RibbonBar15.Name = "RibbonBar15"
        Me.RibbonBar15.Size = New System.Drawing.Size(144, 81)
        Me.RibbonBar15.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar15.TabIndex = 0
        Me.RibbonBar15.Text = "Exit"
        '
        '
        '
        Me.RibbonBar15.TitleStyle.Class = ""
        Me.RibbonBar15.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar15.TitleStyleMouseOver.Class = ""
        Me.RibbonBar15.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem38
        '
        Me.ButtonItem38.Image = CType(resources.GetObject("ButtonItem38.Image"), System.Drawing.Image)
        Me.ButtonItem38.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem38.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem38.Name = "ButtonItem38"
        Me.ButtonItem38.SubItemsExpandWidth = 14
        Me.ButtonItem38.Text = "Switch User"
        '
        'ButtonItem39
        '
        Me.ButtonItem39.Image = CType(resources.GetObject("ButtonItem39.Image"), System.Drawing.Image)
        Me.ButtonItem39.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem39.Name = "ButtonItem39"
        Me.ButtonItem39.Text = "Shutdown"
        '
        'LabelItem1
        '
        Me.LabelItem1.Name = "LabelItem1"
        Me.LabelItem1.Text = "LabelItem1"
        Me.LabelItem1.Visible = False
        '
        'RibbonPanel2
        '
        Me.RibbonPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonPanel2.Controls.Add(Me.RibbonBar34)
        Me.RibbonPanel2.Controls.Add(Me.RibbonBar28)
        Me.RibbonPanel2.Controls.Add(Me.RibbonBar26)
        Me.RibbonPanel2.Controls.Add(Me.RibbonBar25)
        Me.RibbonPanel2.Controls.Add(Me.RibbonBar20)
        Me.RibbonPanel2.Controls.Add(Me.RibbonBar9)
        Me.RibbonPanel2.Controls.Add(Me.RibbonBar7)
        Me.RibbonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanel2.Location = New System.Drawing.Point(0, 26)
        Me.RibbonPanel2.Name = "RibbonPanel2"
        Me.RibbonPanel2.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RibbonPanel2.Size = New System.Drawing.Size(1336, 84)
        '
        '
        '
        Me.RibbonPanel2.Style.Class = ""
        Me.RibbonPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonPanel2.StyleMouseDown.Class = ""
        Me.RibbonPanel2.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonPanel2.StyleMouseOver.Class = ""
        Me.RibbonPanel2.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel2.TabIndex = 2
        Me.RibbonPanel2.Visible = False
        '
        'RibbonBar34
        '
        Me.RibbonBar34.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar34.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar34.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar34.BackgroundStyle.Class = ""
        Me.RibbonBar34.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar34.ContainerControlProcessDialogKey = True
        Me.RibbonBar34.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar34.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem97})
        Me.RibbonBar34.Location = New System.Drawing.Point(839, 0)
        Me.RibbonBar34.Name = "RibbonBar34"
        Me.RibbonBar34.Size = New System.Drawing.Size(58, 81)
        Me.RibbonBar34.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar34.TabIndex = 6
        Me.RibbonBar34.Text = "Entry"
        '
        '
        '
        Me.RibbonBar34.TitleStyle.Class = ""
        Me.RibbonBar34.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar34.TitleStyleMouseOver.Class = ""
        Me.RibbonBar34.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem97
        '
        Me.ButtonItem97.Image = CType(resources.GetObject("ButtonItem97.Image"), System.Drawing.Image)
        Me.ButtonItem97.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem97.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem97.Name = "ButtonItem97"
        Me.ButtonItem97.SubItemsExpandWidth = 14
        Me.ButtonItem97.Text = "Bank Number"
        '
        'RibbonBar28
        '
        Me.RibbonBar28.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar28.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar28.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar28.BackgroundStyle.Class = ""
        Me.RibbonBar28.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar28.ContainerControlProcessDialogKey = True
        Me.RibbonBar28.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar28.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem92})
        Me.RibbonBar28.Location = New System.Drawing.Point(792, 0)
        Me.RibbonBar28.Name = "RibbonBar28"
        Me.RibbonBar28.Size = New System.Drawing.Size(47, 81)
        Me.RibbonBar28.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar28.TabIndex = 5
        Me.RibbonBar28.Text = "Entry"
        '
        '
        '
        Me.RibbonBar28.TitleStyle.Class = ""
        Me.RibbonBar28.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar28.TitleStyleMouseOver.Class = ""
        Me.RibbonBar28.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem92
        '
        Me.ButtonItem92.Image = CType(resources.GetObject("ButtonItem92.Image"), System.Drawing.Image)
        Me.ButtonItem92.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem92.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem92.Name = "ButtonItem92"
        Me.ButtonItem92.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem92, New DevComponents.DotNetBar.SuperTooltipInfo("Entry", "", "Enter all Credit Notes", CType(resources.GetObject("ButtonItem92.SuperTooltip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.System))
        Me.ButtonItem92.Text = "Credit Notes"
        '
        'RibbonBar26
        '
        Me.RibbonBar26.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar26.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar26.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar26.BackgroundStyle.Class = ""
        Me.RibbonBar26.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar26.ContainerControlProcessDialogKey = True
        Me.RibbonBar26.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar26.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem90})
        Me.RibbonBar26.Location = New System.Drawing.Point(715, 0)
        Me.RibbonBar26.Name = "RibbonBar26"
        Me.RibbonBar26.Size = New System.Drawing.Size(77, 81)
        Me.RibbonBar26.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar26.TabIndex = 4
        Me.RibbonBar26.Text = "Entry"
        '
        '
        '
        Me.RibbonBar26.TitleStyle.Class = ""
        Me.RibbonBar26.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar26.TitleStyleMouseOver.Class = ""
        Me.RibbonBar26.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem90
        '
        Me.ButtonItem90.Image = CType(resources.GetObject("ButtonItem90.Image"), System.Drawing.Image)
        Me.ButtonItem90.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem90.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem90.Name = "ButtonItem90"
        Me.ButtonItem90.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem90, New DevComponents.DotNetBar.SuperTooltipInfo("Entry", "", "Inventory Transaction", CType(resources.GetObject("ButtonItem90.SuperTooltip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.System))
        Me.ButtonItem90.Text = "Inventory Transaction"
        '
        'RibbonBar25
        '
        Me.RibbonBar25.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar25.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar25.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar25.BackgroundStyle.Class = ""
        Me.RibbonBar25.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar25.ContainerControlProcessDialogKey = True
        Me.RibbonBar25.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar25.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem194, Me.ButtonItem89, Me.ButtonItem253})
        Me.RibbonBar25.Location = New System.Drawing.Point(515, 0)
        Me.RibbonBar25.Name = "RibbonBar25"
        Me.RibbonBar25.Size = New System.Drawing.Size(200, 81)
        Me.RibbonBar25.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar25.TabIndex = 3
        Me.RibbonBar25.Text = "Entry"
        '
        '
        '
        Me.RibbonBar25.TitleStyle.Class = ""
        Me.RibbonBar25.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar25.TitleStyleMouseOver.Class = ""
        Me.RibbonBar25.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem194
        '
        Me.ButtonItem194.Image = CType(resources.GetObject("ButtonItem194.Image"), System.Drawing.Image)
        Me.ButtonItem194.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem194.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem194.Name = "ButtonItem194"
        Me.ButtonItem194.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem194, New DevComponents.DotNetBar.SuperTooltipInfo("Entry", "", "Sales Assignment", CType(resources.GetObject("ButtonItem194.SuperTooltip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.System))
        Me.ButtonItem194.Text = "Sales Assignment"
        '
        'ButtonItem89
        '
        Me.ButtonItem89.Image = CType(resources.GetObject("ButtonItem89.Image"), System.Drawing.Image)
        Me.ButtonItem89.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem89.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem89.Name = "ButtonItem89"
        Me.ButtonItem89.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem89, New DevComponents.DotNetBar.SuperTooltipInfo("Entry", "", "Collector Assignment", CType(resources.GetObject("ButtonItem89.SuperTooltip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.System))
        Me.ButtonItem89.Text = "Collector Assignment"
        '
        'ButtonItem253
        '
        Me.ButtonItem253.Image = CType(resources.GetObject("ButtonItem253.Image"), System.Drawing.Image)
        Me.ButtonItem253.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem253.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem253.Name = "ButtonItem253"
        Me.ButtonItem253.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem253, New DevComponents.DotNetBar.SuperTooltipInfo("Entry", "", "Collector Assignment", CType(resources.GetObject("ButtonItem253.SuperTooltip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.System))
        Me.ButtonItem253.Text = "Customer Assignment"
        '
        'RibbonBar20
        '
        Me.RibbonBar20.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar20.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar20.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar20.BackgroundStyle.Class = ""
        Me.RibbonBar20.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar20.ContainerControlProcessDialogKey = True
        Me.RibbonBar20.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar20.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem82})
        Me.RibbonBar20.Location = New System.Drawing.Point(445, 0)
        Me.RibbonBar20.Name = "RibbonBar20"
        Me.RibbonBar20.Size = New System.Drawing.Size(70, 81)
        Me.RibbonBar20.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar20.TabIndex = 2
        Me.RibbonBar20.Text = "Entry"
        '
        '
        '
        Me.RibbonBar20.TitleStyle.Class = ""
        Me.RibbonBar20.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar20.TitleStyleMouseOver.Class = ""
        Me.RibbonBar20.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem82
        '
        Me.ButtonItem82.Image = CType(resources.GetObject("ButtonItem82.Image"), System.Drawing.Image)
        Me.ButtonItem82.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem82.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem82.Name = "ButtonItem82"
        Me.ButtonItem82.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem82, New DevComponents.DotNetBar.SuperTooltipInfo("Entry", "", "Consumen", CType(resources.GetObject("ButtonItem82.SuperTooltip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.System))
        Me.ButtonItem82.Text = "Consumen"
        '
        'RibbonBar9
        '
        Me.RibbonBar9.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar9.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar9.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar9.BackgroundStyle.Class = ""
        Me.RibbonBar9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar9.ContainerControlProcessDialogKey = True
        Me.RibbonBar9.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar9.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem54, Me.ButtonItem55})
        Me.RibbonBar9.Location = New System.Drawing.Point(304, 0)
        Me.RibbonBar9.Name = "RibbonBar9"
        Me.RibbonBar9.Size = New System.Drawing.Size(141, 81)
        Me.RibbonBar9.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar9.TabIndex = 1
        Me.RibbonBar9.Text = "Entry"
        '
        '
        '
        Me.RibbonBar9.TitleStyle.Class = ""
        Me.RibbonBar9.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar9.TitleStyleMouseOver.Class = ""
        Me.RibbonBar9.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem54
        '
        Me.ButtonItem54.Image = CType(resources.GetObject("ButtonItem54.Image"), System.Drawing.Image)
        Me.ButtonItem54.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem54.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem54.Name = "ButtonItem54"
        Me.ButtonItem54.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem54, New DevComponents.DotNetBar.SuperTooltipInfo("Entry", "", "Lembar Hasil Inkaso", CType(resources.GetObject("ButtonItem54.SuperTooltip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.System))
        Me.ButtonItem54.Text = "Lembar Hasil Inkaso"
        '
        'ButtonItem55
        '
        Me.ButtonItem55.Image = CType(resources.GetObject("ButtonItem55.Image"), System.Drawing.Image)
        Me.ButtonItem55.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem55.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem55.Name = "ButtonItem55"
        Me.ButtonItem55.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem55, New DevComponents.DotNetBar.SuperTooltipInfo("Entry", "", "Collection", CType(resources.GetObject("ButtonItem55.SuperTooltip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.System))
        Me.ButtonItem55.Text = "Collection"
        '
        'RibbonBar7
        '
        Me.RibbonBar7.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar7.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar7.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar7.BackgroundStyle.Class = ""
        Me.RibbonBar7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar7.ContainerControlProcessDialogKey = True
        Me.RibbonBar7.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar7.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem13, Me.ButtonItem24, Me.ButtonItem26, Me.ButtonItem37, Me.ButtonItem41})
        Me.RibbonBar7.Location = New System.Drawing.Point(3, 0)
        Me.RibbonBar7.Name = "RibbonBar7"
        Me.RibbonBar7.Size = New System.Drawing.Size(301, 81)
        Me.RibbonBar7.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar7.TabIndex = 0
        Me.RibbonBar7.Text = "Entry"
        '
        '
        '
        Me.RibbonBar7.TitleStyle.Class = ""
        Me.RibbonBar7.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar7.TitleStyleMouseOver.Class = ""
        Me.RibbonBar7.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonItem13
        '
        Me.ButtonItem13.Image = CType(resources.GetObject("ButtonItem13.Image"), System.Drawing.Image)
        Me.ButtonItem13.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem13.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem13.Name = "ButtonItem13"
        Me.ButtonItem13.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem13, New DevComponents.DotNetBar.SuperTooltipInfo("Entry", "", "Enter all Sales Order", CType(resources.GetObject("ButtonItem13.SuperTooltip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.System))
        Me.ButtonItem13.Text = "Sales Order"
        '
        'ButtonItem24
        '
        Me.ButtonItem24.Image = CType(resources.GetObject("ButtonItem24.Image"), System.Drawing.Image)
        Me.ButtonItem24.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem24.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem24.Name = "ButtonItem24"
        Me.ButtonItem24.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem24, New DevComponents.DotNetBar.SuperTooltipInfo("Entry", "", "Enter all Verificator Assignment", CType(resources.GetObject("ButtonItem24.SuperTooltip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.System))
        Me.ButtonItem24.Text = "Verificator Assignment"
        '
        'ButtonItem26
        '
        Me.ButtonItem26.Image = CType(resources.GetObject("ButtonItem26.Image"), System.Drawing.Image)
        Me.ButtonItem26.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem26.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem26.Name = "ButtonItem26"
        Me.ButtonItem26.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem26, New DevComponents.DotNetBar.SuperTooltipInfo("Entry", "", "Enter all Post Verification Order", CType(resources.GetObject("ButtonItem26.SuperTooltip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.System))
        Me.ButtonItem26.Text = "Post Veri. Order"
        '
        'ButtonItem37
        '
        Me.ButtonItem37.Image = CType(resources.GetObject("ButtonItem37.Image"), System.Drawing.Image)
        Me.ButtonItem37.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.ButtonItem37.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem37.Name = "ButtonItem37"
        Me.ButtonItem37.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem37, New DevComponents.DotNetBar.SuperTooltipInfo("Entry", "", "Enter all Deliveryman Assignment", CType(resources.GetObject("ButtonItem37.SuperTooltip"), System.Drawing.Image), Nothing, DevComponents.DotNetBar.eTooltipColor.System))
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub
#End Region

End Class
