' Builds a Windows form for incentive and bonus data of collectors, backed by a MySQL database
' through a shared connection `conn`. On load it fills the scheme, bonus and collector combo boxes
' from their tables, sets up the column layouts of three list views, presets the year, and picks
' the branch code from the main menu's status label. Each load block first counts rows, then opens
' `conn` if needed, reads, closes the reader and closes `conn` again, so the next block must
' reopen it. Button2 is enabled or disabled from the permission data held in a main-menu item's
' Tag.
Imports MySql.Data.MySqlClient
Imports Microsoft.VisualBasic
Imports System

Partial Public Class incentive_bonus_collector_back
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
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ListView3 As System.Windows.Forms.ListView
    Friend WithEvents ListView4 As System.Windows.Forms.ListView
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

    ''' <summary>
    ''' Start of the row window for the navigation toolbar. Load sets it to 0.
    ''' </summary>
    Dim limit_awal As Integer
    Dim limit_akhir As Integer
    ''' <summary>
    ''' Width of the row window. Load copies it into `limit_akhir`, so the first window spans 0 to
    ''' 100.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Branch code of the current user. Load fills it only for non-"ADM" users. On the "ADM" path
    ''' it keeps its default Nothing in the code shown, and ComboBox2 supplies the branch list
    ''' instead.
    ''' </summary>
    Dim kode_branc As String

    ''' <summary>
    ''' Returns True only when the connection file exists, its content is not the "rusak" marker,
    ''' and `connect_database1` succeeds with the fields read from it. Any other outcome returns
    ''' False.
    ''' </summary>
    Public Function konek_database() As Boolean

        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                ' The file content is split on "|". Fields 1 to 4 hold the server, user, password
                ' and port, and field 0 is not read here. With fewer than five fields, the
                ' index throws.
                Dim namaServer As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                ' Each field calls `baca_file_koneksi` again, so the file is read once per field.
                Dim userName As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                Dim password As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                Dim port As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                Dim cekdatabase As Boolean

                cekdatabase = connect_database1(namaServer, userName, password, port)
                If cekdatabase = True Then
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
    ''' Rebuilds the columns of all three list views from scratch. Clearing first means repeated
    ''' calls do not stack duplicate columns. The function has no Return, so it gives the default
    ''' False, and Load discards it through Call.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        Dim colHead As New ColumnHeader
        ListView2.Columns.Clear()
        ListView2.View = View.Details
        ListView2.GridLines = True
        ListView2.Scrollable = True
        ListView2.FullRowSelect = True
        ' Widths are percentages of ListView4's width via `pengaturan2`, not of ListView2's own
        ' width. The ten columns add up to 105 percent, so a horizontal scrollbar can appear.
        ListView2.Columns.Add("Kode Collector ", pengaturan2(10), HorizontalAlignment.Left)
        ListView2.Columns.Add("Nama Collector ", pengaturan2(15), HorizontalAlignment.Left)
        ListView2.Columns.Add("Incentive ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Other Incentive ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Prestasi", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Semester I ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Semester II ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Bonus Of Year ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.Columns.Add("Total ", pengaturan2(10), HorizontalAlignment.Right)
        ListView2.HeaderStyle = ColumnHeaderStyle.Clickable


        ListView3.Columns.Clear()
        ListView3.View = View.Details
        ListView3.GridLines = True
        ListView3.Scrollable = True
        ListView3.FullRowSelect = True
        ListView3.Columns.Add("Kode Collector ", pengaturan2(10), HorizontalAlignment.Left)
        ListView3.Columns.Add("CA ", pengaturan2(15), HorizontalAlignment.Left)
        ListView3.Columns.Add("CL ", pengaturan2(10), HorizontalAlignment.Right)
        ListView3.Columns.Add("TF ", pengaturan2(10), HorizontalAlignment.Right)
        ListView3.Columns.Add("CC ", pengaturan2(10), HorizontalAlignment.Right)
        ListView3.Columns.Add("Total ", pengaturan2(10), HorizontalAlignment.Right)

        ListView4.Columns.Clear()
        ListView4.View = View.Details
        ListView4.GridLines = True
        ListView4.Scrollable = True
        ListView4.FullRowSelect = True
        ' ListView4 has nine columns with blank headers, sized 10, 15, 15 and then 10 percent six
        ' times, which totals 100 percent.
        ListView4.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Left)
        ListView4.Columns.Add(" ", pengaturan(15), HorizontalAlignment.Left)
        ListView4.Columns.Add(" ", pengaturan(15), HorizontalAlignment.Right)
        ListView4.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView4.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView4.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView4.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView4.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView4.Columns.Add(" ", pengaturan(10), HorizontalAlignment.Right)
        ListView4.HeaderStyle = ColumnHeaderStyle.Clickable

    End Function

    ''' <summary>
    ''' Converts a percentage into pixels of ListView4's width and truncates it. For example, width
    ''' 333 at 10 gives 33.3, which becomes 33. Width 800 at 15 gives 120.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer

        Return CInt(Int(ListView4.Width * persen / 100))

    End Function

    ''' <summary>
    ''' Same formula as `pengaturan`, also based on ListView4. It is used for the ListView2 and
    ''' ListView3 columns, so their sizes follow ListView4.
    ''' </summary>
    Public Function pengaturan2(ByVal persen As Integer) As Integer

        Return CInt(Int(ListView4.Width * persen / 100))

    End Function

    ''' <summary>
    ''' Reads the first "|"-separated field of `ButtonItem160.Tag`. If the Tag has no "|", the whole
    ''' Tag is compared. Only the exact value "0" disables Button2, and any other value enables it.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        Dim data As String

        data = Split(Menu_Utama.ButtonItem160.Tag, "|")(0)
        If data = "0" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If

    End Function

    ''' <summary>
    ''' Order matters here: the combo boxes are filled first, then the columns are built, then the
    ''' branch is resolved, then authorization, then logging. Each reader is closed before the next
    ''' command runs, because the connector allows one open reader per connection.
    ''' </summary>
    Private Sub laporan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        limit_awal = 0
        limit_akhir = interval

        ' Resets the toolbar position label to empty counts before any rows are shown.
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ComboBox5.Items.Clear()

        Dim query As String
        Dim jumlah As Double
        query = "select count(*) from scheme_incentive_collector "
        ' `Val` turns the count text into a number. Text that is not numeric becomes 0, which
        ' skips the block and leaves the combo box empty.
        jumlah = Val(execute_commandsql(query, "count", ""))
        If jumlah <> 0 Then
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If

            Dim reader As MySqlDataReader
            Dim sql As String
            sql = "select distinct(incentive_number) from scheme_incentive_collector "
            Dim perintah = New MySqlCommand(sql, conn)
            reader = perintah.ExecuteReader
            Do While reader.Read
                ComboBox5.Items.Add(reader.GetString("incentive_number"))
            Loop
            reader.Close()
            perintah.Dispose()
            conn.Close()
            ' Safe to index item 0 here, because the count above was non-zero, so the distinct
            ' query returned at least one row.
            ComboBox5.Text = ComboBox5.Items(0).ToString
        Else
            ComboBox5.Items.Clear()
        End If
        '================================================================================================================

        ComboBox6.Items.Clear()

        query = "select count(*) from scheme_incentive_collector_lain"
        jumlah = Val(execute_commandsql(query, "count", ""))
        If jumlah <> 0 Then
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If

            Dim reader As MySqlDataReader
            Dim sql As String
            sql = "select distinct(incentive_number) from scheme_incentive_collector_lain"
            Dim perintah = New MySqlCommand(sql, conn)
            reader = perintah.ExecuteReader
            Do While reader.Read
                ComboBox6.Items.Add(reader.GetString("incentive_number"))
            Loop
            reader.Close()
            perintah.Dispose()
            conn.Close()
            ComboBox6.Text = ComboBox6.Items(0).ToString
        Else
            ComboBox6.Items.Clear()
        End If
        '================================================================================================================

        ComboBox7.Items.Clear()

        query = "select count(*) from scheme_bonus_collector "
        jumlah = Val(execute_commandsql(query, "count", ""))
        If jumlah <> 0 Then
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If

            Dim reader As MySqlDataReader
            Dim sql As String
            sql = "select distinct(bonus_number) from scheme_bonus_collector "
            Dim perintah = New MySqlCommand(sql, conn)
            reader = perintah.ExecuteReader
            Do While reader.Read
                ComboBox7.Items.Add(reader.GetString("bonus_number"))
            Loop
            reader.Close()
            perintah.Dispose()
            conn.Close()
            ComboBox7.Text = ComboBox7.Items(0).ToString
        Else
            ComboBox7.Items.Clear()
        End If
        '=================================================================================================================

        Dim i As Byte
        i = 1

        ComboBox1.Items.Clear()

        ' The collector block counts `operation_collector` rows before listing them. An empty
        ' table leaves ComboBox1 with no items at all, not even "all".
        query = "select count(*) from operation_collector "
        jumlah = Val(execute_commandsql(query, "count", ""))
        If jumlah <> 0 Then
            If conn.State = ConnectionState.Open Then
            Else
                conn.Open()
            End If

            Dim reader As MySqlDataReader
            Dim sql As String
            sql = "select *from operation_collector "
            Dim perintah = New MySqlCommand(sql, conn)
            reader = perintah.ExecuteReader
            ' "all" is added before the rows, so it is always item 0 and becomes the default
            ' selection.
            ComboBox1.Items.Add("all")
            ' The Finally block closes the reader and the connection even if reading a row throws.
            ' The other blocks in Load do not have this protection.
            Try
                Do While reader.Read
                    ' Each entry has the form "code - name". For example, code C01 and name Budi
                    ' give "C01 - Budi".
                    ComboBox1.Items.Add("" & reader.GetString("kode_collector") & " - " & reader.GetString("nama_collector") & "")
                Loop
            Finally
                reader.Close()
                perintah.Dispose()
                conn.Close()
            End Try
            ComboBox1.Text = ComboBox1.Items(0).ToString
        Else
            ComboBox1.Items.Clear()
        End If

        ' ComboBox11 is not filled in Load. Indexing item 0 requires it to already hold at least
        ' one item, otherwise this throws.
        ComboBox11.Text = ComboBox11.Items(0).ToString

        Call DataGrid_datafield()
        ' Presets the year box to the current calendar year, for example 2024 gives "2024".
        TextBox2.Text = Year(Now)

        ' The Tag of status label 5 carries either "ADM" or a branch code. "ADM" users get a
        ' visible branch picker. Other users have their Tag stored directly as `kode_branc`, with
        ' the picker hidden.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Label2.Visible = True
            ComboBox2.Visible = True
            cek_branc()
        Else
            Label2.Visible = False
            ComboBox2.Visible = False
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If

        Call autorisasi_user()
        Call logging("Open form incentive dan bonus collector")
    End Sub

    ''' <summary>
    ''' Fills ComboBox2 with every `nama_cabang` from `master_cabang`, after clearing it so repeated
    ''' calls do not duplicate entries. Unlike the Load blocks, it does not select a default item.
    ''' It opens `conn` only if closed, closes it afterwards, and always returns True as an Object.
    ''' </summary>
    Public Function cek_branc() As Object
        Dim perintah As MySqlCommand
        Dim sql As String
        Dim reader As MySqlDataReader
        Dim i As Integer = 0

        If conn.State = ConnectionState.Open Then
        Else
            conn.Open()
        End If

        sql = "select *from master_cabang"
        perintah = New MySqlCommand(sql, conn)
        ComboBox2.Items.Clear()
        ' The items are cleared before the reader runs. If the query throws, the box stays empty
        ' and `conn` is left open.
        reader = perintah.ExecuteReader
        Do While reader.Read
            ComboBox2.Items.Add(reader.GetString("nama_cabang"))
        Loop
        reader.Close()
        perintah.Dispose()
        conn.Close()
        Return True
    End Function

End Class
