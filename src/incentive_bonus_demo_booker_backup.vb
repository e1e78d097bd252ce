' A form that opens a MySQL connection from values in a local settings file, lays out a
' nine-column details ListView sized to its own width, and enables or disables Button2 from a
' permission flag on the main menu. konek_database and autorisasi_user stand alone, but
' DataGrid_datafield reads ListView1.Width at call time, so it must run after the form has its
' final size or the columns will not match the list.
Imports MySql.Data.MySqlClient
Partial Public Class incentive_bonus_demo_booker_backup
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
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

    ''' <summary>
    ''' Returns False when the settings file is absent or unreadable. Otherwise it returns whatever
    ''' connect_database1 reports for the four values read from the file.
    ''' </summary>
    Function konek_database() As Boolean
        Dim cfgPassword As String
        Dim cfgServer As String
        Dim cfgUser As String
        Dim cfgPort As String
        ' The settings file must hold at least five "|"-separated fields. Fields 1 to 4 are
        ' server, user, password and port, and field 0 is not read here. With fewer fields,
        ' Split indexing throws instead of returning False.
        If cek_file_koneksi("vndlnx.dll") = True Then
            ' "rusak" is the reader's marker for bad content, so the method stops here before any
            ' split is tried.
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' Each field comes from a fresh call to baca_file_koneksi, so the file is read
                ' once per field, five times in all counting the check above.
                cfgServer = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                cfgUser = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                cfgPassword = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                cfgPort = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                ' All four values are passed as strings, including the port, exactly as they were
                ' split from the file.
                If connect_database1(cfgServer, cfgUser, cfgPassword, cfgPort) = True Then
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
    ''' Clearing the columns first lets this run again without stacking a second set of columns. No
    ''' value is ever assigned to the result, so the function returns False.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        Dim columnHead As New ColumnHeader
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        
        ListView1.FullRowSelect = True

        ' The nine percentages add up to 100 (10 + 15 + 15 + six times 10), so the columns
        ' together cover the list's width, less whatever truncation in pengaturan removes. Every
        ' header text is a single space, so no column titles show.
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add(" ", pengaturan(15), HorizontalAlignment.Left)
        ' The first two columns are left-aligned and the remaining seven right-aligned.
        ListView1.Columns.Add(" ", pengaturan(15), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)

        
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function
    ''' <summary>
    ''' Converts a percentage into a pixel width of ListView1. The division gives a Double and Int
    ''' drops the fraction, so a width of 753 at 15 gives 112.95, which becomes 112.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        Dim lebar As Integer = ListView1.Width
        Return CInt(Int(lebar * persen / 100))

    End Function
    ''' <summary>
    ''' Only the first "|"-separated field of the menu item's Tag counts. "0" disables Button2 and
    ''' any other value enables it. A Tag of Nothing becomes an empty string through CStr, which
    ''' does not equal "0", so the button is enabled.
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(CStr(Menu_Utama.ButtonItem105.Tag), "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If
    End Function
End Class
