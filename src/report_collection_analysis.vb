' Connects to a MySQL server using settings read from a connection file, and lays out ListView1's
' columns for several collection and sales reports. konek_database checks the file with
' cek_file_koneksi, reads it with baca_file_koneksi, and passes the split fields to
' connect_database1. Each DataGrid_datafield_* method clears ListView1's columns and rebuilds them
' in Details view. It sizes every column through pengaturan as a percentage of ListView1's width
' at that moment. Each layout's percentages add up to exactly 100, so the columns together span
' the control's width, less rounding.
Imports MySql.Data.MySqlClient
Imports Microsoft.Win32

Partial Public Class report_collection_analysis
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class attach to these controls' events. Assigning a
    ''' different instance to one of these fields moves those handlers to the new control.
    ''' </summary>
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
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Returns False in three cases: the file check fails, the file content is the "rusak" marker,
    ''' or connect_database1 reports failure. Otherwise it returns True. There is no exception
    ''' handling, so errors from the helpers or from Split indexing propagate to the caller.
    ''' </summary>
    Public Function konek_database() As Boolean
        If (cek_file_koneksi("vndlnx.dll")) Then
            Dim password As String
            Dim port As String
            Dim server As String
            Dim username As String
            ' The whole returned content is compared with "rusak", so only an exact match is
            ' treated as a damaged file.
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' Fields are separated by "|". Index 0 is skipped, and indexes 1 to 4 hold server,
                ' username, password and port. Content with fewer than five fields throws
                ' IndexOutOfRangeException here instead of returning False.
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                ' baca_file_koneksi is called again for each field rather than once with the
                ' result reused. Each field therefore comes from a separate read.
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                ' connect_database1's Boolean result is passed straight through as this function's
                ' result.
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
    ''' Builds the eleven-column layout. Widths in percent are 10+10+5+5+5+5+15+10+10+15+10 = 100.
    ''' The function has no Return statement, so like the other layout functions it always yields
    ''' False.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        Dim objitemLHI As New ColumnHeader
        ' Columns.Clear removes only the headers. Rows already in ListView1.Items stay, so any
        ' caller switching layouts must clear or refill the items itself.
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ' Widths are fixed in pixels when the columns are added. For an 800-pixel-wide list,
        ' pengaturan(10) gives 80. Resizing the control later does not rescale the columns.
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
        ' A Clickable header style makes ListView raise ColumnClick when a header is clicked.
        ' Whether the rows get sorted depends on a handler for that event.
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
    End Function

    ''' <summary>
    ''' Outstanding-collection layout of eleven columns: 5+5+5+10+10+5+15+20+5+5+15 = 100 percent.
    ''' Unlike the first layout, its Total column is right-aligned.
    ''' </summary>
    Public Function DataGrid_datafield_outstanding_collection() As Boolean
        Dim objitemLHI As New ColumnHeader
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
    ''' Seventeen columns. Three period columns at 5 each, collection code 5, name 10, due date 5
    ''' and invoice 10 make 45. The five weekly CA columns add 25, the CA, CL, TF and CC columns add
    ''' 20, and Total adds 10, for 100 percent. With so many narrow columns, a 600-pixel list gives
    ''' each 5-percent column only 30 pixels.
    ''' </summary>
    Public Function DataGrid_datafield_operational_collection_target() As Boolean
        Dim objitemLHI As New ColumnHeader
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
    ''' Thirteen columns: 10+5+5+5+10+5+10 for the identifying fields. Weeks 1 to 3 take 10 each and
    ''' weeks 4 and 5 take 5 each, and Total takes 10, for 100 percent.
    ''' </summary>
    Public Function DataGrid_datafield_ca_collection_target() As Boolean
        Dim objitemLHI As New ColumnHeader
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

    'Laporan Actual collection 

    Public Function DataGrid_datafield_collection_target() As Boolean
        ' Nine columns summing to 10+10+10+15+15+10+10+10+10 = 100 percent. Only Total is
        ' right-aligned; the two count columns stay left-aligned.
        Dim objitemLHI As New ColumnHeader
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
    ''' Four equal columns at 25 percent each. On a 643-pixel list each gets Int(160.75) = 160
    ''' pixels, leaving 3 pixels unused.
    ''' </summary>
    Public Function DataGrid_datafield_saldo_piutang() As Boolean
        Dim objitemLHI As New ColumnHeader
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
    ''' Ten columns: 5+10+10+15+10 for the descriptive fields, then five amount columns at 10 each.
    ''' The amount columns are right-aligned so that figures line up.
    ''' </summary>
    Public Function DataGrid_datafield_bukti_rekapitulasi_penjualan() As Boolean
        Dim objitemLHI As New ColumnHeader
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
    ''' The "/" operator produces a Double, and Int then rounds it down, so every width is truncated
    ''' rather than rounded. For example, width 643 at 15 percent gives 9645/100 = 96.45, which
    ''' becomes 96. A zero width yields zero-width columns. A negative or oversized persen is not
    ''' checked.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int((ListView1.Width * persen) / 100)
    End Function

End Class
