<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class daftar_entry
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label155 = New System.Windows.Forms.Label()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.tambah = New System.Windows.Forms.Button()
        Me.ubah = New System.Windows.Forms.Button()
        Me.refresh1 = New System.Windows.Forms.Button()
        Me.keluar = New System.Windows.Forms.Button()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label155
        '
        Me.Label155.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label155.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label155.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(946, 23)
        Me.Label155.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListView1
        '
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.HideSelection = False
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.tambah)
        Me.Panel2.Controls.Add(Me.ubah)
        Me.Panel2.Controls.Add(Me.refresh1)
        Me.Panel2.Controls.Add(Me.keluar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(946, 40)
        '
        'tambah
        '
        Me.tambah.Location = New System.Drawing.Point(8, 8)
        Me.tambah.Name = "tambah"
        Me.tambah.Size = New System.Drawing.Size(90, 25)
        Me.tambah.TabIndex = 1
        Me.tambah.Text = "Add"
        '
        'ubah
        '
        Me.ubah.Location = New System.Drawing.Point(104, 8)
        Me.ubah.Name = "ubah"
        Me.ubah.Size = New System.Drawing.Size(90, 25)
        Me.ubah.TabIndex = 2
        Me.ubah.Text = "Edit"
        '
        'refresh1
        '
        Me.refresh1.Location = New System.Drawing.Point(200, 8)
        Me.refresh1.Name = "refresh1"
        Me.refresh1.Size = New System.Drawing.Size(90, 25)
        Me.refresh1.TabIndex = 3
        Me.refresh1.Text = "Refresh"
        '
        'keluar
        '
        Me.keluar.Location = New System.Drawing.Point(296, 8)
        Me.keluar.Name = "keluar"
        Me.keluar.Size = New System.Drawing.Size(90, 25)
        Me.keluar.TabIndex = 4
        Me.keluar.Text = "Exit"
        '
        'daftar_entry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(946, 600)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label155)
        Me.KeyPreview = True
        Me.Name = "daftar_entry"
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label155 As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents tambah As System.Windows.Forms.Button
    Friend WithEvents ubah As System.Windows.Forms.Button
    Friend WithEvents refresh1 As System.Windows.Forms.Button
    Friend WithEvents keluar As System.Windows.Forms.Button
End Class
