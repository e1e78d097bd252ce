<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class lihat_detail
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
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.keluar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label155
        '
        Me.Label155.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label155.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label155.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(760, 23)
        Me.Label155.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListView1
        '
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(760, 240)
        Me.ListView1.TabIndex = 0
        '
        'ListView2
        '
        Me.ListView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView2.Name = "ListView2"
        Me.ListView2.TabIndex = 1
        '
        'keluar
        '
        Me.keluar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.keluar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.keluar.Name = "keluar"
        Me.keluar.Size = New System.Drawing.Size(760, 28)
        Me.keluar.TabIndex = 2
        Me.keluar.Text = "Close"
        '
        'lihat_detail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.keluar
        Me.ClientSize = New System.Drawing.Size(760, 520)
        Me.Controls.Add(Me.ListView2)
        Me.Controls.Add(Me.keluar)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Label155)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "lihat_detail"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label155 As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents keluar As System.Windows.Forms.Button
End Class
