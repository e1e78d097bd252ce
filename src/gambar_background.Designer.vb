<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class gambar_background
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(gambar_background))
        Dim ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.simpan_gambar1 = New System.Windows.Forms.ToolStripButton
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ambil_foto = New System.Windows.Forms.Button
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.tambah_foto = New System.Windows.Forms.ToolStripButton
        Me.ubah_foto = New System.Windows.Forms.ToolStripButton
        Me.hapus_foto = New System.Windows.Forms.ToolStripButton
        Me.batal_foto = New System.Windows.Forms.ToolStripButton
        Me.simpan_foto = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripLabel1
        '
        ToolStripLabel1.Name = "ToolStripLabel1"
        ToolStripLabel1.Size = New System.Drawing.Size(0, 22)
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(0, 25)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(514, 316)
        Me.PictureBox1.TabIndex = 87
        Me.PictureBox1.TabStop = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "DSC00006.JPG")
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Exit"
        Me.ToolStripButton1.ToolTipText = "Exit"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'simpan_gambar1
        '
        Me.simpan_gambar1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.simpan_gambar1.Image = CType(resources.GetObject("simpan_gambar1.Image"), System.Drawing.Image)
        Me.simpan_gambar1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.simpan_gambar1.Name = "simpan_gambar1"
        Me.simpan_gambar1.Size = New System.Drawing.Size(23, 22)
        Me.simpan_gambar1.Text = "Save of image to file"
        Me.simpan_gambar1.ToolTipText = "Save of image to file"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ambil_foto
        '
        Me.ambil_foto.Image = CType(resources.GetObject("ambil_foto.Image"), System.Drawing.Image)
        Me.ambil_foto.Location = New System.Drawing.Point(1, 27)
        Me.ambil_foto.Name = "ambil_foto"
        Me.ambil_foto.Size = New System.Drawing.Size(26, 25)
        Me.ambil_foto.TabIndex = 89
        Me.ambil_foto.Text = "Take of Image"
        Me.ambil_foto.UseVisualStyleBackColor = True
        '
        'ToolStrip2
        '
        Me.ToolStrip2.AutoSize = False
        Me.ToolStrip2.BackgroundImage = CType(resources.GetObject("ToolStrip2.BackgroundImage"), System.Drawing.Image)
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tambah_foto, Me.ubah_foto, Me.hapus_foto, Me.batal_foto, Me.simpan_foto, Me.ToolStripSeparator1, ToolStripLabel1, Me.simpan_gambar1, Me.ToolStripSeparator3, Me.ToolStripButton1})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(514, 25)
        Me.ToolStrip2.TabIndex = 88
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'tambah_foto
        '
        Me.tambah_foto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tambah_foto.Image = CType(resources.GetObject("tambah_foto.Image"), System.Drawing.Image)
        Me.tambah_foto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tambah_foto.Name = "tambah_foto"
        Me.tambah_foto.Size = New System.Drawing.Size(23, 22)
        Me.tambah_foto.Text = "Add"
        '
        'ubah_foto
        '
        Me.ubah_foto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ubah_foto.Image = CType(resources.GetObject("ubah_foto.Image"), System.Drawing.Image)
        Me.ubah_foto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ubah_foto.Name = "ubah_foto"
        Me.ubah_foto.Size = New System.Drawing.Size(23, 22)
        Me.ubah_foto.Text = "Edit"
        '
        'hapus_foto
        '
        Me.hapus_foto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.hapus_foto.Image = CType(resources.GetObject("hapus_foto.Image"), System.Drawing.Image)
        Me.hapus_foto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.hapus_foto.Name = "hapus_foto"
        Me.hapus_foto.Size = New System.Drawing.Size(23, 22)
        Me.hapus_foto.Text = "Delete"
        '
        'batal_foto
        '
        Me.batal_foto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.batal_foto.Image = CType(resources.GetObject("batal_foto.Image"), System.Drawing.Image)
        Me.batal_foto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.batal_foto.Name = "batal_foto"
        Me.batal_foto.Size = New System.Drawing.Size(23, 22)
        Me.batal_foto.Text = "Cancel"
        '
        'simpan_foto
        '
        Me.simpan_foto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.simpan_foto.Image = CType(resources.GetObject("simpan_foto.Image"), System.Drawing.Image)
        Me.simpan_foto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.simpan_foto.Name = "simpan_foto"
        Me.simpan_foto.Size = New System.Drawing.Size(23, 22)
        Me.simpan_foto.Text = "Save"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'gambar_background
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(514, 341)
        Me.Controls.Add(Me.ambil_foto)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(300, 200)
        Me.Name = "gambar_background"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ".: Background Image :."
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents simpan_gambar1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ambil_foto As System.Windows.Forms.Button
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ubah_foto As System.Windows.Forms.ToolStripButton
    Friend WithEvents hapus_foto As System.Windows.Forms.ToolStripButton
    Friend WithEvents batal_foto As System.Windows.Forms.ToolStripButton
    Friend WithEvents simpan_foto As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tambah_foto As System.Windows.Forms.ToolStripButton

End Class
