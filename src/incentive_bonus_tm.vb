' Holds the control fields and helper functions of a Windows form that shows promoter incentive
' and bonus figures in two list views. konek_database reads a pipe-separated connection record
' through cek_file_koneksi and baca_file_koneksi and hands host, user, password and port to
' connect_database1. DataGrid_datafield rebuilds both list views' columns, and sizes each column
' as a percentage of ListView1's width through pengaturan or pengaturan2. autorisasi_user enables
' or disables Button2 from the first pipe field of a tag on a Menu_Utama button.
Partial Public Class incentive_bonus_tm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every control is declared WithEvents, so methods of this class can attach to its events with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents first1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents previous1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents next1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents last1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox12 As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ComboBox13 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox14 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' ListView2 receives the labelled promoter columns in DataGrid_datafield, while ListView1
    ''' receives eleven columns whose header text is a single space.
    ''' </summary>
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label

    Public Function konek_database() As Boolean
        ' The result is True only when the file check passes, the contents are not the marker
        ' "rusak", and connect_database1 succeeds. Each of the other two cases returns False.
        If cek_file_koneksi("vndlnx.dll") = True Then
            ' baca_file_koneksi is called again for the marker check and for each of the four
            ' fields, so a successful connection reads the file five times.
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' The connection record is pipe-separated: field 1 is the host, 2 the user, 3 the
                ' password and 4 the port, and field 0 is not read here. A record with
                ' fewer than five fields raises an index error instead of returning False.
                Dim server As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                Dim username As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                Dim password As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                Dim port As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                ' The Boolean from connect_database1 decides the result directly, with no retry.
                If connect_database1(server, username, password, port) = True Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' This function has no Return statement, so by Visual Basic rules every caller receives False,
    ''' the Boolean default.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        Dim columnHeader As New System.Windows.Forms.ColumnHeader

        ' The columns are cleared first, so calling this again replaces the layout instead of
        ' appending a second set of columns.
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True

        ' The eleven percentages (6, 15, 8, 15 and seven 8s) add up to 100, so the columns fill
        ' ListView1's width less truncation. For example, a width of 500 gives 30, 75, 40, 75 and
        ' 40 for each remaining column.
        ListView1.Columns.Add(" ", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add(" ", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add(" ", pengaturan(8), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(15), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(8), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(8), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(8), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(8), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(8), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(8), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(8), HorizontalAlignment.Right)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable


        ListView2.Columns.Clear()
        ListView2.View = View.Details
        ListView2.GridLines = True
        ListView2.Scrollable = True
        ListView2.FullRowSelect = True

        ' These percentages (10, 15 and eight 10s) add up to 105, and pengaturan2 measures
        ' ListView1, not ListView2. The total therefore equals 105 percent of ListView1's width,
        ' whatever ListView2's own width is.
        ListView2.Columns.Add("Kode Promotor ", pengaturan2(10), HorizontalAlignment.Left)
        ListView2.Columns.Add("Nama Promotor ", pengaturan2(15), HorizontalAlignment.Left)
        ListView2.Columns.Add("Incentive ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Prestasi", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Ekstra", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Semester I ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Semester II ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Year ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Total ", pengaturan2(10), HorizontalAlignment.Right)

        ListView2.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function

    ''' <summary>
    ''' Multiplies first and divides by 100 in floating point, then Int rounds down. For example,
    ''' width 437 at 15 percent gives 65.55, which becomes 65. The width is read at call time, so
    ''' columns built before the form is sized use the earlier width.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Dim hasil As Integer

        hasil = Int(ListView1.Width * persen / 100)

        Return hasil
    End Function

    ''' <summary>
    ''' Uses the same formula and the same ListView1 width as pengaturan, so for any given
    ''' percentage both functions return the same value.
    ''' </summary>
    Public Function pengaturan2(ByVal persen As Integer) As Integer
        Dim hasil As Integer

        hasil = Int(ListView1.Width * persen / 100)

        Return hasil
    End Function

    ''' <summary>
    ''' This function has no Return statement and always returns False. Its only effect is setting
    ''' Button2.Enabled.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        ' Only a first field exactly equal to "0" disables Button2. Any other value enables it.
        ' CStr converts the Tag object before Split reads its first field.
        If (Split(CStr(Menu_Utama.ButtonItem105.Tag), "|")(0) = "0") Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If

    End Function


End Class
