' Backs a form that lists sales-order post-verification records in ListView1 and edits the
' supervisor, coordinator, verificator and collector codes, verification and due dates, memo and
' note of one record. DataGrid_datafield builds the twelve columns, and execute_commandsql fills
' them, counts records, updates the pager or runs a statement, depending on its query kind.
' entry_post_verification_order_Active_False and entry_post_verification_order_datafield both read
' the first selected ListView1 row, so a row must be selected before either runs. State is shared
' through module-level values such as conn, connect.conn, due_duration, cek_valid, jumlah_record,
' limit_awal and limit_akhir.
Imports MySql.Data.MySqlClient
Partial Public Class entry_post_verification_order
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Memo code editor; its description goes to Label16 when a row is loaded.
    ''' </summary>
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    ''' <summary>
    ''' Collector code editor; Label11 shows the second pipe field of collector_detail2 for this
    ''' code.
    ''' </summary>
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Due date editor; an unchecked picker stands for the "00/00/0000" placeholder in the list.
    ''' </summary>
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' Verification date editor, handled the same way as DateTimePicker2.
    ''' </summary>
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton

#Region "Function"
    ''' <summary>
    ''' Returns True only when the connection file exists, does not read back as "rusak" and
    ''' connect_database1 accepts its four fields; the file is read again for each field it splits.
    ''' </summary>
    Function konek_database() As Boolean
        If (cek_file_koneksi("vndlnx.dll")) Then
            Dim password, port, server, username As String
            If (baca_file_koneksi("vndlnx.dll") = "rusak") Then
                konek_database = False
            Else
                ' The connection file holds pipe-separated fields: server at 1, user at 2,
                ' password at 3 and port at 4. The text "rusak" means the file could not be
                ' used.
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                If connect_database1(server, username, password, port) = True Then
                    konek_database = True
                Else
                    konek_database = False
                End If
            End If
        Else
            konek_database = False
        End If
    End Function
    ''' <summary>
    ''' Sets the proses and cetak buttons from the first and second pipe fields of
    ''' Menu_Utama.ButtonItem26.Tag, where "0" disables a button and any other value enables it; a
    ''' Tag of "1|0" enables proses and disables cetak.
    ''' </summary>
    Function autorisasi_user() As Boolean
        If Split(Menu_Utama.ButtonItem26.Tag, "|")(0) = "0" Then
            Me.proses.Enabled = False
        Else
            Me.proses.Enabled = True
        End If
        If Split(Menu_Utama.ButtonItem26.Tag, "|")(1) = "0" Then
            Me.cetak.Enabled = False
        Else
            Me.cetak.Enabled = True
        End If
        Return True
    End Function
    ''' <summary>
    ''' Puts the form back in browse mode. It does not re-enable proses, cetak or the pager buttons
    ''' that entry_post_verification_order_Active_False turned off; autorisasi_user and the
    ''' "navigasi" query set those.
    ''' </summary>
    Function entry_post_verification_order_Active_True() As Boolean
        batal.Enabled = False
        simpan.Enabled = False
        Cari.Enabled = True
        refresh1.Enabled = True
        ToolStrip3.Enabled = True
        Panel1.Visible = False
        ButtonX1.Enabled = True
        keluar.Enabled = True
        TextBox33.Enabled = True
    End Function
    Function entry_post_verification_order_Active_False() As Boolean
        ' connect.conn is opened only when not already open, and it is closed at the end of this
        ' method either way.
        If connect.conn.State = ConnectionState.Open Then
        Else
            connect.conn.Open()
        End If
        Dim command2 As MySqlCommand
        Dim sql2 As String
        Dim dr7 As MySqlDataReader
        sql2 = "select *from master_cabang where kode_cabang = @kode_cabang"
        command2 = New MySqlCommand(sql2, connect.conn)
        ' Column Count - 2 is the hidden "nomor sales order" column, and the branch code is its
        ' text before the first "-"; a value like "ABC-0012" looks up branch "ABC". This throws
        ' when no row is selected.
        command2.Parameters.AddWithValue("@kode_cabang", Split(ListView1.SelectedItems(0).SubItems(ListView1.Columns.Count - 2).Text, "-")(0))
        dr7 = command2.ExecuteReader
        ' When several branch rows match, the last one sets due_duration. When none match,
        ' due_duration keeps its earlier value.
        While dr7.Read
            ' A stored duration that is empty or "0" falls back to 45.
            If dr7.GetString("durasi_duedate") = "" Or dr7.GetString("durasi_duedate") = "0" Then

                due_duration = 45
            Else
                due_duration = dr7.GetString("durasi_duedate")
            End If

        End While
        dr7.Close()
        command2.Dispose()
        connect.conn.Close()
        DateTimePicker1.Visible = True
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd/MM/yyyy"
        ' Both dates start unchecked, so the edit panel opens with no date set until the row's
        ' values are loaded or the user picks one.
        DateTimePicker1.Checked = False
        DateTimePicker2.Visible = True
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = "dd/MM/yyyy"
        DateTimePicker2.Checked = False
        ' Edit mode turns off searching, printing, paging and leaving, and shows Panel1, so only
        ' batal and simpan can end the edit.
        proses.Enabled = False
        batal.Enabled = True
        simpan.Enabled = True
        Cari.Enabled = False
        cetak.Enabled = False
        refresh1.Enabled = False
        first1.Enabled = False
        previous1.Enabled = False
        next1.Enabled = False
        last1.Enabled = False
        ToolStrip3.Enabled = False
        Panel1.Visible = True
        ButtonX1.Enabled = False
        keluar.Enabled = False
        TextBox33.Enabled = False
    End Function
    ''' <summary>
    ''' Clears every editor for a new entry. The default due date is 30 days after today and does
    ''' not use due_duration.
    ''' </summary>
    Function entry_post_verification_order_text_kosong() As Boolean
        ComboBox3.Text = ""
        ComboBox4.Text = ""
        ComboBox5.Text = ""
        ComboBox6.Text = ""
        ComboBox7.Text = ""
        TextBox1.Text = ""
        DateTimePicker1.Value = DateValue(Now)
        DateTimePicker2.Value = DateValue(Now).AddDays(30)
    End Function
    ''' <summary>
    ''' Copies the selected row into the editors by fixed column index, so the indices must follow
    ''' the column order built in DataGrid_datafield and filled in execute_commandsql.
    ''' </summary>
    Function entry_post_verification_order_datafield() As Boolean
        If ListView1.SelectedItems(0).SubItems(2).Text <> "" Then
            ComboBox3.Text = ListView1.SelectedItems(0).SubItems(2).Text
            ' Each empty code clears both its combo box and its label. Otherwise the label shows
            ' field 1 of the pipe-separated text returned by the matching detail function.
            Label2.Text = Split(spv_detail(ComboBox3.Text), "|")(1)
        Else
            ComboBox3.Text = ""
            Label2.Text = ""
        End If
        If ListView1.SelectedItems(0).SubItems(3).Text <> "" Then
            ComboBox4.Text = ListView1.SelectedItems(0).SubItems(3).Text
            Label9.Text = Split(coordinator_detail2(ComboBox4.Text), "|")(1)
        Else
            ComboBox4.Text = ""
            Label9.Text = ""
        End If
        If ListView1.SelectedItems(0).SubItems(4).Text <> "" Then
            ComboBox5.Text = ListView1.SelectedItems(0).SubItems(4).Text
            Label10.Text = Split(verificator_detail2(ComboBox5.Text), "|")(1)
        Else
            ComboBox5.Text = ""
            Label10.Text = ""
        End If
        If ListView1.SelectedItems(0).SubItems(5).Text <> "" Then
            ComboBox6.Text = ListView1.SelectedItems(0).SubItems(5).Text
            Label11.Text = Split(collector_detail2(ComboBox6.Text), "|")(1)
        Else
            ComboBox6.Text = ""
            Label11.Text = ""
        End If
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd/MM/yyyy"
        ' "00/00/0000" is the text the select query writes for a missing date, and it maps back to
        ' an unchecked picker.
        If ListView1.SelectedItems(0).SubItems(6).Text = "00/00/0000" Then
            DateTimePicker1.Checked = False
        Else
            ' Visual Basic's implicit conversion turns the "dd/MM/yyyy" text into a Date, reading
            ' it with the current culture's date rules.
            DateTimePicker1.Value = ListView1.SelectedItems(0).SubItems(6).Text
            DateTimePicker1.Checked = True
        End If
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = "dd/MM/yyyy"
        If ListView1.SelectedItems(0).SubItems(7).Text = "00/00/0000" Then
            DateTimePicker2.Checked = False
        Else
            DateTimePicker2.Value = ListView1.SelectedItems(0).SubItems(7).Text
            DateTimePicker2.Checked = True
        End If
        If ListView1.SelectedItems(0).SubItems(8).Text <> "" Then
            ComboBox7.Text = ListView1.SelectedItems(0).SubItems(8).Text
            Label16.Text = Split(memo_detail(ComboBox7.Text), "|")(1)
        Else
            ComboBox7.Text = ""
            Label16.Text = ""
        End If

        ' The note is copied as shown, even when it is empty.
        TextBox1.Text = ListView1.SelectedItems(0).SubItems(9).Text
    End Function
    ''' <summary>
    ''' Clearing the columns first lets this run again without adding duplicate headers. The widths
    ''' are 10% for nine columns and 5% each for Note and Status, which adds up to 100%.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True

        ListView1.Columns.Add("Sales Order", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Customer Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("SPV Code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Coordinator code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Verificator code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Collector code", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Veri. Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Due Date", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Memo", pengaturan(10), HorizontalAlignment.Left)
        ListView1.Columns.Add("Note", pengaturan(5), HorizontalAlignment.Left)
        ' This column has zero width, so it is hidden. It still holds the sales order number that
        ' entry_post_verification_order_Active_False reads at index Count - 2.
        ListView1.Columns.Add("nomor sales order", pengaturan(0), HorizontalAlignment.Left)
        ListView1.Columns.Add("Status", pengaturan(5), HorizontalAlignment.Left)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable


    End Function
    ''' <summary>
    ''' Turns a percentage into pixels of ListView1's current width, rounded down by Int: at a width
    ''' of 855, 10 gives Int(85.5) = 85.
    ''' </summary>
    Public Function pengaturan(ByVal persen As Integer) As Integer
        Return Int(ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' Returns the collector code of the customer's earliest-due open billing detail, or "" when
    ''' none matches. kode_collector plays no part in the query.
    ''' </summary>
    Function pengecekan_collector(ByVal kode_collector As String, ByVal kode_customer As String) As String
        Dim sql3 As String
        Dim cmd3 As MySqlCommand
        Dim result As MySqlDataReader
        Dim hasil As String = ""
        If connect.conn.State = ConnectionState.Open Then
        Else
            connect.conn.Open()
        End If
        ' Only billings with status_billing '0' count, and only detail rows where debet differs
        ' from kredit. Ascending due_date with limit 1 keeps the soonest due row.
        sql3 = "select b.collector_code as kode_coll from billing a, billing_detail b where a.nomor_sales_order = b.nomor_sales_order and a.status_billing = '0' and  b.customer_code = @kode_customer and (debet <> kredit) order by b.due_date limit 1"

        cmd3 = New MySqlCommand(sql3, connect.conn)
        cmd3.Parameters.AddWithValue("@kode_customer", kode_customer)
        result = cmd3.ExecuteReader
        While result.Read
            hasil = result.GetString("kode_coll")
        End While
        result.Close()
        cmd3.Dispose()
        Return hasil
    End Function
    ''' <summary>
    ''' Checks the four required codes in order: supervisor, coordinator, verificator, collector. It
    ''' stops at the first empty one, shows a message, focuses that box and sets cek_valid False.
    ''' Memo, dates and note are not checked.
    ''' </summary>
    Function pengecekan() As Boolean
        If ComboBox3.Text = "" Or String.IsNullOrEmpty(ComboBox3.Text) Then
            MsgBox("Please, Fill Supervisor code", MsgBoxStyle.Information, "Information")
            ComboBox3.Focus()
            cek_valid = False
            Return False
        End If
        If ComboBox4.Text = "" Or String.IsNullOrEmpty(ComboBox4.Text) Then
            MsgBox("Please, Fill Coordinator code", MsgBoxStyle.Information, "Information")
            ComboBox4.Focus()
            cek_valid = False
            Return False
        End If
        If ComboBox5.Text = "" Or String.IsNullOrEmpty(ComboBox5.Text) Then
            MsgBox("Please, Fill Verificator code", MsgBoxStyle.Information, "Information")
            ComboBox5.Focus()
            cek_valid = False
            Return False
        End If
        If ComboBox6.Text = "" Or String.IsNullOrEmpty(ComboBox6.Text) Then
            MsgBox("Please, Fill Collector code", MsgBoxStyle.Information, "Information")
            ComboBox6.Focus()
            cek_valid = False
            Return False
        Else
            cek_valid = True
            Return True
        End If
    End Function
    ''' <summary>
    ''' Returns "fail" when konek_database fails. Otherwise it returns "done" for "select",
    ''' "navigasi" and any other kind, and the record count as text for "count".
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim dr3 As MySqlDataReader
        Dim sqlCommand2 As MySqlCommand
        Dim i As Integer
        Dim thisDate1 As Date
        execute_commandsql = ""
        ' conn is closed before konek_database runs, so conn.Open works on a closed connection.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            sqlCommand2 = New MySqlCommand(commandsql, conn)
            ' Every command gets @cari, built from the search box wrapped in "%" for a LIKE
            ' pattern; searching "ab" gives "%ab%".
            sqlCommand2.Parameters.AddWithValue("@cari", "%" & TextBox33.Text & "%")
            Select Case jenis_query
                Case "select"
                    ListView1.Items.Clear()
                    dr3 = sqlCommand2.ExecuteReader
                    i = 0
                    While dr3.Read
                        item = ListView1.Items.Add(dr3.GetString("no_order"))
                        item.SubItems.Add(dr3.GetString("customer_code"))
                        item.SubItems.Add(dr3.GetString("spv_code"))
                        item.SubItems.Add(dr3.GetString("coordinator_code"))
                        item.SubItems.Add(dr3.GetString("verificator_code"))
                        item.SubItems.Add(dr3.GetString("collector_code"))
                        ' The column text is converted to a Date. Year 9998 is shown as the
                        ' "00/00/0000" placeholder that entry_post_verification_order_datafield
                        ' recognises.
                        thisDate1 = dr3.GetString("veri_date")
                        If thisDate1.Year = 9998 Then
                            item.SubItems.Add("00/00/0000")
                        Else
                            item.SubItems.Add(Format(thisDate1, "dd/MM/yyyy"))
                        End If
                        thisDate1 = dr3.GetString("due_date")
                        If thisDate1.Year = 9998 Then
                            item.SubItems.Add("00/00/0000")
                        Else
                            item.SubItems.Add(Format(thisDate1, "dd/MM/yyyy"))
                        End If
                        item.SubItems.Add(dr3.GetString("memo_code"))
                        item.SubItems.Add(dr3.GetString("note"))
                        item.SubItems.Add(dr3.GetString("nomor_sales_order"))

                        ' Status codes 0 to 3 become Process, Accept, Reject and Cancel. Any other
                        ' code adds no Status subitem.
                        If dr3.GetString("status_post_verificator") = "0" Then
                            item.SubItems.Add("Process")
                        ElseIf dr3.GetString("status_post_verificator") = "1" Then
                            item.SubItems.Add("Accept")
                        ElseIf dr3.GetString("status_post_verificator") = "2" Then
                            item.SubItems.Add("Reject")
                        ElseIf dr3.GetString("status_post_verificator") = "3" Then
                            item.SubItems.Add("Cancel")
                        End If
                        item.Tag = dr3.GetString("nomor_sales_order")
                        ListView1.Items(i).Tag = dr3.GetString("nomor_sales_order")
                        ' i counts rows from 0 after the list was cleared, so Items(i) is the row
                        ' just added. Even rows get a light blue background and odd rows white.
                        If i Mod 2 = 0 Then
                            ListView1.Items.Item(i).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items.Item(i).BackColor = Color.White
                        End If
                        i += 1
                    End While
                    dr3.Close()
                    sqlCommand2.Dispose()
                    execute_commandsql = "done"
                Case "count"
                    jumlah_record = sqlCommand2.ExecuteScalar
                    ' Str puts a leading space before a non-negative number, so a count of 12
                    ' comes back as " 12".
                    execute_commandsql = Str(jumlah_record)
                    sqlCommand2.Dispose()
                Case "navigasi"
                    jumlah_record = sqlCommand2.ExecuteScalar
                    ' The pager label reads "first - last dari total". When the total is no more
                    ' than limit_awal, or fits within interval, all four buttons are off.
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel4.Text = "" & jumlah_record & " - " & jumlah_record & " dari " & jumlah_record & ""
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False

                    ElseIf jumlah_record <= interval Then
                        ToolStripLabel4.Text = "" & limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record & ""
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
                        ToolStripLabel4.Text = "" & limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record & ""
                        If limit_awal = 0 Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        Else
                            ' On the last page, full or partly filled, nothing follows, so only
                            ' backward navigation stays on.
                            If jumlah_record <= limit_akhir Then
                                first1.Enabled = True
                                previous1.Enabled = True
                                next1.Enabled = False
                                last1.Enabled = False
                            Else
                                first1.Enabled = True
                                previous1.Enabled = True
                                next1.Enabled = True
                                last1.Enabled = True
                            End If
                        End If
                    ElseIf jumlah_record > limit_akhir Then
                        ToolStripLabel4.Text = "" & limit_awal + 1 & " - " & limit_akhir & " dari " & jumlah_record & ""
                        If limit_awal = 0 Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        Else
                            If jumlah_record = limit_akhir Then
                                first1.Enabled = False
                                previous1.Enabled = False
                                next1.Enabled = True
                                last1.Enabled = True
                            Else
                                first1.Enabled = True
                                previous1.Enabled = True
                                next1.Enabled = True
                                last1.Enabled = True
                            End If
                        End If
                    End If
                    sqlCommand2.Dispose()
                    execute_commandsql = "done"
                Case Else
                    ' Any other query kind, such as an insert or update, is run through
                    ' ExecuteReader, and the reader is closed straight away.
                    dr3 = sqlCommand2.ExecuteReader
                    dr3.Close()
                    sqlCommand2.Dispose()
                    execute_commandsql = "done"
            End Select
            conn.Close()
            ' Both conn and conn2 are closed after every successful run, whatever the query kind.
            conn2.Close()

        Else
            ' "fail" means no command ran and ListView1 was left untouched.
            execute_commandsql = "fail"
        End If
    End Function
#End Region

End Class
