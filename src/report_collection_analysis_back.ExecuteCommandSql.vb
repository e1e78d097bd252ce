' Runs report queries against MySQL for a collection-analysis form and shows the results in its
' list view and pager. execute_commandsql reconnects through konek_database and binds every value
' of nilai_analisa as @a0, @a1 and so on. Depending on jenis_query, it then fills ListView1 row by
' row, returns a row count, or updates the pager label and the first/previous/next/last buttons.
' The report picked in ComboBox1 decides both which filter controls ComboBox1_SelectedIndexChanged
' shows and which columns the select branch reads, so the SQL passed in must return the columns
' named for that report. The pager fields limit_awal, limit_akhir and jumlah_record are shared
' state: the navigasi branch reads the window bounds and stores the new total, and format_currency
' turns numeric text into digit-grouped whole numbers for the amount columns.
Imports MySql.Data.MySqlClient

Partial Public Class report_collection_analysis_back
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pager state: limit_awal is the number of rows before the current page (the label shows
    ''' limit_awal + 1 as the first row), limit_akhir is the window's end, and jumlah_record holds
    ''' the last total read by the count or navigasi branch.
    ''' </summary>
    Dim limit_awal, limit_akhir, jumlah_record As Integer
    ''' <summary>
    ''' Page size; in the navigasi branch a total at or below this value disables all four pager
    ''' buttons.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Item most recently added to ListView1 by the select branch; a row's subitems are appended to
    ''' it in column order.
    ''' </summary>
    Dim item As ListViewItem

    ''' <summary>
    ''' Returns "fail" when konek_database reports no connection, the Str form of the scalar for
    ''' "count", and "done" for every other query kind.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim commandDB As MySqlCommand
        Dim data_collector As String = ""
        Dim a As Integer
        Dim data_customer As String = ""
        Dim readerDB As MySqlDataReader
        Dim hasil As String = ""
        ' The shared connection is closed first because opening an already open connection throws;
        ' konek_database is then asked whether a connection can be made.
        connect.conn.Close()
        Dim tanggal1 As Date
        Dim status_database As Boolean = konek_database()

        If status_database = True Then
            connect.conn.Open()

            commandDB = New MySqlCommand(commandsql, connect.conn)
            ' Parameters are named by position: with three values in nilai_analisa the SQL text
            ' can refer to @a0, @a1 and @a2. The same list is bound for every query kind.
            For i As Integer = 0 To nilai_analisa.Count - 1
                commandDB.Parameters.AddWithValue("@a" & i, nilai_analisa(i))
            Next
            Select Case jenis_query
                Case "select"
                    ' Clearing first keeps the counter a equal to each new item's index, which the
                    ' Tag assignment and row colouring below rely on; each row read must add
                    ' exactly one item for that to hold.
                    ListView1.Items.Clear()
                    readerDB = commandDB.ExecuteReader
                    a = 0
                    While readerDB.Read
                        ' The report selected in ComboBox1 fixes the column names read here, so
                        ' the SQL must return those columns; GetString on a column the result
                        ' lacks throws.
                        Select Case ComboBox1.Text
                            Case "Collection Achievement"
                                item = ListView1.Items.Add(readerDB.GetString("nomor_lhi"))
                                ' bank_date is read as text and parsed with CDate, so it must be
                                ' in a form the current culture parses; it is shown as
                                ' day/month/year.
                                tanggal1 = CDate(readerDB.GetString("bank_date"))
                                item.SubItems.Add(Format(tanggal1, "dd/MM/yyyy"))
                                item.SubItems.Add(readerDB.GetString("spv_code"))
                                item.SubItems.Add(readerDB.GetString("coordinator_code"))
                                item.SubItems.Add(readerDB.GetString("verificator_code"))
                                item.SubItems.Add(readerDB.GetString("collector_code"))
                                ' collector_detail2 returns a pipe-separated string whose second
                                ' field (index 1) becomes this column, so its result must hold at
                                ' least two fields.
                                data_collector = collector_detail2(readerDB.GetString("collector_code"))
                                item.SubItems.Add(Split(data_collector, "|")(1))
                                item.SubItems.Add(readerDB.GetString("bank_number"))
                                tanggal1 = CDate(readerDB.GetString("bank_date"))
                                item.SubItems.Add(Format(tanggal1, "dd/MM/yyyy"))
                                ' The amount is the second pipe-separated field of
                                ' collection_LHI_detail for this nomor_lhi, passed through
                                ' format_currency.
                                item.SubItems.Add(format_currency(Split(collection_LHI_detail(readerDB.GetString("nomor_lhi")), "|")(1)))

                                ' Status codes 0 to 3 map to Process, Done, Reject and Cancel; any
                                ' other value adds no status subitem, leaving that column empty
                                ' for the row.
                                If readerDB.GetString("status_LHI") = "0" Then
                                    item.SubItems.Add("Process")
                                ElseIf readerDB.GetString("status_LHI") = "1" Then
                                    item.SubItems.Add("Done")
                                ElseIf readerDB.GetString("status_LHI") = "2" Then
                                    item.SubItems.Add("Reject")
                                ElseIf readerDB.GetString("status_LHI") = "3" Then
                                    item.SubItems.Add("Cancel")
                                End If
                                ' The row's nomor value is stored in the item's Tag rather than
                                ' shown as a column.
                                item.Tag = readerDB.GetString("nomor")
                                ListView1.Items.Item(a).Tag = readerDB.GetString("nomor")
                            ' Rekap Collection fills the same columns in the same way as
                            ' Collection Achievement.
                            Case "Rekap Collection"
                                item = ListView1.Items.Add(readerDB.GetString("nomor_lhi"))
                                tanggal1 = CDate(readerDB.GetString("bank_date"))
                                item.SubItems.Add(Format(tanggal1, "dd/MM/yyyy"))
                                item.SubItems.Add(readerDB.GetString("spv_code"))
                                item.SubItems.Add(readerDB.GetString("coordinator_code"))
                                item.SubItems.Add(readerDB.GetString("verificator_code"))
                                item.SubItems.Add(readerDB.GetString("collector_code"))
                                data_collector = collector_detail2(readerDB.GetString("collector_code"))
                                item.SubItems.Add(Split(data_collector, "|")(1))
                                item.SubItems.Add(readerDB.GetString("bank_number"))
                                tanggal1 = CDate(readerDB.GetString("bank_date"))
                                item.SubItems.Add(Format(tanggal1, "dd/MM/yyyy"))
                                item.SubItems.Add(format_currency(Split(collection_LHI_detail(readerDB.GetString("nomor_lhi")), "|")(1)))

                                If readerDB.GetString("status_LHI") = "0" Then
                                    item.SubItems.Add("Process")
                                ElseIf readerDB.GetString("status_LHI") = "1" Then
                                    item.SubItems.Add("Done")
                                ElseIf readerDB.GetString("status_LHI") = "2" Then
                                    item.SubItems.Add("Reject")
                                ElseIf readerDB.GetString("status_LHI") = "3" Then
                                    item.SubItems.Add("Cancel")
                                End If
                                item.Tag = readerDB.GetString("nomor")
                                ListView1.Items.Item(a).Tag = readerDB.GetString("nomor")
                            Case "Collection Target"
                                item = ListView1.Items.Add(readerDB.GetString("month"))
                                item.SubItems.Add(readerDB.GetString("year"))
                                item.SubItems.Add(readerDB.GetString("collector_code"))
                                item.SubItems.Add(readerDB.GetString("collector_name"))
                                item.SubItems.Add(readerDB.GetString("invoice_number"))
                                item.SubItems.Add(readerDB.GetString("category"))
                                item.SubItems.Add(readerDB.GetString("jml_kwt"))
                                item.SubItems.Add(readerDB.GetString("jml_acc"))
                                item.SubItems.Add(format_currency(readerDB.GetString("total")))
                            Case "CA Collection Target"
                                item = ListView1.Items.Add(readerDB.GetString("periode"))
                                item.SubItems.Add(readerDB.GetString("bulan"))
                                item.SubItems.Add(readerDB.GetString("tahun"))
                                item.SubItems.Add(readerDB.GetString("code_collector"))
                                item.SubItems.Add(readerDB.GetString("nama_collector"))
                                tanggal1 = CDate(readerDB.GetString("duedatemin"))
                                item.SubItems.Add(Format(tanggal1, "dd/MM/yyyy"))
                                item.SubItems.Add(readerDB.GetString("invoice_number"))
                                item.SubItems.Add(format_currency(readerDB.GetString("week1")))
                                item.SubItems.Add(format_currency(readerDB.GetString("week2")))
                                item.SubItems.Add(format_currency(readerDB.GetString("week3")))
                                item.SubItems.Add(format_currency(readerDB.GetString("week4")))
                                item.SubItems.Add(format_currency(readerDB.GetString("week5")))
                                item.SubItems.Add(format_currency(readerDB.GetString("total")))
                            ' This report shares the first twelve columns of CA Collection Target,
                            ' through week5, then adds the CA, CL, TF and CC amounts before the
                            ' total.
                            Case "Operational Collection Target"
                                item = ListView1.Items.Add(readerDB.GetString("periode"))
                                item.SubItems.Add(readerDB.GetString("bulan"))
                                item.SubItems.Add(readerDB.GetString("tahun"))
                                item.SubItems.Add(readerDB.GetString("code_collector"))
                                item.SubItems.Add(readerDB.GetString("nama_collector"))
                                tanggal1 = CDate(readerDB.GetString("duedatemin"))
                                item.SubItems.Add(Format(tanggal1, "dd/MM/yyyy"))
                                item.SubItems.Add(readerDB.GetString("invoice_number"))
                                item.SubItems.Add(format_currency(readerDB.GetString("week1")))
                                item.SubItems.Add(format_currency(readerDB.GetString("week2")))
                                item.SubItems.Add(format_currency(readerDB.GetString("week3")))
                                item.SubItems.Add(format_currency(readerDB.GetString("week4")))
                                item.SubItems.Add(format_currency(readerDB.GetString("week5")))
                                item.SubItems.Add(format_currency(readerDB.GetString("CA")))
                                item.SubItems.Add(format_currency(readerDB.GetString("CL")))
                                item.SubItems.Add(format_currency(readerDB.GetString("TF")))
                                item.SubItems.Add(format_currency(readerDB.GetString("CC")))
                                item.SubItems.Add(format_currency(readerDB.GetString("total")))
                            Case "Outstanding Collection"
                                item = ListView1.Items.Add(readerDB.GetString("bulan"))
                                item.SubItems.Add(readerDB.GetString("tahun"))
                                item.SubItems.Add(readerDB.GetString("code_collector"))
                                item.SubItems.Add(readerDB.GetString("nama_collector"))
                                tanggal1 = CDate(readerDB.GetString("duedatemin"))
                                item.SubItems.Add(Format(tanggal1, "dd/MM/yyyy"))
                                item.SubItems.Add(readerDB.GetString("invoice_number"))
                                item.SubItems.Add(readerDB.GetString("customer_code"))
                                ' identitas_customer is pipe-separated and needs at least four
                                ' fields: fields 0 and 1 are joined with "/" and fields 2 and 3
                                ' with " - ". Example: "A|B|C|D" shows as "A/B" and "C - D".
                                data_customer = readerDB.GetString("identitas_customer")
                                item.SubItems.Add(Split(data_customer, "|")(0) & "/" & Split(data_customer, "|")(1))
                                item.SubItems.Add(Split(data_customer, "|")(2) & " - " & Split(data_customer, "|")(3))
                                item.SubItems.Add(readerDB.GetString("category"))
                                item.SubItems.Add(format_currency(readerDB.GetString("total")))
                            Case "Saldo Piutang"
                                item = ListView1.Items.Add(readerDB.GetString("year1"))
                                ' The month value is passed through bulan with "angka" before
                                ' display.
                                item.SubItems.Add(bulan(readerDB.GetString("month1"), "angka"))
                                item.SubItems.Add(readerDB.GetString("jml_kwitansi"))
                                item.SubItems.Add(format_currency(readerDB.GetString("piutang")))
                        End Select
                        ' Rows alternate colours by read order: even indexes (0, 2, 4 and so on)
                        ' get a light blue, odd indexes white.
                        If a Mod 2 = 0 Then
                            ListView1.Items.Item(a).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items.Item(a).BackColor = Color.White
                        End If
                        a = a + 1
                    End While
                    readerDB.Close()
                    commandDB.Dispose()
                    hasil = "done"
                Case "count"
                    ' CInt converts the first column of the first row, so the query must return
                    ' one value convertible to an integer; it is stored in jumlah_record as well
                    ' as returned.
                    jumlah_record = CInt(commandDB.ExecuteScalar())
                    ' Str reserves a leading space for the sign, so a count of 42 is returned as "
                    ' 42".
                    hasil = Str(jumlah_record)
                    commandDB.Dispose()
                Case "navigasi"
                    jumlah_record = CInt(commandDB.ExecuteScalar)
                    ' Tests run in order: a total no larger than limit_awal, then one no larger
                    ' than interval (100), means a single page, so all four buttons are disabled.
                    ' Example: 80 records with limit_awal 0 gives "1 - 80 dari 80".
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel1.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record <= interval Then
                        ToolStripLabel1.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
                        first1.Enabled = False
                        previous1.Enabled = False
                        next1.Enabled = False
                        last1.Enabled = False
                    ElseIf jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
                        ToolStripLabel1.Text = (limit_awal + 1) & " - " & jumlah_record & " dari " & jumlah_record
                        If limit_awal = 0 Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        ElseIf jumlah_record = limit_akhir Then
                            first1.Enabled = True
                            previous1.Enabled = True
                            next1.Enabled = False
                            last1.Enabled = False
                        Else
                            first1.Enabled = True
                            previous1.Enabled = True
                            next1.Enabled = False
                            last1.Enabled = False
                        End If
                    ElseIf jumlah_record > limit_akhir Then
                        ToolStripLabel1.Text = (limit_awal + 1) & " - " & limit_akhir & " dari " & jumlah_record
                        If limit_awal = 0 Then
                            first1.Enabled = False
                            previous1.Enabled = False
                            next1.Enabled = True
                            last1.Enabled = True
                        ElseIf jumlah_record = limit_akhir Then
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
                    commandDB.Dispose()
                    hasil = "done"
                Case Else
                    ' Any other jenis_query runs the statement through ExecuteReader and closes
                    ' the reader at once, discarding any rows.
                    readerDB = commandDB.ExecuteReader
                    readerDB.Close()
                    commandDB.Dispose()
                    hasil = "done"
            End Select
            ' Both shared connections are closed after every query kind, so no open connection is
            ' left behind on a normal return.
            connect.conn.Close()
            connect.conn2.Close()
        Else
            hasil = "fail"
        End If

        execute_commandsql = hasil
    End Function

    ''' <summary>
    ''' Returns empty text unchanged, "0" for non-numeric text or "0", and otherwise the
    ''' whole-number part grouped with the current culture's separator. Example: "1234567" becomes
    ''' "1,234,567" where the group separator is a comma.
    ''' </summary>
    Function format_currency(ByVal nilaitxt As String) As String
        Dim c As Long
        Dim nilai1 As String
        If Len(nilaitxt) > 0 Then
            ' Text starting with "." has every dot removed, so ".500" becomes "500", while "."
            ' alone becomes empty, fails IsNumeric and yields "0".
            If nilaitxt.Substring(0, 1) = "." Then
                nilaitxt = Replace(nilaitxt, ".", "")
            End If
            If Not IsNumeric(nilaitxt) Or nilaitxt = "0" Then
                nilaitxt = "0"
            Else
                ' Commas are stripped and Int drops the fraction. Example: "1234.56" becomes 1234.
                ' Values outside the Long range throw OverflowException.
                c = CLng(Int(Replace(nilaitxt, ",", "")))
                ' Int rounds down, so "-1.5" becomes -2. The "##,#" pattern shows no digits for
                ' zero, so input such as "0.5" or "00" that truncates to 0 comes back as an empty
                ' string.
                nilai1 = c.ToString("##,#")
                If nilaitxt <> nilai1 Then
                    nilaitxt = nilai1
                End If
            End If
        End If
        format_currency = nilaitxt
    End Function


    ''' <summary>
    ''' Switching report clears TextBox1 and shows only the filters that report uses. ComboBox3 and
    ''' ToolStripComboBox1 end enabled only for Collection Achievement, Rekap Collection and Bukti
    ''' Rekapitulasi Penjualan. Where ComboBox3.Enabled is set twice, the later False wins. Any
    ''' other text leaves the controls as they were.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        TextBox1.Text = ""
        Select Case ComboBox1.Text
            Case "Collection Achievement"
                ComboBox4.Visible = False
                TextBox1.Visible = True
                Label4.Visible = True
                ComboBox3.Enabled = True
                Label4.Text = "Collector Code"
                ToolStripComboBox1.Enabled = True
            Case "Rekap Collection"
                ' Only Rekap Collection shows ComboBox4, refilled each time with the two detail
                ' choices and reset to "Not Show Detail".
                ComboBox4.Visible = True
                ComboBox4.Items.Clear()
                ComboBox4.Items.Add("Not Show Detail")
                ComboBox4.Items.Add("Show Detail")
                ComboBox4.Text = "Not Show Detail"
                ComboBox3.Enabled = True
                TextBox1.Visible = False
                Label4.Visible = False
                ToolStripComboBox1.Enabled = True
            Case "Collection Target"
                ComboBox4.Visible = False
                Label4.Visible = False
                ComboBox3.Enabled = True
                Label4.Text = "Collector Code"
                ComboBox3.Enabled = False
                TextBox1.Visible = False
                ToolStripComboBox1.Enabled = False
            Case "CA Collection Target"
                ComboBox4.Visible = False
                Label4.Visible = False
                ComboBox3.Enabled = True
                Label4.Text = "Collector Code"
                ComboBox3.Enabled = False
                TextBox1.Visible = False
                ToolStripComboBox1.Enabled = False
            Case "Operational Collection Target"
                ComboBox4.Visible = False
                Label4.Visible = False
                ComboBox3.Enabled = True
                Label4.Text = "Collector Code"
                ComboBox3.Enabled = False
                TextBox1.Visible = False
                ToolStripComboBox1.Enabled = False
            ' TextBox1 and Label4 are shown only for this report and Collection Achievement, both
            ' labelled "Collector Code".
            Case "Outstanding Collection"
                ComboBox4.Visible = False
                Label4.Visible = True
                ComboBox3.Enabled = False
                Label4.Text = "Collector Code"
                ComboBox3.Enabled = False
                TextBox1.Visible = True
                ToolStripComboBox1.Enabled = False
            Case "Saldo Piutang"
                ComboBox4.Visible = False
                Label4.Visible = False
                ComboBox3.Enabled = True
                Label4.Text = "Collector Code"
                ComboBox3.Enabled = False
                TextBox1.Visible = False
                ToolStripComboBox1.Enabled = False
            Case "Bukti Rekapitulasi Penjualan"
                ComboBox4.Visible = False
                Label4.Visible = False
                ComboBox3.Enabled = True
                Label4.Text = "Collector Code"
                ComboBox3.Enabled = True
                TextBox1.Visible = False
                ToolStripComboBox1.Enabled = True
        End Select
    End Sub

End Class
