' Supports a report form that lists sales orders. It opens the database link, lays out the result
' grid and applies a user permission to one button. konek_database reads a pipe-delimited settings
' file through the connect helper and passes its fields to connect_database1. DataGrid_datafield
' rebuilds the ListView1 columns and takes every width from pengaturan as a percentage of the
' list's current width, so the list should already have its final size when the columns are built.
' autorisasi_user reads a flag from the tag of the main menu's ButtonItem195 and enables or
' disables Button2.
Imports MySql.Data.MySqlClient
Imports System.Math
Imports System.Data.OleDb
Partial Public Class report_populasi_product
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declaring the controls WithEvents lets event handlers bind to them through Handles clauses.
    ''' </summary>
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
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripComboBox2 As System.Windows.Forms.ToolStripComboBox

    ''' <summary>
    ''' Returns True only when the settings file exists, its content is not the marker "rusak", and
    ''' connect_database1 accepts the four fields; every other path returns False.
    ''' </summary>
    Function konek_database() As Boolean
        If connect.cek_file_koneksi("vndlnx.dll") Then
            ' The text "rusak" is treated as a failed read, so the function stops before it tries
            ' to split any fields.
            If connect.baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                Dim server, username, password, port As String
                ' The settings text must split on "|" into at least five fields. Fields 1 to 4 are
                ' the host, user name, password and port, and field 0 is not read here.
                server = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(1)
                ' Each field comes from a fresh call to baca_file_koneksi, so the settings are
                ' read once for each field.
                username = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(4)
                ' The result of connect_database1 becomes the function's own result unchanged.
                If connect.connect_database1(server, username, password, port) Then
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
    ''' Because the columns are cleared and then re-added, calling this again does not duplicate the
    ''' headers. The Boolean result is never assigned, so callers always receive False.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        Dim grid As New ColumnHeader
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ' The widths add up to 113 percent of ListView1.Width (three columns at 6, three at 10,
        ' ten at 6 and one at 5). The columns therefore overflow the visible area, and Scrollable
        ' lets the user scroll sideways.
        ListView1.Columns.Add("No Order", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("Delivery Date", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("Order Date", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Name", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Address", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("ASM Code", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("TM Code", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("DB Code", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("PD Code", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("Twoinone Code", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("Canvas Code", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("SPV Name", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("Coordinator Code", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("Verificator Name", pengaturan(6), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collector Name", pengaturan(6), HorizontalAlignment.Left)
        ' Items added to this list must supply their subitems in this same seventeen-column order.
        ListView1.Columns.Add("Status Sales Order", pengaturan(5), HorizontalAlignment.Left)
        ' Clickable headers raise the ColumnClick event when pressed.
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function
    ''' <summary>
    ''' Converts a percentage into pixels of the current ListView1 width, and Int drops the
    ''' fraction. For example, a width of 855 with persen 6 gives 51.3, which becomes 51, and persen
    ''' 10 gives 85.5, which becomes 85.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' The first "|"-separated field of ButtonItem195.Tag acts as the flag. Exactly "0" disables
    ''' Button2, and any other value, such as "1", enables it. No result is assigned, so the
    ''' function returns False.
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem195.Tag, "|")(0) = "0" Then
            Button2.Enabled = False

        Else
            Button2.Enabled = True


        End If


    End Function
End Class
