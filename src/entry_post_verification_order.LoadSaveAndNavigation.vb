' Lists post-verification orders from a MySQL table in pages of `interval` rows and lets the user
' fill in or edit an order's assignment fields. Every listing rebuilds two queries, a row query
' and a count query, and stores them in `commandsql_umum` and `commandsql_umumqount`; the
' first/previous/next/last buttons reuse those strings with different LIMIT offsets. The `button`
' field records the mode: 10 is idle, 2 is set by `proses_Click` to edit the selected row, and
' `simpan_Click` acts only on 1 or 2. Saving validates the fields and dates, settles the collector
' code, writes the row, then clears the fields and reloads the list.
Imports MySql.Data.MySqlClient

Partial Public Class entry_post_verification_order
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox14 As System.Windows.Forms.ComboBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents proses As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox

    Dim item As ListViewItem
    ''' <summary>
    ''' `button` is the mode read by `simpan_Click`: 1 inserts, 2 updates, and any other value (10
    ''' at rest) skips the write and only resets the form.
    ''' </summary>
    Dim button, button_awal As Byte
    Dim cek_valid As Boolean
    ''' <summary>
    ''' Paging window: `limit_awal` is the offset passed to LIMIT, and `limit_akhir` is the end of
    ''' the window used by `next1_Click` to decide when the last page is reached.
    ''' </summary>
    Dim limit_awal, limit_akhir As Integer
    ''' <summary>
    ''' Total row count of the current filter, read by the last and next buttons to clamp the
    ''' window.
    ''' </summary>
    Dim jumlah_record As Integer
    Dim interval As Integer = 100
    ''' <summary>
    ''' The current row query and its count query, without LIMIT, kept so every navigation button
    ''' pages through the same filter.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    ''' <summary>
    ''' Read once when the form is created; "ADM" sees every branch, any other code restricts rows
    ''' to sales order numbers starting with that code and a dash.
    ''' </summary>
    Dim kode_branc As String = Menu_Utama.ToolStripStatusLabel5.Tag

    ''' <summary>
    ''' Maximum number of days the due date may fall after the verification date in `simpan_Click`.
    ''' </summary>
    Dim due_duration As Integer


    Private Sub entry_post_verification_order_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Left = 0
            .Top = 0
            .Height = 660
            .Width = 962
        End With
        ComboBox14.Text = "No order"
        ToolStripComboBox1.Text = "Process"
        ToolStripComboBox1.Tag = "0"
        button = 10
        entry_post_verification_order_text_kosong()
        DataGrid_datafield()

        'determine record display limit
        limit_awal = 0
        limit_akhir = interval

        ' The status filter uses the tag "0" set just above, so the form opens on orders still to
        ' be processed.
        If kode_branc = "ADM" Then
            commandsql_umum = "select * from entry_post_verification_order where status_post_verificator = '" & ToolStripComboBox1.Tag & "' order by no_order asc"
        Else
            commandsql_umum = "select * from entry_post_verification_order where nomor_sales_order like '" & kode_branc & "-%' and  status_post_verificator = '" & ToolStripComboBox1.Tag & "' order by no_order asc"
        End If

        ' The count query runs only if the first page loaded; its "navigasi" call is the step that
        ' follows every page load in this form.
        If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") = "done" Then
            If kode_branc = "ADM" Then
                commandsql_umumqount = "select count(*) from entry_post_verification_order where status_post_verificator = '" & ToolStripComboBox1.Tag & "' order by no_order asc"
            Else
                commandsql_umumqount = "select count(*) from entry_post_verification_order where nomor_sales_order like '" & kode_branc & "-%' and  status_post_verificator = '" & ToolStripComboBox1.Tag & "' order by no_order asc"
            End If
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        End If


        entry_post_verification_order_Active_True()
        autorisasi_user()
        Panel3.Visible = False
        Panel1.Visible = False
        Me.Tag = ""
        logging("Open form of entry post verification order")
    End Sub

    ''' <summary>
    ''' LIMIT offset 0 with `limit_akhir` as row count, which equals `interval` here, so this
    ''' returns the first 100 rows.
    ''' </summary>
    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        'display first record
        limit_awal = 0
        limit_akhir = interval
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub proses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles proses.Click
        ' An empty list disables the button so it cannot be pressed again until something
        ' re-enables it.
        If ListView1.Items.Count = 0 Then
            proses.Enabled = False
            Exit Sub
        End If

        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' The last column holds the row's status text; only rows showing "Process" may be edited.
        If ListView1.SelectedItems(0).SubItems(ListView1.Columns.Count - 1).Text <> "Process" Then
            MsgBox("Sorry, Access denied !!!")
            Exit Sub
        End If

        ' Switches to edit mode so the next save runs the update branch.
        button = 2
        button_awal = 1

        entry_post_verification_order_Active_False()
        entry_post_verification_order_datafield()

        Label4.Text = ListView1.SelectedItems(0).Text

        Dim hasil As String
        hasil = customer_detail(ListView1.SelectedItems(0).SubItems(1).Text)
        ' `customer_detail` is expected to return a pipe-separated string with at least three
        ' parts; parts 1 and 2 are shown after the customer code taken from the second column.
        Label18.Text = ListView1.SelectedItems(0).SubItems(1).Text & " / " & Split(hasil, "|")(1) & " / " & Split(hasil, "|")(2)

        ' The list is locked so the selected row, which the save reads again, cannot change while
        ' editing.
        ListView1.Enabled = False

        ComboBox6.Focus()

    End Sub

    Private Sub refresh1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refresh1.Click
        refreshall()
        autorisasi_user()
    End Sub

    ''' <summary>
    ''' Rebuilds both queries from the status tag and the branch, reloads the first page, and
    ''' returns True, or False if the row query does not report "done", in which case the count is
    ''' not refreshed.
    ''' </summary>
    Public Function refreshall(Optional ByVal kolom As String = "")
        Dim hasil As String
        hasil = ""
        If kode_branc = "ADM" Then
            ' A status tag of 4 means no status filter; any other tag restricts rows to that
            ' `status_post_verificator` value.
            If ToolStripComboBox1.Tag <> 4 Then
                hasil = " where status_post_verificator = '" & ToolStripComboBox1.Tag & "' "
            End If
        Else
            If ToolStripComboBox1.Tag <> 4 Then
                hasil = " where status_post_verificator = '" & ToolStripComboBox1.Tag & "' and nomor_sales_order like '" & kode_branc & "-%' "
            Else
                ' Non-ADM users with the tag at 4 still see only their own branch's orders.
                hasil = " where nomor_sales_order like '" & kode_branc & "-%' "

            End If
        End If

        ' kolom: only the rows whose kolom holds the search text (@cari of execute_commandsql)
        If kolom <> "" Then hasil = If(hasil = "", " where ", hasil & " and ") & kolom & " like @cari "

        ' Every refresh starts again at the first page, because the filter may have changed the
        ' row count.
        limit_awal = 0
        limit_akhir = interval

        connect.conn.Close()

        ' `Clear` removes the columns as well as the rows, so `DataGrid_datafield` must rebuild
        ' the columns before new rows are added.
        ListView1.Clear()
        DataGrid_datafield()

        commandsql_umum = "select * from entry_post_verification_order " & hasil & " order by no_order asc"
        If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") = "done" Then
        Else
            Return (False)
        End If
        autorisasi_user()

        commandsql_umumqount = "select count(*) from entry_post_verification_order " & hasil & " order by no_order asc"
        execute_commandsql(commandsql_umumqount, "navigasi", "")

        Return (True)
    End Function

    ''' <summary>
    ''' Cancel returns to idle mode, empties and re-enables the inputs, unlocks the list and reloads
    ''' it.
    ''' </summary>
    Private Sub batal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles batal.Click
        button = 10
        entry_post_verification_order_text_kosong()
        entry_post_verification_order_Active_True()
        ListView1.Enabled = True
        refreshall()
    End Sub

    Private Sub keluar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles keluar.Click
        Me.Close()
    End Sub

    Private Sub simpan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles simpan.Click
        Dim command, collection_code As String
        Dim due_date, veri_date As Date
        collection_code = ""

        ' Both branches follow the same steps: validate, check the date range, fill in sentinel
        ' dates, settle the collector, then write.
        Select Case button
            Case 1
                ' `pengecekan` reports its result through the `cek_valid` field; a failed check
                ' leaves the form unchanged in its current mode.
                pengecekan()
                If cek_valid = True Then

                    If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
                        ' Checked only when both dates are set. The due date must be at least one
                        ' day and at most `due_duration` days after the verification date; with
                        ' verification on day D and `due_duration` 7, due dates from D+1 to D+7
                        ' pass, and D or D+8 are rejected. The comparison uses the full picker
                        ' values, time of day included.
                        If (DateTimePicker2.Value > DateTimePicker1.Value.AddDays(due_duration) Or DateTimePicker2.Value < DateTimePicker1.Value.AddDays(1)) Then
                            MsgBox("Invalid value for due date ( min 1 days and max " & due_duration & " days from veri date)", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Information")
                            Exit Sub
                        End If
                    End If


                    ' An unchecked picker is stored as the far-future date 9998-12-31, not as a
                    ' null.
                    If DateTimePicker1.Checked = True Then
                        veri_date = DateTimePicker1.Value.Date
                    Else
                        veri_date = Date.Parse("9998-12-31")
                    End If

                    If DateTimePicker2.Checked = True Then
                        due_date = DateTimePicker2.Value.Date
                    Else
                        due_date = Date.Parse("9998-12-31")
                    End If

                    ' `pengecekan_collector` is given the chosen collector and the selected row's
                    ' customer. An empty result, or one equal to the customer code, keeps the
                    ' chosen collector; any other result replaces it and the user is told.
                    collection_code = pengecekan_collector(ComboBox6.Text, ListView1.SelectedItems(0).SubItems(1).Text)
                    If collection_code = "" Or collection_code = ListView1.SelectedItems(0).SubItems(1).Text Then
                        command = "insert into entry_post_verification_order (spv_code,coordinator_code,verificator_code,collector_code,veri_date,due_date,memo_code,note) values ('" & MySqlHelper.EscapeString(ComboBox3.Text) & "','" & MySqlHelper.EscapeString(ComboBox4.Text) & "','" & MySqlHelper.EscapeString(ComboBox5.Text) & "','" & MySqlHelper.EscapeString(ComboBox6.Text) & "','" & toSQLDate(veri_date) & "','" & toSQLDate(due_date) & "','" & MySqlHelper.EscapeString(ComboBox7.Text) & "','" & MySqlHelper.EscapeString(TextBox1.Text) & "')"
                        execute_commandsql(command, "insert", "")
                    Else
                        MsgBox("collector code will be replaced with the existing collector on the same customer (RO)", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Information")
                        command = "insert into entry_post_verification_order (spv_code,coordinator_code,verificator_code,collector_code,veri_date,due_date,memo_code,note) values ('" & MySqlHelper.EscapeString(ComboBox3.Text) & "','" & MySqlHelper.EscapeString(ComboBox4.Text) & "','" & MySqlHelper.EscapeString(ComboBox5.Text) & "','" & MySqlHelper.EscapeString(collection_code) & "','" & toSQLDate(veri_date) & "','" & toSQLDate(due_date) & "','" & MySqlHelper.EscapeString(ComboBox7.Text) & "','" & MySqlHelper.EscapeString(TextBox1.Text) & "')"
                        execute_commandsql(command, "insert", "")
                    End If
                    ' The log records the note text, not the order number.
                    logging("add data entry post verification order [" & TextBox1.Text & "]")
                Else
                    Exit Sub
                End If

            Case 2
                pengecekan()
                If cek_valid = True Then
                    If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
                        If (DateTimePicker2.Value > DateTimePicker1.Value.AddDays(due_duration) Or DateTimePicker2.Value < DateTimePicker1.Value.AddDays(1)) Then
                            MsgBox("Invalid value for due date ( min 1 days and max " & due_duration & " days from veri date)", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Information")
                            Exit Sub
                        End If
                    End If

                    If DateTimePicker1.Checked = True Then
                        veri_date = DateTimePicker1.Value.Date
                    Else
                        veri_date = Date.Parse("9998-12-31")
                    End If

                    If DateTimePicker2.Checked = True Then
                        due_date = DateTimePicker2.Value.Date
                    Else
                        due_date = Date.Parse("9998-12-31")
                    End If

                    ' Same collector rule as the insert branch, using the customer code from the
                    ' still-locked selected row.
                    collection_code = pengecekan_collector(ComboBox6.Text, ListView1.SelectedItems(0).SubItems(1).Text)
                    If collection_code = "" Or collection_code = ListView1.SelectedItems(0).SubItems(1).Text Then
                        ' The update is keyed on the second-to-last column of the selected row,
                        ' the sales order number; every editable field is overwritten.
                        command = "update entry_post_verification_order set spv_code = '" & MySqlHelper.EscapeString(ComboBox3.Text) & "',coordinator_code = '" & MySqlHelper.EscapeString(ComboBox4.Text) & "',verificator_code = '" & MySqlHelper.EscapeString(ComboBox5.Text) & "',collector_code = '" & MySqlHelper.EscapeString(ComboBox6.Text) & "',veri_date = '" & toSQLDate(veri_date) & "',due_date = '" & toSQLDate(due_date) & "',memo_code = '" & MySqlHelper.EscapeString(ComboBox7.Text) & "',note = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' where nomor_sales_order = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).SubItems(ListView1.Columns.Count - 2).Text) & "'"
                        execute_commandsql(command, "update", "")
                    Else
                        MsgBox("collector code will be replaced with the existing collector on the same customer (RO)", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Information")
                        command = "update entry_post_verification_order set spv_code = '" & MySqlHelper.EscapeString(ComboBox3.Text) & "',coordinator_code = '" & MySqlHelper.EscapeString(ComboBox4.Text) & "',verificator_code = '" & MySqlHelper.EscapeString(ComboBox5.Text) & "',collector_code = '" & MySqlHelper.EscapeString(collection_code) & "',veri_date = '" & toSQLDate(veri_date) & "',due_date = '" & toSQLDate(due_date) & "',memo_code = '" & MySqlHelper.EscapeString(ComboBox7.Text) & "',note = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' where nomor_sales_order = '" & MySqlHelper.EscapeString(ListView1.SelectedItems(0).SubItems(ListView1.Columns.Count - 2).Text) & "'"
                        execute_commandsql(command, "update", "")
                    End If
                    logging("edit data entry post verification order [" & TextBox1.Text & "]")
                Else
                    Exit Sub
                End If

        End Select

        ' Runs after any branch that did not exit early, including an idle `button` value,
        ' returning the form to idle mode with a fresh list.
        entry_post_verification_order_text_kosong()
        entry_post_verification_order_Active_True()
        refreshall()
        ListView1.Enabled = True
        button = 10
    End Sub

    ''' <summary>
    ''' Builds a "year-month-day hour:minute:second" string for MySQL by zero-padding each part to
    ''' two digits; the year is used as is. For example, month 3, day 7 at 9:05:00 gives "-03-07
    ''' 09:05:00" after the year. The save code passes `.Date` values, so the time there is always
    ''' 00:00:00.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput)
        Dim Tahun As String = Microsoft.VisualBasic.Year(CDate(dateInput))
        Dim Bulan As String = Microsoft.VisualBasic.Month(CDate(dateInput))
        Dim Tanggal As String = Microsoft.VisualBasic.Day(CDate(dateInput))
        Dim Jam As String = Microsoft.VisualBasic.Hour(CDate(dateInput))
        Dim Menit As String = Microsoft.VisualBasic.Minute(CDate(dateInput))
        Dim Detik As String = Microsoft.VisualBasic.Second(CDate(dateInput))
        If Microsoft.VisualBasic.Len(Jam) = 1 Then
            Jam = "0" + Jam
        ElseIf Microsoft.VisualBasic.Len(Jam) = 0 Then
            Jam = "00"
        End If

        If Microsoft.VisualBasic.Len(Menit) = 1 Then
            Menit = "0" + Menit
        ElseIf Microsoft.VisualBasic.Len(Menit) = 0 Then
            Menit = "00"
        End If

        If Microsoft.VisualBasic.Len(Detik) = 1 Then
            Detik = "0" + Detik
        ElseIf Microsoft.VisualBasic.Len(Detik) = 0 Then
            Detik = "00"
        End If

        If Microsoft.VisualBasic.Len(Tanggal) = 1 Then
            Tanggal = "0" + Tanggal
        ElseIf Microsoft.VisualBasic.Len(Tanggal) = 0 Then
            Tanggal = "00"
        End If
        If Microsoft.VisualBasic.Len(Bulan) = 1 Then
            Bulan = "0" + Bulan
        ElseIf Microsoft.VisualBasic.Len(Bulan) = 0 Then
            Bulan = "00"
        End If
        Dim hasil = Tahun + "-" + Bulan + "-" + Tanggal + " " + Jam + ":" + Menit + ":" + Detik

        Return (hasil)
    End Function

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        ' Puts the window on the last partial page. With 250 rows, 250 Mod 100 = 50, so the offset
        ' is 200. With 300 rows the remainder is 0, the offset would equal the total, and it is
        ' moved back to 200. With 100 rows or fewer it starts at 0.
        If jumlah_record - interval > 0 Then
            limit_awal = jumlah_record - (jumlah_record Mod interval)
            If limit_awal = jumlah_record Then
                limit_awal = jumlah_record - interval
            End If
        Else
            limit_awal = 0

        End If
        ' The LIMIT row count here is the total, not `interval`; because the offset already points
        ' at the last page, the query still returns only the remaining rows.
        limit_akhir = jumlah_record
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        ' Steps back one page and clamps at 0, so pressing Previous on the first page reloads the
        ' first page.
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        ' With 250 rows and the window ending at 100, the end moves to 200 and the offset to 100.
        ' Next time, 300 exceeds 250, so the end clamps to 250 and the offset advances to 200
        ' because 200 is below 250. After that the offset stays at 200.
        If limit_akhir + interval <= jumlah_record Then
            'will be executed if the last row is not yet reached
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            If limit_awal + interval < jumlah_record Then
                limit_awal = limit_awal + interval
            End If
        End If
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub


End Class
