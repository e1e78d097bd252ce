Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography.RSACryptoServiceProvider

Partial Public Class incentive_bonus_demo_back
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ListView2 As System.Windows.Forms.ListView

    ''' <summary>
    ''' Returns True only when the settings file exists, can be read, does not come back as "rusak",
    ''' and the connection succeeds. Every other path returns False without showing a message.
    ''' </summary>
    Function konek_database() As Boolean
        Dim db_port, username, password, db_server As String

        ''Buat Pengaturan Database
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            End If
            ' The file holds "|"-separated fields, and field 0 is not used here. Fields 1 to 4 are
            ' server, user, password and port, in that order. A file with fewer than five
            ' fields throws IndexOutOfRangeException here instead of returning False.
            db_server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
            username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
            password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
            db_port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)

            ''Koneksi Database
            If connect_database1(db_server, username, password, db_port) = True Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' The column order fixes each value's subitem index. Rows added later must follow this same
    ''' order.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        Dim clm As ColumnHeader '''Buat Listview kedua
        clm = New ColumnHeader
        ' Clearing first lets this run again without adding duplicate columns.
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True

        ' The percentages are 10 + 15 + 15 + 6 × 10 = 100, so these nine columns exactly fill the
        ' reference width.
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add(" ", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add(" ", pengaturan(15), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

        ListView2.Columns.Clear()
        ListView2.View = View.Details
        ListView2.GridLines = True
        ListView2.Scrollable = True
        ListView2.FullRowSelect = True

        ' These percentages are 10 + 15 + 12 × 10 = 145, so the columns are wider than the
        ' reference width and the list scrolls horizontally.
        ListView2.Columns.Add("Kode Promotor ", pengaturan2(10), HorizontalAlignment.Left)
        ListView2.Columns.Add("Nama Promotor ", pengaturan2(15), HorizontalAlignment.Left)
        ListView2.Columns.Add("Incentive ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Other Incentive ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Prestasi", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Triwulan I ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Triwulan II ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Triwulan III ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Triwulan IV ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Semester I ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Semester II ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Year ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Total ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function


    ''' <summary>
    ''' Widths are worked out from the width at call time and do not follow a later resize. Int
    ''' truncates the result, so a width of 801 at 15 percent gives 120.15, which becomes 120.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        Return CInt(Int(ListView1.Width * persen / 100))
    End Function
    Function pengaturan2(ByVal persen As Integer) As Integer
        Return CInt(Int(ListView1.Width * persen / 100))
    End Function

    Function autorisasi_user() As Boolean
        ' Only a first Tag field of exactly "0" disables the button. Any other value, including an
        ' empty first field, enables it.
        If Split(Menu_Utama.ButtonItem105.Tag, "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If
    End Function

End Class
