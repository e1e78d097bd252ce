' Code-behind for a report form that reads MySQL connection settings from a local file, lays out a
' detail-view ListView, gates Button2 on a permission flag and prepares the filter controls when
' the form loads. The load handler resets the shared paging window, fills three combo boxes from
' their first items and picks the branch, either shown for selection or fixed to the user's. It
' then fills the province list from master_provinsi and simulates a Button6 click. Finally it
' builds the grid columns, sets the year box, applies the permission check and writes a log entry.
Imports System.IO.File
Imports MySql.Data.MySqlClient
Partial Public Class report_populasi_product_backup
    Inherits System.Windows.Forms.Form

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

    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") Then
            Dim port, server, username, password As String
            ' If baca_file_koneksi returns the literal text "rusak", no connection is attempted.
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' The stored text is pipe-separated: fields 1 to 4 are server, username, password
                ' and port, and field 0 is not read. Fewer than five fields raises
                ' IndexOutOfRangeException.
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                ' Each field comes from a separate call to baca_file_koneksi.
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)

                ' The result passes straight through: True only when connect_database1 reports
                ' success.
                If connect_database1(server, username, password, port) Then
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
    ''' Builds 17 fixed columns whose widths are percentages of the current ListView width, so
    ''' widths only track resizes when this is called again.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean

        Dim cl As New ColumnHeader

        ' Clearing first keeps repeated calls from stacking duplicate columns.
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ' The percentages add up to 113 (three at 6, three at 10, ten at 6, one at 5), so the
        ' columns overflow the control and rely on Scrollable for horizontal scrolling.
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
        ListView1.Columns.Add("Status Sales Order", pengaturan(5), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function
    ''' <summary>
    ''' Int floors the result. With a width of 750, persen 6 gives 45, while persen 5 gives 37.5,
    ''' which becomes 37.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function
    Public Function autorisasi_user() As Boolean

        ' The menu item's Tag holds pipe-separated flags. Field 0 equal to "0" disables Button2,
        ' and any other value enables it.
        If Split(Menu_Utama.ButtonItem195.Tag, "|")(0) = "0" Then
            Button2.Enabled = False
        Else

            Button2.Enabled = True
        End If
    End Function
    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim cmd As MySqlCommand
        Dim query_provinsi As String
        Dim query_jumlah_provinsi As String
        Dim data_provinsi As MySqlDataReader
        Dim jumlah_provinsi As Double

        ' The paging window starts at row 0 and spans the shared interval value.
        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ToolStripComboBox1.Text = "Process"
        ToolStripComboBox1.Tag = "0"

        ' Each of these combo boxes must already contain at least one item, otherwise Items(0)
        ' throws.
        ComboBox1.Text = ComboBox1.Items(0).ToString
        ComboBox2.Text = ComboBox2.Items(0).ToString
        ComboBox3.Text = ComboBox3.Items(0).ToString

        ' ADM users see the branch selector, which cek_branc fills. Other users are locked to the
        ' branch code stored in the status label's Tag.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Label3.Visible = True
            ComboBox5.Visible = True
            cek_branc()
        Else
            Label3.Visible = False
            ComboBox5.Visible = False
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If

        ComboBox8.Items.Clear()
        query_jumlah_provinsi = "select count(*) from master_provinsi"
        ' The count runs first, so the shared connection is only opened when there is at least one
        ' province row.
        jumlah_provinsi = execute_commandsql(query_jumlah_provinsi, "count", "")
        If jumlah_provinsi <> 0 Then
            conn.Open()
            query_provinsi = "select *from master_provinsi order by nama_provinsi asc"
            cmd = New MySqlCommand(query_provinsi, conn)
            data_provinsi = cmd.ExecuteReader
            ' A blank entry goes first, so the list starts with an empty choice ahead of the
            ' alphabetical province names.
            ComboBox8.Items.Add("")
            Do While data_provinsi.Read
                ComboBox8.Items.Add(data_provinsi.GetString("nama_provinsi"))
            Loop
            ' The reader is closed before the connection, because the connection cannot be closed
            ' cleanly while a reader is still open on it.
            data_provinsi.Close()
            cmd.Dispose()
            conn.Close()
        Else
            ComboBox8.Items.Clear()

        End If
        ' The Button6 handler is run directly with Nothing for both arguments, so that handler
        ' must not read sender or e.
        Button6_Click(Nothing, Nothing)
        DataGrid_datafield()
        ' The current year is converted implicitly to text for the year box.
        TextBox3.Text = Year(Now)
        autorisasi_user()

        logging("Open form of report sales analysis")
    End Sub

End Class
