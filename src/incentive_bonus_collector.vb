' Sets up the incentive and bonus collector form: on load it fills the scheme, bonus and collector
' pickers from MySQL tables, builds the column layouts of three list views, and applies the user's
' rights and branch. Each picker is filled only after a count query returns nonzero, using the
' shared connection conn, which is opened if needed and closed after each reader so the next block
' reopens it. Column widths in all three lists are percentages of ListView4's width, computed by
' pengaturan and pengaturan2. Users whose status tag is ADM get a branch picker filled by
' cek_branc; any other user takes the branch code straight from that tag.
Imports MySql.Data.MySqlClient
Partial Public Class incentive_bonus_collector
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
    ''' Bounds of the row window behind the "start - end dari total" label; the load handler resets
    ''' them to 0 and interval.
    ''' </summary>
    Dim limit_awal, limit_akhir As Integer
    ''' <summary>
    ''' Window size in rows, used as the first upper bound on load.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Branch code; assigned from the status label tag only for users who are not ADM.
    ''' </summary>
    Dim kode_branc As String
    Public Function konek_database() As Boolean
        'koneksi ke dalam database
        Dim server, username, password, port, db As String

        ' Returns False when the connection file is missing or reads as "rusak", and otherwise
        ' returns whatever connect_database1 reports. The file is read five times in all: once for
        ' the check and once per field.
        If connect.cek_file_koneksi("vndlnx.dll") = True Then
            'jika string tidak sama dengan rusak
            If Not (connect.baca_file_koneksi("vndlnx.dll") = "rusak") Then
                ' The connection file is read and split on "|" once per field. Fields 1 to 4 give
                ' server, user, password and port, and field 0 is skipped. A file with fewer than
                ' five fields throws IndexOutOfRangeException here instead of returning False.
                server = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(connect.baca_file_koneksi("vndlnx.dll"), "|")(4)

                If connect.connect_database1(server, username, password, port) = True Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If
        'selesai koneksi ke dalam database
    End Function
    ''' <summary>
    ''' Rebuilds the columns of ListView2, ListView3 and ListView4 from scratch, so calling it again
    ''' does not stack duplicate headers.
    ''' </summary>
    Public Function DataGrid_datafield() As Boolean
        'pembuatan datafield untuk listview agar auto generatenya terisi mysql table filednya
        Dim ColHead As New ColumnHeader

        ListView2.Columns.Clear()
        ListView2.View = View.Details
        ListView2.GridLines = True
        ListView2.Scrollable = True
        ListView2.FullRowSelect = True

        ' With ListView4 600 px wide, a 10% column is 60 px and a 15% column is 90 px. The ten
        ' ListView2 columns add up to 105% of ListView4's width, so the list scrolls sideways
        ' unless it is wider than ListView4.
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

        '-------------------------------
        ListView3.Columns.Clear()

        ListView3.View = View.Details
        ListView3.GridLines = True
        ListView3.Scrollable = True
        ListView3.FullRowSelect = True

        ' These six columns take 65% of ListView4's width in total.
        ListView3.Columns.Add("Kode Collector ", pengaturan2(10), HorizontalAlignment.Left)
        ListView3.Columns.Add("CA ", pengaturan2(15), HorizontalAlignment.Left)
        ListView3.Columns.Add("CL ", pengaturan2(10), HorizontalAlignment.Right)
        ListView3.Columns.Add("TF ", pengaturan2(10), HorizontalAlignment.Right)
        ListView3.Columns.Add("CC ", pengaturan2(10), HorizontalAlignment.Right)
        ListView3.Columns.Add("Total ", pengaturan2(10), HorizontalAlignment.Right)

        '-----------------------------

        ListView4.Columns.Clear()

        ListView4.View = View.Details
        ListView4.GridLines = True
        ListView4.Scrollable = True
        ListView4.FullRowSelect = True

        ' Nine columns with blank headers, 10+15+15 plus six times 10, filling exactly 100% of
        ' ListView4's own width before rounding.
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
    ''' Int floors each width separately. With a width of 803 and persen 15, 803*15/100 = 120.45
    ''' gives 120, so a row of columns can fall a few pixels short of the full width.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView4.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Same formula as pengaturan, also based on ListView4's width, so resizing ListView4 changes
    ''' the columns of all three lists.
    ''' </summary>
    Public Function pengaturan2(ByVal persen As Integer) As Integer
        Return Int(ListView4.Width * persen / 100)
    End Function
    ''' <summary>
    ''' Reads only the first "|" field of Menu_Utama.ButtonItem160.Tag. Exactly "0" disables the
    ''' save button, and any other value enables it.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        'autorisasi user
        If Split(Menu_Utama.ButtonItem160.Tag, "|")(0) = "0" Then
            'nonaktifkan hak para user untuk menambah data
            Button2.Enabled = False ' save
        Else
            'aktifkan hak para user untuk ,menambah data baru
            Button2.Enabled = True 'save
        End If
        'selesai autorisasi user
    End Function
    ''' <summary>
    ''' Runs in this order: reset the window label, fill the four pickers, build the list layouts,
    ''' set the year, resolve the branch, apply rights, then log.
    ''' </summary>
    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        limit_awal = 0
        limit_akhir = interval
        ' Shows an empty window until data is loaded.
        ToolStripLabel1.Text = "0 - " & 0 & " dari " & 0

        ComboBox5.Items.Clear()
        Dim jumlah_data_incentive As Double
        Dim perintah_sql, sql As String
        Dim perintah_combo As MySql.Data.MySqlClient.MySqlCommand
        Dim data_combo As MySql.Data.MySqlClient.MySqlDataReader

        'cek apakah ada data di mysql table
        jumlah_data_incentive = Val(execute_commandsql("select count(*) from scheme_incentive_collector ", "count", ""))
        ' Val turns non-numeric count text into 0, so the block is skipped and the picker stays
        ' empty.
        If Not jumlah_data_incentive = 0 Then
            'jika ada data dalam table
            If Not conn.State = ConnectionState.Open Then conn.Open()
            ' Several rows sharing one scheme number show up once in the picker.
            sql = "select distinct(incentive_number) from scheme_incentive_collector " 'menampilkan datafiled kolom tertentu
            perintah_combo = New MySqlCommand(sql, conn)
            data_combo = perintah_combo.ExecuteReader
            While data_combo.Read
                ComboBox5.Items.Add(data_combo.GetString("incentive_number"))
            End While
            data_combo.Close()
            perintah_combo.Dispose()
            conn.Close()
            ' Safe to index here because a nonzero count means the distinct query returned at
            ' least one row; the first number becomes the default selection.
            ComboBox5.Text = ComboBox5.Items(0).ToString
        Else
            'kosongkan items di combo box jika tidak ada data di table
            ComboBox5.Items.Clear()
        End If


        ComboBox6.Items.Clear()
        'cek apakah ada data di mysql table
        jumlah_data_incentive = Val(execute_commandsql("select count(*) from scheme_incentive_collector_lain", "count", ""))
        If Not jumlah_data_incentive = 0 Then
            'jika ada data dalam table
            If Not conn.State = ConnectionState.Open Then conn.Open()
            sql = "select distinct(incentive_number) from scheme_incentive_collector_lain" 'menampilkan datafiled kolom tertentu
            perintah_combo = New MySqlCommand(sql, conn)
            data_combo = perintah_combo.ExecuteReader
            While data_combo.Read
                ComboBox6.Items.Add(data_combo.GetString("incentive_number"))
            End While
            data_combo.Close()
            perintah_combo.Dispose()
            conn.Close()
            ComboBox6.Text = ComboBox6.Items(0).ToString
        Else
            'kosongkan items di combo box jika tidak ada data di table
            ComboBox6.Items.Clear()
        End If


        ComboBox7.Items.Clear()
        'cek apakah ada data di mysql table
        jumlah_data_incentive = Val(execute_commandsql("select count(*) from scheme_bonus_collector ", "count", ""))
        ' Same pattern as the two incentive pickers, but for bonus_number from
        ' scheme_bonus_collector.
        If Not jumlah_data_incentive = 0 Then
            'jika ada data dalam table
            If Not conn.State = ConnectionState.Open Then conn.Open()
            sql = "select distinct(bonus_number) from scheme_bonus_collector " 'menampilkan datafiled kolom tertentu
            perintah_combo = New MySqlCommand(sql, conn)
            data_combo = perintah_combo.ExecuteReader
            While data_combo.Read
                ComboBox7.Items.Add(data_combo.GetString("bonus_number"))
            End While
            data_combo.Close()
            perintah_combo.Dispose()
            conn.Close()
            ComboBox7.Text = ComboBox7.Items(0).ToString
        Else
            'kosongkan items di combo box jika tidak ada data di table
            ComboBox7.Items.Clear()
        End If

        Dim i As Byte
        i = 1
        ComboBox1.Items.Clear()
        'cek apakah ada data di mysql table
        jumlah_data_incentive = Val(execute_commandsql("select count(*) from operation_collector ", "count", ""))
        ' If operation_collector is empty, ComboBox1 gets no "all" entry either.
        If Not jumlah_data_incentive = 0 Then
            'jika ada data dalam table
            If Not conn.State = ConnectionState.Open Then conn.Open()
            sql = "select *from operation_collector " 'menampilkan datafiled kolom tertentu
            perintah_combo = New MySqlCommand(sql, conn)
            data_combo = perintah_combo.ExecuteReader
            ' "all" is added before the reader loop so it is always item 0 and the default. Each
            ' collector then appears as "kode_collector - nama_collector", e.g. "C01 - Budi".
            ComboBox1.Items.Add("all")
            While data_combo.Read
                ComboBox1.Items.Add(data_combo.GetString("kode_collector") & " - " & data_combo.GetString("nama_collector"))
            End While
            data_combo.Close()
            perintah_combo.Dispose()
            conn.Close()
            ComboBox1.Text = ComboBox1.Items(0).ToString
        Else
            'kosongkan items di combo box jika tidak ada data di table
            ComboBox1.Items.Clear()
        End If

        ' ComboBox11 is not filled in this handler, so it must already hold items from the
        ' designer; an empty list throws ArgumentOutOfRangeException here.
        ComboBox11.Text = ComboBox11.Items(0).ToString

        ' The layout is built once, using ListView4.Width as it is at load time; resizing the form
        ' later does not recompute the column widths.
        DataGrid_datafield()
        ' Year(Now) is an Integer and is converted implicitly to text, e.g. 2024 becomes "2024".
        TextBox2.Text = Year(Now)
        ' The tag works both as a role marker and as a branch code. For ADM the branch picker is
        ' shown and filled, and kode_branc stays unset by this handler.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Label2.Visible = True
            ComboBox2.Visible = True
            cek_branc()
        Else
            Label2.Visible = False
            ComboBox2.Visible = False
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If

        autorisasi_user()


        ' Logged only after every earlier step succeeds; an exception during load skips the log
        ' entry.
        logging("Open form incentive dan bonus collector")
    End Sub

    ''' <summary>
    ''' Clears and refills ComboBox2 with branch names only (no codes) and selects none. It always
    ''' returns True, and errors from opening the connection or reading the rows propagate to the
    ''' caller.
    ''' </summary>
    Public Function cek_branc()
        Dim perintah_sql As String
        Dim hitung As Integer
        hitung = 0

        ' Opens the shared conn only if it is not already open, yet closes it at the end in either
        ' case, so a caller that had it open loses it.
        If Not conn.State = ConnectionState.Open Then conn.Open()
        perintah_sql = "select *from master_cabang"
        Dim perintah_combobox As New MySql.Data.MySqlClient.MySqlCommand(perintah_sql, conn)
        ComboBox2.Items.Clear()
        Dim data_combobox As MySql.Data.MySqlClient.MySqlDataReader
        data_combobox = perintah_combobox.ExecuteReader
        While data_combobox.Read
            ComboBox2.Items.Add(data_combobox.GetString("nama_cabang"))
        End While

        data_combobox.Close()
        perintah_combobox.Dispose()
        conn.Close()

        Return True
    End Function


End Class
