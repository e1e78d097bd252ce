' Builds the list view column layouts for a set of collection and sales reports, connects to MySQL
' from a settings file, and prepares the form's start state. konek_database reads the settings
' text, splits out host, user, password and port, and hands them to connect_database1. Each
' DataGrid_datafield function clears ListView1's columns and adds a new set, sized by pengaturan
' as percentages of the list view's current width. On load, the form resets the paging window,
' picks default combo and toolbar values, applies the default layout, fills in the current year
' and sets Button2 from the user's permission tag.
Imports MySql.Data.MySqlClient

Partial Public Class report_collection_analysis_back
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

    ''' <summary>
    ''' Gives True only when the settings file exists, its text is not the marker "rusak", and
    ''' connect_database1 succeeds with the four values read from it; every other path ends in
    ''' False.
    ''' </summary>
    Public Function konek_database() As Boolean
        Dim server, username, password, port As String
        ' A missing settings file skips all parsing and falls to the final Return False.
        If cek_file_koneksi("vndlnx.dll") = True Then
            ' Text equal to "rusak" marks the settings as unusable, so the method stops here
            ' before any Split that could throw on too few fields.
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' The settings text must hold at least five pipe-separated fields. Field 0 is
                ' skipped, and fields 1 to 4 give host, user, password and port, in that
                ' order. Fewer fields throws IndexOutOfRangeException.
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                ' baca_file_koneksi is called again for each field, so all four values come from
                ' separate reads of the same file.
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                ' The connection result is passed straight through, so callers cannot tell a bad
                ' settings file from a failed connection.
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
    ''' Default layout, applied on load, with eleven columns whose widths add up to 90% of
    ''' ListView1's width, so a strip stays empty on the right. With a width of 800, the 10% columns
    ''' come out at 80 and the 5% ones at 40.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        Dim header1 As New ColumnHeader
        ' Clearing first lets these layout functions replace one another in any order without
        ' stacking headers.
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
        ListView1.Columns.Add("Collector Name", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Bank Number", pengaturan(5), HorizontalAlignment.Left)
        ListView1.Columns.Add("Bank Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Total", pengaturan(15), HorizontalAlignment.Right)
        ListView1.Columns.Add("Status Collection", pengaturan(10), HorizontalAlignment.Left)

        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Outstanding-collection layout with eleven columns whose percentages (5, 5, 5, 10, 10, 5, 15,
    ''' 20, 5, 5, 15) add up to exactly 100%.
    ''' </summary>
    Function DataGrid_datafield_outstanding_collection() As Boolean
        Dim header1 As New ColumnHeader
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
    ''' Operational target layout with seventeen columns: seven identifying columns at 45%, five
    ''' weekly CA columns at 25%, four CA/CL/TF/CC columns at 20%, and Total at 10%, for 100% in
    ''' all.
    ''' </summary>
    Function DataGrid_datafield_operational_collection_target() As Boolean
        Dim header1 As New ColumnHeader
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

        ' The weekly and payment-type amount columns are right-aligned so figures line up like the
        ' Total column.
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
    ''' CA target layout with thirteen columns. The identifying columns take 50%, the weeks take 10,
    ''' 10, 10, 5 and 5, and Total takes 10, which fills the full width.
    ''' </summary>
    Function DataGrid_datafield_ca_collection_target() As Boolean
        Dim header1 As New ColumnHeader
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
    ''' Collection-target layout with nine columns, each 10% or 15%, adding up to 100%.
    ''' </summary>
    Function DataGrid_datafield_collection_target() As Boolean
        Dim header1 As New ColumnHeader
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
    ''' Receivables-balance layout: four columns of 25% each, so each is a quarter of the width, for
    ''' example 200 when ListView1 is 800 wide.
    ''' </summary>
    Function DataGrid_datafield_saldo_piutang() As Boolean
        Dim header1 As New ColumnHeader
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
    ''' Sales-recap layout with ten columns adding up to 100%, the last five right-aligned amount
    ''' columns at 10% each.
    ''' </summary>
    Function DataGrid_datafield_bukti_rekapitulasi_penjualan() As Boolean
        Dim header1 As New ColumnHeader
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
    ''' Turns a percentage into a pixel width from ListView1's width at call time, so columns do not
    ''' follow later resizing unless a layout function runs again. Int floors the Double quotient:
    ''' width 757 at 15% gives 113.55, so the result is 113.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Reads field 0 of the pipe-separated Tag on Menu_Utama.ButtonItem84. Exactly "0" disables
    ''' Button2, and any other value, including a tag with no pipe at all, enables it.
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem84.Tag, "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If
    End Function

    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The paging window starts at row 0 and ends one interval later. With an interval of 50,
        ' the window is 0 to 50.
        limit_awal = 0
        limit_akhir = interval
        ' Shows an empty page counter in the "first - last dari total" form until data is loaded.
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ' The toolbar combo starts on "Process", and its Tag is set to "0" alongside the text.
        ToolStripComboBox1.Text = "Process"
        ToolStripComboBox1.Tag = "0"

        ' Each of the three combos must already hold at least one item, or Items(0) throws
        ' ArgumentOutOfRangeException during load.
        ComboBox1.Text = ComboBox1.Items(0).ToString
        ComboBox2.Text = ComboBox2.Items(0).ToString
        ComboBox3.Text = ComboBox3.Items(0).ToString

        ToolStripLabel4.Text = "0"

        ' The eleven-column default layout is built here, using ListView1's width as it is at load
        ' time.
        DataGrid_datafield()

        ' Year returns an Integer that is converted implicitly to text, so the box gets the
        ' four-digit current year as a string.
        TextBox3.Text = Year(Now)
        ' Button2's enabled state is fixed once at load and is not checked again if the permission
        ' tag changes later.
        autorisasi_user()
        logging("Open form of report closing sales")
    End Sub


End Class
