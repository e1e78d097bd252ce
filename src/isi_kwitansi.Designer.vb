<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class isi_kwitansi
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(isi_kwitansi))
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.keluar = New System.Windows.Forms.ToolStripButton
        Me.hapus = New System.Windows.Forms.ToolStripButton
        Me.batal = New System.Windows.Forms.ToolStripButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tambah = New System.Windows.Forms.ToolStripButton
        Me.refresh1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ubah = New System.Windows.Forms.ToolStripButton
        Me.simpan = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Panel2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.TextBox5)
        Me.Panel2.Controls.Add(Me.TextBox4)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.TextBox3)
        Me.Panel2.Controls.Add(Me.TextBox2)
        Me.Panel2.Controls.Add(Me.TextBox1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 25)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(539, 213)
        Me.Panel2.TabIndex = 81
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(140, 185)
        Me.TextBox4.MaxLength = 20
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(229, 20)
        Me.TextBox4.TabIndex = 71
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(21, 185)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 13)
        Me.Label2.TabIndex = 70
        Me.Label2.Text = "Kota Penerbit Kwitansi"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(62, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 61
        Me.Label1.Text = "Judul Kwitansi"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(44, 66)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(92, 13)
        Me.Label5.TabIndex = 69
        Me.Label5.Text = "Note Kertas Polos"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(3, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(133, 13)
        Me.Label3.TabIndex = 63
        Me.Label3.Text = "Nama Penanggung Jawab"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(140, 66)
        Me.TextBox3.MaxLength = 0
        Me.TextBox3.Multiline = True
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(368, 67)
        Me.TextBox3.TabIndex = 3
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(140, 38)
        Me.TextBox2.MaxLength = 20
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(229, 20)
        Me.TextBox2.TabIndex = 2
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(140, 12)
        Me.TextBox1.MaxLength = 20
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(281, 20)
        Me.TextBox1.TabIndex = 1
        '
        'keluar
        '
        Me.keluar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.keluar.Image = CType(resources.GetObject("keluar.Image"), System.Drawing.Image)
        Me.keluar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.keluar.Name = "keluar"
        Me.keluar.Size = New System.Drawing.Size(23, 22)
        Me.keluar.Text = "keluar"
        '
        'hapus
        '
        Me.hapus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.hapus.Image = CType(resources.GetObject("hapus.Image"), System.Drawing.Image)
        Me.hapus.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.hapus.Name = "hapus"
        Me.hapus.Size = New System.Drawing.Size(23, 22)
        Me.hapus.Text = "hapus"
        Me.hapus.Visible = False
        '
        'batal
        '
        Me.batal.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.batal.Image = CType(resources.GetObject("batal.Image"), System.Drawing.Image)
        Me.batal.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.batal.Name = "batal"
        Me.batal.Size = New System.Drawing.Size(23, 22)
        Me.batal.Text = "batal"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "tambah")
        Me.ImageList1.Images.SetKeyName(1, "edit")
        Me.ImageList1.Images.SetKeyName(2, "hapus")
        Me.ImageList1.Images.SetKeyName(3, "batal")
        Me.ImageList1.Images.SetKeyName(4, "simpan")
        Me.ImageList1.Images.SetKeyName(5, "refresh")
        Me.ImageList1.Images.SetKeyName(6, "keluar")
        Me.ImageList1.Images.SetKeyName(7, "First")
        Me.ImageList1.Images.SetKeyName(8, "Previous")
        Me.ImageList1.Images.SetKeyName(9, "next")
        Me.ImageList1.Images.SetKeyName(10, "last")
        '
        'tambah
        '
        Me.tambah.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tambah.Image = CType(resources.GetObject("tambah.Image"), System.Drawing.Image)
        Me.tambah.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tambah.Name = "tambah"
        Me.tambah.Size = New System.Drawing.Size(23, 22)
        Me.tambah.Text = "tambah"
        Me.tambah.Visible = False
        '
        'refresh1
        '
        Me.refresh1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.refresh1.Image = CType(resources.GetObject("refresh1.Image"), System.Drawing.Image)
        Me.refresh1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.refresh1.Name = "refresh1"
        Me.refresh1.Size = New System.Drawing.Size(23, 22)
        Me.refresh1.Text = "refresh"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ubah
        '
        Me.ubah.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ubah.Image = CType(resources.GetObject("ubah.Image"), System.Drawing.Image)
        Me.ubah.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ubah.Name = "ubah"
        Me.ubah.Size = New System.Drawing.Size(23, 22)
        Me.ubah.Text = "ubah"
        '
        'simpan
        '
        Me.simpan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.simpan.Image = CType(resources.GetObject("simpan.Image"), System.Drawing.Image)
        Me.simpan.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.simpan.Name = "simpan"
        Me.simpan.Size = New System.Drawing.Size(23, 22)
        Me.simpan.Text = "simpan"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackgroundImage = CType(resources.GetObject("ToolStrip1.BackgroundImage"), System.Drawing.Image)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tambah, Me.ubah, Me.hapus, Me.batal, Me.simpan, Me.ToolStripSeparator1, Me.refresh1, Me.keluar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(539, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(31, 139)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(103, 13)
        Me.Label4.TabIndex = 73
        Me.Label4.Text = "Note Kwitansi Cetak"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(140, 139)
        Me.TextBox5.MaxLength = 0
        Me.TextBox5.Multiline = True
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(368, 40)
        Me.TextBox5.TabIndex = 72
        '
        'isi_kwitansi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(539, 236)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(545, 185)
        Me.Name = "isi_kwitansi"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ".: Content Of Kwitansi :."
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents keluar As System.Windows.Forms.ToolStripButton
    Friend WithEvents hapus As System.Windows.Forms.ToolStripButton
    Friend WithEvents batal As System.Windows.Forms.ToolStripButton
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tambah As System.Windows.Forms.ToolStripButton
    Friend WithEvents refresh1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ubah As System.Windows.Forms.ToolStripButton
    Friend WithEvents simpan As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
End Class
