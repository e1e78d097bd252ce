' Sets up a Windows form that shows incentive and bonus figures for ASM sales staff, using a
' shared MySQL connection `conn` and helper routines such as execute_commandsql, connect_database1
' and logging. On load, the form resets the paging window and formats both date pickers. It then
' fills the selection combo boxes from several bonus-scheme and sales tables, builds the columns
' of both list views, sets the year box and enables Button2 according to a permission flag. Each
' lookup counts rows first and opens a reader only when the count is nonzero, and it closes the
' connection after each lookup. konek_database separately reads connection settings from a local
' file and connects.
Imports MySql.Data.MySqlClient
Partial Public Class incentive_bonus_asm
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ComboBox13 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker

    ''' <summary>
    ''' limit_awal and limit_akhir bound the current page of rows. Load sets them to 0 and interval,
    ''' so the first page spans rows 0 to 100.
    ''' </summary>
    Private limit_awal, limit_akhir As Integer
    Private interval As Integer = 100
    ''' <summary>
    ''' Returns True only when the settings file exists, baca_file_koneksi does not report it as
    ''' "rusak", and connect_database1 accepts the parsed fields. Every other path returns False.
    ''' </summary>
    Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") Then
            ' The file is read once here and once more for each field below, which makes five
            ' reads in total.
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            End If
            Dim server, password, username, port As String
            ' The file content is split on "|". Fields 1 to 4 are server, user, password and
            ' port, and field 0 is not read. With fewer than five fields, this indexing
            ' throws instead of returning False.
            server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
            username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
            password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
            port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
            If connect_database1(server, username, password, port) Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Clearing each column collection first lets this run again without adding duplicate headers.
    ''' ListView1 gets nine columns with blank headers, and its percentages add up to 10+15+15+6×10
    ''' = 100, so the columns span its width. ListView2 gets fourteen labelled columns totalling
    ''' 10+15+12×10 = 145 percent of ListView1's width, so Scrollable = True is what keeps the
    ''' columns on the right reachable.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        Dim kolom As ColumnHeader = New ColumnHeader

        With ListView1.Columns
            .Clear()
            ListView1.View = View.Details
            ListView1.GridLines = True
            ListView1.Scrollable = True
            ListView1.FullRowSelect = True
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
        End With

        With ListView2.Columns
            .Clear()
            ListView2.View = View.Details
            ListView2.GridLines = True
            ListView2.Scrollable = True
            ListView2.FullRowSelect = True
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
        End With
    End Function

    ''' <summary>
    ''' Int rounds the product down. For example, a width of 735 at 15 percent gives 110.25, which
    ''' becomes 110. Because of this, the truncated widths can add up to a few pixels less than the
    ''' full width.
    ''' </summary>
    Function pengaturan(ByVal persen As Integer) As Integer
        pengaturan = Int(ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' Returns the same value as pengaturan, since both scale ListView1.Width.
    ''' </summary>
    Function pengaturan2(ByVal persen As Integer) As Integer
        pengaturan2 = Int(ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' The Tag of Menu_Utama.ButtonItem105 holds flags separated by "|". A first field of exactly
    ''' "0" disables Button2, and any other value enables it.
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem105.Tag, "|")(0) = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If
    End Function

    ''' <summary>
    ''' The order matters: the paging bounds and pickers are set first, the combo boxes are filled
    ''' from the database, and then the columns, year and permission are applied. Logging comes
    ''' last, so an exception in an earlier step means the form opening is not logged.
    ''' </summary>
    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0 - 0 dari 0"

        DateTimePicker1.Value = Now
        DateTimePicker1.Visible = True
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd/MM/yyyy"

        DateTimePicker2.Value = Now
        DateTimePicker2.Visible = True
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = "dd/MM/yyyy"

        ComboBox7.Items.Clear()
        Dim sql, query As String
        Dim reader As MySqlDataReader
        Dim sqlcommand As MySqlCommand
        sql = "select count(*) from scheme_bonus_asm "
        ' Val turns the count string into a number, so a nonnumeric result counts as zero and the
        ' reader is skipped.
        If Val(execute_commandsql(sql, "count", "")) <> 0 Then
            ' The connection is opened only when it is not already open, because calling Open on
            ' an open MySqlConnection throws.
            If conn.State <> ConnectionState.Open Then conn.Open()
            query = "select distinct(bonus_number) from scheme_bonus_asm "
            sqlcommand = New MySqlCommand(query, conn)
            reader = sqlcommand.ExecuteReader
            Do While reader.Read
                ComboBox7.Items.Add(reader.GetString("bonus_number"))
            Loop
            ' The reader is closed before the connection is reused, because a MySqlConnection
            ' allows only one open reader at a time.
            reader.Close()
            sqlcommand.Dispose()
            conn.Close()
            If ComboBox7.Items.Count <> 0 Then
                ' When schemes exist, the first distinct bonus_number becomes the default choice.
                ComboBox7.Text = ComboBox7.Items.Item(0).ToString
            End If
        Else
            ComboBox7.Items.Clear()
        End If

        ComboBox10.Items.Clear()
        sql = "select count(*) from scheme_bonus_year_asm "
        If Val(execute_commandsql(sql, "count", "")) <> 0 Then
            If conn.State <> ConnectionState.Open Then conn.Open()
            query = "select distinct(bonus_number) from scheme_bonus_year_asm "
            sqlcommand = New MySqlCommand(query, conn)
            reader = sqlcommand.ExecuteReader
            Do While reader.Read
                ComboBox10.Items.Add(reader.GetString("bonus_number"))
            Loop
            reader.Close()
            sqlcommand.Dispose()
            conn.Close()
            If ComboBox10.Items.Count <> 0 Then
                ComboBox10.Text = ComboBox10.Items.Item(0).ToString
            End If
        Else
            ComboBox10.Items.Clear()
        End If

        ' `no` acts as a one-shot flag, so only the first row's asm_name reaches Label2. With the
        ' ORDER BY, that row has the lowest asm_code.
        Dim no As Byte = 1
        ComboBox1.Items.Clear()
        sql = "select count(*) from sales_asm "
        If Val(execute_commandsql(sql, "count", "")) <> 0 Then
            If conn.State <> ConnectionState.Open Then conn.Open()
            query = "select *from sales_asm order by asm_code"
            sqlcommand = New MySqlCommand(query, conn)
            reader = sqlcommand.ExecuteReader
            ' "all" is added before the codes, so when any rows exist, the default set at the end
            ' of this block is always "all". Label2 still shows the name of the first real ASM.
            ComboBox1.Items.Add("all")
            Do While reader.Read
                ComboBox1.Items.Add(reader.GetString("asm_code"))
                If no = 1 Then
                    Label2.Text = reader.GetString("asm_name")
                    no += 1
                End If
            Loop
            reader.Close()
            sqlcommand.Dispose()
            conn.Close()
            If ComboBox1.Items.Count <> 0 Then
                ComboBox1.Text = ComboBox1.Items.Item(0).ToString
            End If
        Else
            ComboBox1.Items.Clear()
        End If

        ComboBox2.Items.Clear()
        sql = "select count(*) from scheme_bonus_tm_target "
        If Val(execute_commandsql(sql, "count", "")) <> 0 Then
            If conn.State <> ConnectionState.Open Then conn.Open()
            ' Every row's bonus_number is added without DISTINCT, so repeated numbers show up as
            ' repeated items. Unlike the other boxes, this one gets no default selection.
            query = "select *from scheme_bonus_tm_target "
            sqlcommand = New MySqlCommand(query, conn)
            reader = sqlcommand.ExecuteReader
            Do While reader.Read
                ComboBox2.Items.Add(reader.GetString("bonus_number"))
            Loop
            reader.Close()
            sqlcommand.Dispose()
            conn.Close()
        Else
            ComboBox2.Items.Clear()
        End If

        ' This line requires ComboBox13 to already hold at least one item. With an empty list,
        ' Items.Item(0) throws ArgumentOutOfRangeException.
        ComboBox13.Text = ComboBox13.Items.Item(0).ToString
        DataGrid_datafield()
        ' Year returns an Integer, which is implicitly converted to its string form for the text
        ' box.
        TextBox4.Text = Year(Now)

        autorisasi_user()

        logging("Open form incentive dan bonus asm")

    End Sub

End Class
