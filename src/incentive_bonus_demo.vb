' Partial Windows Form that declares the controls of an incentive and bonus screen along with its
' helper routines. konek_database reads connection settings from a pipe-separated file and passes
' them to connect_database1, returning True only when every step succeeds. DataGrid_datafield
' rebuilds the columns of both list views, and pengaturan and pengaturan2 turn percentages of
' ListView1's current width into pixel widths, so the layout depends on that width at the moment
' of the call. autorisasi_user sets Button2's Enabled state from a flag stored in a main-menu
' item's Tag.
Partial Public Class incentive_bonus_demo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declaring the controls WithEvents lets any Sub in this class bind to their events through a
    ''' Handles clause.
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
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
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
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label

    ''' <summary>
    ''' Returns False, without an exception, when the file is missing, when its content is the
    ''' marker string, or when connect_database1 reports failure. baca_file_koneksi is called once
    ''' for the marker check and again for each field.
    ''' </summary>
    Public Function konek_database() As Boolean
        Dim server, username, password, port As String
        If cek_file_koneksi("vndlnx.dll") = True Then
            ' Content equal to exactly "rusak" ends the attempt before any field is split.
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' Fields are read by position, with index 0 skipped: 1 is the server, 2 the
                ' user, 3 the password and 4 the port. A file with fewer than five
                ' pipe-separated fields throws here instead of returning False.
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                ' The Boolean from connect_database1 is passed straight back, so the caller cannot
                ' tell a connection failure from a missing or marked file.
                If connect_database1(server, username, password, port) = True Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            ' A missing connection file ends here, and neither the reader nor the connector is
            ' ever called.
            Return False
        End If
    End Function

    ''' <summary>
    ''' Clears the columns before adding them, so calling this more than once rebuilds the layout
    ''' instead of appending duplicates. Nothing is assigned to the return value, so it always
    ''' returns False.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        Dim clm As System.Windows.Forms.ColumnHeader
        clm = New System.Windows.Forms.ColumnHeader
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True

        ' ListView1's eleven blank-headed columns use 6, 15, 8, 15 and then seven times 8 percent,
        ' which sums to exactly 100. On a 500-pixel ListView1 that gives 30, 75, 40, 75 and seven
        ' columns of 40.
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

        ' The two lists are configured the same way, but ListView2 gets named headers.
        ListView2.Columns.Clear()
        ListView2.View = View.Details
        ListView2.GridLines = True
        ListView2.Scrollable = True
        ListView2.FullRowSelect = True

        ' ListView2's fourteen columns take 10, 15 and then twelve times 10 percent, 145 percent
        ' in total. With Scrollable set, they overflow into a horizontal scroll bar when ListView2
        ' is no wider than ListView1.
        ListView2.Columns.Add("Kode Promotor ", pengaturan2(10), HorizontalAlignment.Left)
        ListView2.Columns.Add("Nama Promotor ", pengaturan2(15), HorizontalAlignment.Left)
        ListView2.Columns.Add("Incentive ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Other Incentive ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Prestasi", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Triwulan I", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Triwulan II", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Triwulan III", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Triwulan IV", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Semester I ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Semester II ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Year ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Total ", pengaturan2(10), HorizontalAlignment.Right)

        ListView2.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function
    ''' <summary>
    ''' The product is divided with floating-point "/" and Int drops the fraction, so the result
    ''' rounds down. For example, a width of 437 with persen 15 gives 65.55, which becomes 65. A
    ''' persen of 0 yields a zero-width column.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' Computes exactly what pengaturan does, from ListView1.Width, so ListView2's column widths
    ''' follow ListView1's size rather than its own.
    ''' </summary>
    Public Function pengaturan2(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' Only the first pipe-separated field of the Tag is checked. "0" disables Button2, and any
    ''' other value, including an empty one, enables it. The function never assigns a result, so it
    ''' returns False.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem120.Tag, "|")(0) = "0" Then
            Me.Button2.Enabled = False
        Else
            Me.Button2.Enabled = True
        End If
    End Function
End Class
