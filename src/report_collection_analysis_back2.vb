' Form code for a collection report screen: it opens a database connection from a "|"-separated
' settings record, lays out ListView1 in one of several column schemes, and sets controls to their
' starting values when the form loads. Each DataGrid_datafield* method clears ListView1's columns
' and adds its own set, so whichever one ran last decides the layout, and every width comes from
' pengaturan as a share of ListView1's current width. On load the form resets the
' limit_awal/limit_akhir pair and the counter label, picks each combo box's first item, applies
' the default layout, fills the year box, then sets Button2 from the user's flag and writes a log
' entry.
Imports MySql.Data.MySqlClient
Imports DevComponents.DotNetBar
Imports System.Math
Imports DevComponents.Editors.DateTimeAdv
Imports System.Data.SqlClient

Partial Public Class report_collection_analysis_back2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every layout method writes to ListView1, and its Width at the moment a layout method runs
    ''' fixes each column's pixel width, so resizing the list afterwards leaves the columns at their
    ''' old sizes.
    ''' </summary>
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
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox

#Region "global funtion"
    ''' <summary>
    ''' Returns True only when cek_file_koneksi reports True, baca_file_koneksi does not return
    ''' "rusak", and connect_database1 returns True for the four fields; every other path returns
    ''' False. baca_file_koneksi is called once for the check and again for each of the four fields,
    ''' so the record is read five times per call.
    ''' </summary>
    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            End If
            Dim server, username, password, port As String
            ' Fields 1 to 4 of the "|"-separated record go to server, username, password and port, and field
            ' 0 is not used here. A record with fewer than five fields throws
            ' IndexOutOfRangeException before any connection is tried.
            server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
            username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
            password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
            port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
            ' The outcome of connect_database1 is passed straight back, so the caller sees a
            ' failed connection only as False, with no reason attached.
            If connect_database1(server, username, password, port) = True Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Default layout, applied on load. Its eleven percentages add up to 100
    ''' (10+10+5+5+5+5+15+10+10+15+10), so the columns span the list width, less a few pixels lost
    ''' to the rounding down in pengaturan.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        ' membuat listview
        Dim kolom_data As New ColumnHeader
        ' Clearing first lets the layout methods run in any order; without it each call would
        ' append its columns after the previous set.
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("LHI Number", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("SPV Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Coordinator Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Verificator Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collector Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collector Name", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Bank Number", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Bank Date", pengaturan(10), HorizontalAlignment.Left)

        ListView1.Columns.Add("Total", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Status Collection", pengaturan(10), HorizontalAlignment.Left)

        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Eleven columns whose shares add to 100 (5+5+5+10+10+5+15+20+5+5+15); Customer Name gets the
    ''' widest share at 20 percent, and only Total is right-aligned.
    ''' </summary>
    Public Function DataGrid_datafield_outstanding_collection() As Boolean
        ' membuat listview
        Dim kolom_data As New ColumnHeader
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("Month", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Year", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collection Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collection Name", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Due date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Invoice Number", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Code", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Name", pengaturan(20), HorizontalAlignment.Left)
        ListView1.Columns.Add("Address", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Category", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Total", pengaturan(15), HorizontalAlignment.Right)

        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Seventeen columns whose shares add to 100: the five weekly CA columns and the four CA, CL,
    ''' TF and CC columns take 5 percent each, while Collection Name, Invoice Number and Total take
    ''' 10 percent each.
    ''' </summary>
    Public Function DataGrid_datafield_operational_collection_target() As Boolean
        ' membuat listview
        Dim kolom_data As New ColumnHeader
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("Periode", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Month", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Year", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collection Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collection Name", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Due date", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Invoice Number", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Week-1 CA", pengaturan(5), HorizontalAlignment.Right)
        ListView1.Columns.Add("Week-2 CA", pengaturan(5), HorizontalAlignment.Right)
        ListView1.Columns.Add("Week-3 CA", pengaturan(5), HorizontalAlignment.Right)
        ListView1.Columns.Add("Week-4 CA", pengaturan(5), HorizontalAlignment.Right)
        ListView1.Columns.Add("Week-5 CA", pengaturan(5), HorizontalAlignment.Right)
        ListView1.Columns.Add("CA", pengaturan(5), HorizontalAlignment.Right)
        ListView1.Columns.Add("CL", pengaturan(5), HorizontalAlignment.Right)
        ListView1.Columns.Add("TF", pengaturan(5), HorizontalAlignment.Right)
        ListView1.Columns.Add("CC", pengaturan(5), HorizontalAlignment.Right)
        ListView1.Columns.Add("Total", pengaturan(10), HorizontalAlignment.Right)

        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Same leading columns as the operational layout but without the CA, CL, TF and CC split; the
    ''' 20 percent this frees goes to Periode and the first three weekly columns, which rise from 5
    ''' to 10 percent each, keeping the total at 100 over thirteen columns.
    ''' </summary>
    Public Function DataGrid_datafield_ca_collection_target() As Boolean
        ' membuat listview
        Dim kolom_data As New ColumnHeader
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("Periode", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Month", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Year", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collection Code", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collection Name", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Due date", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Invoice Number", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Week-1 CA", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add("Week-2 CA", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add("Week-3 CA", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add("Week-4 CA", pengaturan(5), HorizontalAlignment.Right)
        ListView1.Columns.Add("Week-5 CA", pengaturan(5), HorizontalAlignment.Right)
        ListView1.Columns.Add("Total", pengaturan(10), HorizontalAlignment.Right)

        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Nine columns adding to 100 percent; only Total is right-aligned, so the count columns
    ''' "Jumlah Kwitansi" and "Jumlah Acc" line up on the left.
    ''' </summary>
    Public Function DataGrid_datafield_collection_target() As Boolean
        ' membuat listview
        Dim kolom_data As New ColumnHeader
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("Month", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Year", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collection Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collection Name", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Invoice Number", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Category", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Jumlah Kwitansi", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Jumlah Acc", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Total", pengaturan(10), HorizontalAlignment.Right)

        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Four equal columns at 25 percent each; on a 600-pixel list each is 150 pixels wide.
    ''' </summary>
    Public Function DataGrid_datafield_saldo_piutang() As Boolean
        ' membuat listview
        Dim kolom_data As New ColumnHeader
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("Year", pengaturan(25), HorizontalAlignment.Left)
        ListView1.Columns.Add("Month", pengaturan(25), HorizontalAlignment.Left)
        ListView1.Columns.Add("Jumlah Kwitansi", pengaturan(25), HorizontalAlignment.Left)
        ListView1.Columns.Add("Piutang", pengaturan(25), HorizontalAlignment.Right)

        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Ten columns at 5, 10, 10 and 15 percent followed by six at 10 percent, totalling 100; the
    ''' six amount columns from Gross to Total are right-aligned.
    ''' </summary>
    Public Function DataGrid_datafield_bukti_rekapitulasi_penjualan() As Boolean
        ' membuat listview
        Dim kolom_data As New ColumnHeader
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("Tahun", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Bulan", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Periode", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Interval Step", pengaturan(15), HorizontalAlignment.Left)
        ListView1.Columns.Add("Category", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Gross", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add("Discount", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add("Netto", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add("P P N", pengaturan(10), HorizontalAlignment.Right)
        ListView1.Columns.Add("Total", pengaturan(10), HorizontalAlignment.Right)

        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Turns a percentage into a pixel width of ListView1. The division is floating point and Int
    ''' rounds down, so a 333-pixel list at 5 percent gives 16.65 and then 16. A persen of 0 gives a
    ''' zero-width column, and values above 100 give columns wider than the list.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return CInt(Int(ListView1.Width * persen / 100))
    End Function

    ''' <summary>
    ''' Sets Button2 from the first "|"-separated field of the Tag on Menu_Utama.ButtonItem84:
    ''' exactly "0" disables it, and any other text, such as "1" or "0 " with a trailing space,
    ''' enables it. The Tag is read only when this runs, so a later change to it reaches the button
    ''' only after another call.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        If Split(CStr(Menu_Utama.ButtonItem84.Tag), "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If
    End Function
#End Region

    'form load page
    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load starts the limits at 0 and interval and shows the counter as "0 - 0 dari 0" before
        ' any rows are loaded.
        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0" & " - " & "0" & " " & "dari" & " " & "0"
        ToolStripComboBox1.Text = "Process"
        ' The tool-strip combo box starts with the text "Process" and a Tag of "0", set together
        ' so both agree from the first display.
        ToolStripComboBox1.Tag = "0"
        ' Each of these combo boxes needs at least one item at load time; Items(0) on an empty
        ' list throws ArgumentOutOfRangeException and stops the rest of the load, including the
        ' layout and the authorisation step.
        ComboBox1.Text = ComboBox1.Items(0).ToString
        ComboBox2.Text = ComboBox2.Items(0).ToString
        ComboBox3.Text = ComboBox3.Items(0).ToString
        ToolStripLabel4.Text = "0"
        ' Runs during Load, when ListView1 already has its designed width, so pengaturan works
        ' from a real width rather than zero.
        DataGrid_datafield()
        ' Year(Now) fills the year box with the current four-digit calendar year as text.
        TextBox3.Text = CStr(Year(Now))
        ' Runs after the layout and the defaults, so Button2's enabled state is the last control
        ' change made before the log entry is written.
        autorisasi_user()
        logging("Open form of report closing sales")
    End Sub

End Class
