<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class gambar_zoom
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(gambar_zoom))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.normal = New DevComponents.DotNetBar.ButtonX()
        Me.stretch = New DevComponents.DotNetBar.ButtonX()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Panel1Collapsed = True
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.AutoScroll = True
        Me.SplitContainer1.Panel2.Controls.Add(Me.normal)
        Me.SplitContainer1.Panel2.Controls.Add(Me.stretch)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PictureBox1)
        Me.SplitContainer1.Size = New System.Drawing.Size(972, 600)
        Me.SplitContainer1.SplitterDistance = 25
        Me.SplitContainer1.TabIndex = 0
        '
        'normal
        '
        Me.normal.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.normal.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.normal.Image = CType(resources.GetObject("normal.Image"), System.Drawing.Image)
        Me.normal.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.normal.Location = New System.Drawing.Point(3, 3)
        Me.normal.Name = "normal"
        Me.normal.Size = New System.Drawing.Size(72, 24)
        Me.normal.TabIndex = 4
        Me.normal.Text = "<div align=""center"">Normal</div>"
        '
        'stretch
        '
        Me.stretch.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.stretch.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.stretch.Image = CType(resources.GetObject("stretch.Image"), System.Drawing.Image)
        Me.stretch.ImageFixedSize = New System.Drawing.Size(20, 20)
        Me.stretch.Location = New System.Drawing.Point(3, 3)
        Me.stretch.Name = "stretch"
        Me.stretch.Size = New System.Drawing.Size(72, 24)
        Me.stretch.TabIndex = 5
        Me.stretch.Text = "<div align=""center"">Stretch</div>"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(972, 600)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'gambar_zoom
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(972, 600)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "gambar_zoom"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents normal As DevComponents.DotNetBar.ButtonX
    Friend WithEvents stretch As DevComponents.DotNetBar.ButtonX
End Class
