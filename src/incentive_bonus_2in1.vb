' Builds part of a Windows form that lists incentive and bonus figures for each promoter in two
' list views and connects to MySQL. konek_database reads connection settings from a pipe-separated
' file and passes them to connect_database1. DataGrid_datafield lays out the columns of both
' lists, with each width worked out by pengaturan or pengaturan2 as a percentage of ListView1's
' current width. autorisasi_user turns Button2 on or off from a flag kept in the Tag of an item on
' Menu_Utama.
Imports MySql.Data.MySqlClient

Partial Public Class incentive_bonus_2in1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets event handlers elsewhere in the partial class attach to these controls with
    ''' Handles clauses, so renaming a field also means renaming those clauses.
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
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button

    ''' <summary>
    ''' Returns False when the settings file is missing, when its reader reports it as "rusak", or
    ''' when connect_database1 fails, and True only when connect_database1 succeeds.
    ''' </summary>
    Public Function konek_database() As Boolean
        Dim server, password, username, port As String
        ' The file is read again for the check and for each of the four fields, so the same file
        ' is read up to five times on the success path.
        If cek_file_koneksi("vndlnx.dll") Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' Fields are pipe-separated. Field 0 is skipped and fields 1 to 4 are server,
                ' user, password and port in that order. A file with fewer than five
                ' fields throws here instead of returning False.
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                ' The arguments go in the same order as the fields are read: server, user,
                ' password, port.
                If connect_database1(server, username, password, port) Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            ' Reached when cek_file_koneksi reports the settings file as absent, so no connection
            ' is attempted.
            Return False
        End If
    End Function
    ''' <summary>
    ''' Clears and rebuilds both lists' columns each time it runs, so calling it again replaces the
    ''' old columns instead of adding more. It should run after the lists have their final size,
    ''' because the widths are fixed at the moment of the call and do not follow later resizing.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        Dim colom As New ColumnHeader
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ' ListView1 gets eleven columns with blank headers, and the percentages 6, 15, 8, 15 and
        ' seven times 8 add up to exactly 100. If ListView1 is 800 pixels wide, the columns come
        ' out as 48, 120, 64, 120 and seven columns of 64.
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
        ' ListView2 gets ten columns, and their percentages (15 for the name, 10 for every other
        ' column) add up to 105. The total is therefore wider than the list and needs the
        ' horizontal scrolling that Scrollable allows.
        ListView2.Columns.Add("Kode Promotor ", pengaturan2(10), HorizontalAlignment.Left)
        ListView2.Columns.Add("Nama Promotor ", pengaturan2(15), HorizontalAlignment.Left)
        ListView2.Columns.Add("Incentive ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Other Incentive ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Prestasi", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Semester I ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Semester II ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Year ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Total ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function
    ''' <summary>
    ''' Int drops the fraction before CInt converts the result. For example, a width of 805 at 6
    ''' percent gives 48.3, which becomes 48. A width of zero gives zero-width columns.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        Return CInt(Int((ListView1.Width) * persen / 100))
    End Function

    ''' <summary>
    ''' The width is based on ListView1 rather than ListView2, so ListView2's columns follow
    ''' ListView1's size.
    ''' </summary>
    Function pengaturan2(ByVal persen As Integer) As Integer
        Return CInt(Int((ListView1.Width) * persen / 100))
    End Function
    Public Function autorisasi_user() As Boolean
        ' Only the first pipe-separated field of the Tag is checked. A value of "0" disables
        ' Button2 and any other value enables it.
        If Split(CStr(Menu_Utama.ButtonItem105.Tag), "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If
    End Function

End Class
