' Declares the controls of a Windows Forms window and opens the database connection from values
' obtained through baca_file_koneksi. The controls are WithEvents fields, so handlers in the class
' can attach to them with Handles clauses. konek_database first checks the file name with
' cek_file_koneksi and then reads the text. It rejects the text "rusak" and splits the text on
' "|". It passes fields 1 to 4 as server, user name, password and port to connect_database1 and
' returns that call's outcome.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb.OleDbConnection
Imports System.Data.OleDb.OleDbCommand
Partial Public Class area
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every control is a WithEvents field, so reassigning one moves its Handles bindings to the
    ''' new instance.
    ''' </summary>
    Friend WithEvents ComboBox14 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label155 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents first1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents previous1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents next1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents last1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents simpan As DevComponents.DotNetBar.ButtonX
    Friend WithEvents batal As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Cari As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents tabControl1 As DevComponents.DotNetBar.TabControl
    Friend WithEvents tabControlPanel1 As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents tabItem1 As DevComponents.DotNetBar.TabItem
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents cetak As DevComponents.DotNetBar.ButtonX
    Friend WithEvents refresh1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents keluar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents hapus As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ubah As DevComponents.DotNetBar.ButtonX
    Friend WithEvents tambah As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button

    ''' <summary>
    ''' Returns True only when cek_file_koneksi gives True, the read text is not "rusak" and
    ''' connect_database1 gives True; every other path returns False. For example, text
    ''' "a|host|user|pw|3306" gives server "host", user "user", password "pw" and port "3306", while
    ''' field 0 ("a") is never used.
    ''' </summary>
    Public Function konek_database() As Boolean
        Dim username As String
        Dim password As String
        Dim port As String

        ' When the check fails, nothing is read and the result is False.
        If cek_file_koneksi("vndlnx.dll") = True Then
            ' The whole read text must equal "rusak" exactly for this early exit; any other text
            ' goes on to be split.
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            End If
            Dim server As String

            ' baca_file_koneksi is called again for each field, so each value comes from a
            ' separate read. Text with fewer than five "|"-separated fields makes the index throw
            ' IndexOutOfRangeException, which is not caught here.
            server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
            username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
            password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
            port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
            ' The port stays a string here, and connect_database1's Boolean result is passed
            ' straight back.
            If connect_database1(server, username, password, port) = True Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

End Class
