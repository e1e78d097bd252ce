' Raises a branch's stored kuitansi counter up to the highest no_urut_kwitansi already used in
' billing_detail for that branch. On load, ADM users get a list of branch names read from
' master_cabang; choosing one resolves it to a code held in kode_branc, which the OK handler needs
' before it does anything. The OK handler reads the largest non-zero no_urut_kwitansi among orders
' prefixed with that code, reads the branch's current kuitansi, and updates kuitansi only when it
' is lower. Every handler shares the module-level conn, opening and closing it around its own
' work.
Imports MySql.Data.MySqlClient

Public Class reindex_kwitansi
    Dim kode_branc As String = ""
    Public hasil_interval As String = ""

    ''' <summary>
    ''' Returns true only when the connection file exists, its content isn't "rusak", and
    ''' connect_database1 succeeds using fields 1 to 4 as host, user, password and port; field 0 is
    ''' not used.
    ''' </summary>
    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then

            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                Dim host, user, paswd, port As String
                ' Fields are split on "|"; content with fewer than five fields throws an index
                ' error here rather than returning false.
                host = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                user = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                paswd = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                If connect_database1(host, user, paswd, port) = True Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            Return False

        End If
    End Function

    Private Sub reindex_kwitansi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only a tag of "ADM" shows the branch picker; for anyone else kode_branc stays empty, so
        ' OK does nothing but close the connection.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Label2.Visible = True
            ComboBox1.Visible = True

            Dim no_trans_old As Integer = 0
            ' This assumes conn is closed on entry, since Open on an already open connection
            ' throws.
            conn.Open()
            Dim sql As String = "select *from master_cabang"
            Dim command As MySqlCommand = New MySqlCommand(sql, conn)
            Dim reader As MySqlDataReader
            ComboBox1.Items.Clear()
            reader = command.ExecuteReader
            While reader.Read
                ComboBox1.Items.Add(reader.GetString("nama_cabang"))
            End While
            reader.Close()
            command.Dispose()
            conn.Close()

            ' The list was just refilled with no selection, so this clears any branch code left
            ' over.
            If ComboBox1.Text = "" Then
                kode_branc = ""
            End If


        Else
            Label2.Visible = False
            ComboBox1.Visible = False
        End If
        logging("Open form reindex kwitansi")
    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        Dim nilai_now As Integer = 0
        Dim nilai_hasil As Integer = 0

        ' Opens only if needed, whereas the load and selection handlers open unconditionally.
        If conn.State = ConnectionState.Open Then
        Else
            conn.Open()
        End If
        If kode_branc = "" Then
        Else
            Dim wait_screen As New Class_splash
            wait_screen.ShowWaitScreen("Please Wait ")
            ' The pattern "code-%" matches orders starting with the branch code and a hyphen.
            ' Descending order with limit 1 yields the highest value, rows with 0 are excluded,
            ' and if nothing matches nilai_hasil stays 0.
            Dim sql As String = "select *from billing_detail where nomor_sales_order like @pola_order and no_urut_kwitansi <> 0 order by no_urut_kwitansi desc limit 1"
            Dim command As MySqlCommand = New MySqlCommand(sql, conn)
            command.Parameters.AddWithValue("@pola_order", kode_branc & "-%")
            Dim reader As MySqlDataReader
            reader = command.ExecuteReader
            While reader.Read
                ' The text from GetString is converted to Integer implicitly, so non-numeric text
                ' would throw.
                nilai_hasil = reader.GetString("no_urut_kwitansi")
            End While
            reader.Close()
            command.Dispose()


            sql = "select *from master_cabang where kode_cabang = @kode_cabang"
            command = New MySqlCommand(sql, conn)
            command.Parameters.AddWithValue("@kode_cabang", kode_branc)
            reader = command.ExecuteReader
            While reader.Read
                nilai_now = reader.GetString("kuitansi")
            End While
            reader.Close()
            command.Dispose()

            ' The counter is raised but never lowered. With kuitansi 120 and a highest used value
            ' of 125, the update sets 125; with 130 and 125, or with equal values, nothing
            ' changes.
            If nilai_now < nilai_hasil Then
                sql = "update master_cabang set kuitansi = " & nilai_hasil & " where kode_cabang = @kode_cabang"
                command = New MySqlCommand(sql, conn)
                command.Parameters.AddWithValue("@kode_cabang", kode_branc)
                ' ExecuteReader runs the update; the reader is closed at once because no rows come
                ' back.
                reader = command.ExecuteReader
                reader.Close()
                command.Dispose()
            End If
            wait_screen.CloseWaitScreen()
            wait_screen = Nothing

            ' Both values are logged even when no update happened, so the log shows the stored
            ' value next to the index result.
            logging("process reindex kwitansi ( " & kode_branc & "), no kwitansi di database: " & nilai_now & " , no kwitansi hasil index: " & nilai_hasil)
            MsgBox("Re-index Success", MsgBoxStyle.Information, "Konfirmasi Data")
        End If
        conn.Close()


    End Sub

    ''' <summary>
    ''' Resolves the chosen nama_cabang to its kode_cabang. If several rows share the name, the last
    ''' one read wins; if none match, kode_branc keeps its previous value.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text = "" Then
            kode_branc = ""
        Else
            conn.Open()

            Dim sql As String = "select *from master_cabang where nama_cabang = @nama_cabang"
            Dim command As MySqlCommand = New MySqlCommand(sql, conn)
            command.Parameters.AddWithValue("@nama_cabang", ComboBox1.Text)
            Dim reader As MySqlDataReader
            reader = command.ExecuteReader
            While reader.Read
                kode_branc = reader.GetString("kode_cabang")
            End While
            reader.Close()
            command.Dispose()

            conn.Close()

        End If
    End Sub
End Class
