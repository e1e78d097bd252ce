' Declares the controls of a Windows Forms window that lists promotors with their incentive, bonus
' and total amounts, and holds its setup helpers. konek_database connects to MySQL using fields
' read from a connection file. DataGrid_datafield builds the columns of both list views, sizing
' each one through pengaturan or pengaturan2, so ListView1 must already have its final width when
' it runs. autorisasi_user turns Button2 on or off from a flag stored in the Tag of a menu item on
' Menu_Utama.
Imports MySql.Data.MySqlClient
Imports Scripting
Partial Public Class incentive_bonus_demo_booker
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets any handler in this class bind to these controls with a Handles clause.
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

    ''' <summary>
    ''' Returns True only when the connection file exists, its contents are not reported as "rusak",
    ''' and connect_database1 accepts the four fields taken from it; every other path returns False.
    ''' </summary>
    Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            Dim server, username, password, port As String
            ' The reader signals an unusable file with the literal text "rusak", so that value
            ' ends the attempt before any splitting takes place.
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' The file text must hold at least five "|"-separated fields; field 0 is skipped
                ' and fields 1 to 4 are server, user, password and port. Fewer fields throw
                ' IndexOutOfRangeException. The file is read again for each field.
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                ' The port is passed as text, exactly as it was split from the file, with no
                ' numeric check here.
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
    ''' Clears and rebuilds the columns of both list views. It can be called again after a resize,
    ''' because clearing first stops columns from piling up.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        Dim columnHead As ColumnHeader = New ColumnHeader

        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True

        ' The ListView1 percentages are 6, 15, 8, 15 and then seven columns of 8, which add up to
        ' exactly 100. For a width of 800, this gives columns of 48, 120 and 64 pixels, and so on.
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
        ' Clickable headers raise ColumnClick, which gives a handler a hook for sorting.
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

        ListView2.Columns.Clear()
        ListView2.View = View.Details
        ListView2.GridLines = True
        ListView2.Scrollable = True
        ' FullRowSelect highlights the whole promotor row instead of only its first cell.
        ListView2.FullRowSelect = True

        ' These percentages are 10, 15 and then twelve columns of 10, adding up to 145 percent of
        ' ListView1's width. The columns are wider than the view, so Scrollable lets the user
        ' scroll sideways to reach Total.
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
    ''' Converts a percentage into a pixel width of ListView1. Int drops the fraction: with a width
    ''' of 805 and persen 15, 12075 / 100 = 120.75 becomes 120. A width of zero gives zero-width
    ''' columns.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        'pengaturan ukuran kolom pada list view yang dipakai
        Return Int((ListView1.Width * persen) / 100)
    End Function

    ''' <summary>
    ''' Same calculation as pengaturan, also based on ListView1's width; it is the one used for the
    ''' ListView2 columns.
    ''' </summary>
    Function pengaturan2(ByVal persen As Integer) As Integer
        'pengaturan ukuran kolom pada list view yang dipakai
        Return Int((ListView1.Width * persen) / 100)
    End Function

    ''' <summary>
    ''' The rights flag is the first "|"-separated field of the menu item's Tag, read as a string;
    ''' only the exact value "0" disables Button2.
    ''' </summary>
    Function autorisasi_user() As Boolean
        ' CStr turns the Tag object into text before splitting. Any other first field, such as "1"
        ' or "01", leaves Button2 enabled.
        If Split(CStr(Menu_Utama.ButtonItem121.Tag), "|")(0) = "0" Then
            Button2.Enabled = False
            ' Exit Function skips the Else branch; Button2 stays disabled until this method runs
            ' again with a different flag.
            Exit Function
        Else
            Button2.Enabled = True
        End If
    End Function
End Class
