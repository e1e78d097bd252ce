<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class lembar_kwitansi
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
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.simpan = New System.Windows.Forms.Button()
        Me.batal = New System.Windows.Forms.Button()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.TextBox1)
        Me.Panel3.Controls.Add(Me.TextBox2)
        Me.Panel3.Controls.Add(Me.TextBox3)
        Me.Panel3.Controls.Add(Me.TextBox4)
        Me.Panel3.Controls.Add(Me.TextBox5)
        Me.Panel3.Controls.Add(Me.DateTimePicker1)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.Panel1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Size = New System.Drawing.Size(760, 150)
        Me.Panel3.Name = "Panel3"
        '
        'Label1
        '
        Me.Label1.Text = "LHI Number"
        Me.Label1.Location = New System.Drawing.Point(10, 15)
        Me.Label1.AutoSize = True
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.Text = "LHI Date"
        Me.Label2.Location = New System.Drawing.Point(380, 15)
        Me.Label2.AutoSize = True
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        Me.Label3.Text = "SPV Code"
        Me.Label3.Location = New System.Drawing.Point(10, 43)
        Me.Label3.AutoSize = True
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        Me.Label4.Text = "Coordinator Code"
        Me.Label4.Location = New System.Drawing.Point(380, 43)
        Me.Label4.AutoSize = True
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        Me.Label5.Text = "Verificator Code"
        Me.Label5.Location = New System.Drawing.Point(10, 71)
        Me.Label5.AutoSize = True
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        Me.Label6.Text = "Collector Code"
        Me.Label6.Location = New System.Drawing.Point(380, 71)
        Me.Label6.AutoSize = True
        Me.Label6.Name = "Label6"
        '
        'Label8
        '
        Me.Label8.Text = "Bank Number"
        Me.Label8.Location = New System.Drawing.Point(10, 7)
        Me.Label8.AutoSize = True
        Me.Label8.Name = "Label8"
        '
        'Label9
        '
        Me.Label9.Text = "Bank Date"
        Me.Label9.Location = New System.Drawing.Point(380, 7)
        Me.Label9.AutoSize = True
        Me.Label9.Name = "Label9"
        '
        'Label10
        '
        Me.Label10.Text = "Note"
        Me.Label10.Location = New System.Drawing.Point(10, 35)
        Me.Label10.AutoSize = True
        Me.Label10.Name = "Label10"
        '
        'Label11
        '
        Me.Label11.Text = "Pay"
        Me.Label11.Location = New System.Drawing.Point(380, 35)
        Me.Label11.AutoSize = True
        Me.Label11.Name = "Label11"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(120, 12)
        Me.TextBox1.Size = New System.Drawing.Size(200, 20)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.TabIndex = 11
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(120, 40)
        Me.TextBox2.Size = New System.Drawing.Size(200, 20)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.TabIndex = 12
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(490, 40)
        Me.TextBox3.Size = New System.Drawing.Size(200, 20)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.TabIndex = 13
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(120, 68)
        Me.TextBox4.Size = New System.Drawing.Size(200, 20)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.TabIndex = 14
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(490, 68)
        Me.TextBox5.Size = New System.Drawing.Size(120, 20)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.TabIndex = 15
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(490, 12)
        Me.DateTimePicker1.Size = New System.Drawing.Size(120, 20)
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.CustomFormat = "dd/MM/yyyy"
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.TabIndex = 16
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(615, 71)
        Me.Label7.AutoSize = True
        Me.Label7.Name = "Label7"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.DateTimePicker2)
        Me.Panel1.Controls.Add(Me.TextBox6)
        Me.Panel1.Controls.Add(Me.TextBox7)
        Me.Panel1.Location = New System.Drawing.Point(0, 92)
        Me.Panel1.Size = New System.Drawing.Size(760, 58)
        Me.Panel1.Name = "Panel1"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(120, 4)
        Me.ComboBox1.Size = New System.Drawing.Size(200, 21)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.TabIndex = 19
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Location = New System.Drawing.Point(490, 4)
        Me.DateTimePicker2.Size = New System.Drawing.Size(120, 20)
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker2.CustomFormat = "dd/MM/yyyy"
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.TabIndex = 20
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(120, 32)
        Me.TextBox6.Size = New System.Drawing.Size(200, 20)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.TabIndex = 21
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(490, 32)
        Me.TextBox7.Size = New System.Drawing.Size(120, 20)
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.TabIndex = 22
        '
        'ListView1
        '
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.HideSelection = False
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.TabIndex = 23
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.simpan)
        Me.Panel2.Controls.Add(Me.batal)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Size = New System.Drawing.Size(760, 40)
        Me.Panel2.Name = "Panel2"
        '
        'simpan
        '
        Me.simpan.Text = "Save"
        Me.simpan.Location = New System.Drawing.Point(8, 8)
        Me.simpan.Size = New System.Drawing.Size(90, 25)
        Me.simpan.Name = "simpan"
        Me.simpan.TabIndex = 25
        '
        'batal
        '
        Me.batal.Text = "Cancel"
        Me.batal.Location = New System.Drawing.Point(104, 8)
        Me.batal.Size = New System.Drawing.Size(90, 25)
        Me.batal.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.batal.Name = "batal"
        Me.batal.TabIndex = 26
        '
        'lembar_kwitansi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.batal
        Me.ClientSize = New System.Drawing.Size(760, 520)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "lembar_kwitansi"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents simpan As System.Windows.Forms.Button
    Friend WithEvents batal As System.Windows.Forms.Button
End Class
