' Runs SQL for a collection report form over a MySQL connection and turns the result into grid
' rows, a count or paging state. execute_commandsql binds the shared nilai_analisa list as @a0,
' @a1 and so on. Its jenis_query argument then picks a branch: "select" fills ListView1 with the
' columns of the report named in ComboBox1, "count" returns the scalar total, "navigasi" sets the
' paging label and buttons from limit_awal, limit_akhir and interval, and any other value just
' runs the statement. format_currency shapes the money columns. The ComboBox1 handler sets up the
' filter controls for the same report names that the select branch matches.
Imports MySql.Data.MySqlClient
Partial Public Class report_collection_analysis_back2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Zero-based offset of the first row on the current page. navigasi shows it plus one as the
    ''' first row number and treats 0 as the first page.
    ''' </summary>
    Private limit_awal As Integer
    ''' <summary>
    ''' Upper bound of the current page in navigasi. When the total is larger, the label ends at
    ''' this number.
    ''' </summary>
    Private limit_akhir As Integer
    ''' <summary>
    ''' Total from the last count or navigasi query, kept on the form rather than in a local.
    ''' </summary>
    Private jumlah_record As Integer
    ''' <summary>
    ''' Page size. In navigasi a total of at most 100 counts as a single page, so every navigation
    ''' button is turned off.
    ''' </summary>
    Private interval As Integer = 100
    ''' <summary>
    ''' Row being built by the select branch. It is held on the form between rows and between calls.
    ''' </summary>
    Private item As ListViewItem

    ''' <summary>
    ''' Returns "done" after a select, navigasi or other statement, and "fail" when konek_database
    ''' does not return True. For count it returns the total formatted by Str, which puts a leading
    ''' space before a non-negative number, so 42 comes back as " 42". nama_tabel is not read here.
    ''' </summary>
    Public Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim cmd As MySqlCommand
        Dim dr As MySqlDataReader
        Dim numb As Integer
        Dim data_collector As String = ""
        Dim result As String = ""
        Dim tanggal As Date
        Dim data_customer As String = ""
        ' Closes conn first so that the Open below starts from a closed connection. In ADO.NET,
        ' opening a connection that is already open raises an error.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            cmd = New MySqlCommand(commandsql, conn)
            ' Each element of nilai_analisa becomes a parameter named @a plus its index, so the
            ' SQL text must refer to @a0, @a1 and so on in list order. An empty list binds no
            ' parameters.
            For i As Integer = 0 To nilai_analisa.Count - 1
                cmd.Parameters.AddWithValue("@a" & i, nilai_analisa(i))
            Next

            Select Case jenis_query
                Case "select"
                    ' The list is emptied first so that item indexes start at 0 and line up with
                    ' numb.
                    ListView1.Items.Clear()
                    dr = cmd.ExecuteReader
                    ' numb counts the rows read and is also the index of the newest list item.
                    numb = 0
                    Do While dr.Read()
                        ' ComboBox1.Text picks the column layout, and each case reads the field
                        ' names that the query returns for that report.
                        Select Case ComboBox1.Text
                            Case "Collection Achievement"
                                item = ListView1.Items.Add(dr.GetString("nomor_lhi"))
                                ' GetString yields text. Assigning it to a Date relies on VB's
                                ' implicit conversion, which parses it with the current culture.
                                tanggal = dr.GetString("bank_date")
                                item.SubItems.Add(Format(tanggal, "dd/MM/yyyy"))
                                item.SubItems.Add(dr.GetString("spv_code"))
                                item.SubItems.Add(dr.GetString("coordinator_code"))
                                item.SubItems.Add(dr.GetString("verificator_code"))
                                item.SubItems.Add(dr.GetString("collector_code"))
                                ' collector_detail2 returns a "|"-separated string whose second
                                ' field becomes the collector column, so it needs at least two
                                ' fields.
                                data_collector = collector_detail2(dr.GetString("collector_code"))
                                item.SubItems.Add(Split(data_collector, "|")(1))
                                item.SubItems.Add(dr.GetString("bank_number"))
                                tanggal = dr.GetString("bank_date")
                                item.SubItems.Add(Format(tanggal, "dd/MM/yyyy"))
                                ' The LHI number is passed to collection_LHI_detail, and the
                                ' second "|" field of that result is shown as a currency amount.
                                item.SubItems.Add(format_currency(Split(collection_LHI_detail(dr.GetString("nomor_lhi")), "|")(1)))
                                ' Status codes 0 to 3 map to Process, Done, Reject and Cancel. Any
                                ' other code adds no status column, so that row has one fewer
                                ' subitem.
                                If dr.GetString("status_LHI") = "0" Then
                                    item.SubItems.Add("Process")
                                ElseIf dr.GetString("status_LHI") = "1" Then
                                    item.SubItems.Add("Done")
                                ElseIf dr.GetString("status_LHI") = "2" Then
                                    item.SubItems.Add("Reject")
                                ElseIf dr.GetString("status_LHI") = "3" Then
                                    item.SubItems.Add("Cancel")
                                End If
                                ' nomor is stored in the Tag through item and again through index
                                ' numb, and both point at the same item.
                                item.Tag = dr.GetString("nomor")
                                ListView1.Items(numb).Tag = dr.GetString("nomor")
                            ' This layout matches Collection Achievement column for column,
                            ' including both lookups and the status mapping.
                            Case "Rekap Collection"
                                item = ListView1.Items.Add(dr.GetString("nomor_lhi"))
                                tanggal = dr.GetString("bank_date")
                                item.SubItems.Add(Format(tanggal, "dd/MM/yyyy"))
                                item.SubItems.Add(dr.GetString("spv_code"))
                                item.SubItems.Add(dr.GetString("coordinator_code"))
                                item.SubItems.Add(dr.GetString("verificator_code"))
                                item.SubItems.Add(dr.GetString("collector_code"))
                                data_collector = collector_detail2(dr.GetString("collector_code"))
                                item.SubItems.Add(Split(data_collector, "|")(1))
                                item.SubItems.Add(dr.GetString("bank_number"))
                                tanggal = dr.GetString("bank_date")
                                item.SubItems.Add(Format(tanggal, "dd/MM/yyyy"))
                                item.SubItems.Add(format_currency(Split(collection_LHI_detail(dr.GetString("nomor_lhi")), "|")(1)))
                                If dr.GetString("status_LHI") = "0" Then
                                    item.SubItems.Add("Process")
                                ElseIf dr.GetString("status_LHI") = "1" Then
                                    item.SubItems.Add("Done")
                                ElseIf dr.GetString("status_LHI") = "2" Then
                                    item.SubItems.Add("Reject")
                                ElseIf dr.GetString("status_LHI") = "3" Then
                                    item.SubItems.Add("Cancel")
                                End If
                                item.Tag = dr.GetString("nomor")
                                ListView1.Items(numb).Tag = dr.GetString("nomor")
                            Case "Collection Target"
                                ' Collection Target fields are shown as the query returns them,
                                ' and only the total goes through format_currency.
                                item = ListView1.Items.Add(dr.GetString("month"))
                                item.SubItems.Add(dr.GetString("year"))
                                item.SubItems.Add(dr.GetString("collector_code"))
                                item.SubItems.Add(dr.GetString("collector_name"))
                                item.SubItems.Add(dr.GetString("invoice_number"))
                                item.SubItems.Add(dr.GetString("category"))
                                item.SubItems.Add(dr.GetString("jml_kwt"))
                                item.SubItems.Add(dr.GetString("jml_acc"))
                                item.SubItems.Add(format_currency(dr.GetString("total")))
                            Case "CA Collection Target"
                                ' The due date range comes from duedatemin and duedatemax, and
                                ' week1 to week5 and the total are each formatted as currency.
                                item = ListView1.Items.Add(dr.GetString("periode"))
                                item.SubItems.Add(dr.GetString("bulan"))
                                item.SubItems.Add(dr.GetString("tahun"))
                                item.SubItems.Add(dr.GetString("code_collector"))
                                item.SubItems.Add(dr.GetString("nama_collector"))
                                tanggal = dr.GetString("duedatemin")
                                item.SubItems.Add(Format(tanggal, "dd/MM/yyyy"))
                                tanggal = dr.GetString("duedatemax")
                                item.SubItems.Add(Format(tanggal, "dd/MM/yyyy"))
                                item.SubItems.Add(format_currency(dr.GetString("week1")))
                                item.SubItems.Add(format_currency(dr.GetString("week2")))
                                item.SubItems.Add(format_currency(dr.GetString("week3")))
                                item.SubItems.Add(format_currency(dr.GetString("week4")))
                                item.SubItems.Add(format_currency(dr.GetString("week5")))
                                item.SubItems.Add(format_currency(dr.GetString("total")))
                            ' After the weekly amounts come the CA, CL, TF and CC amounts and the
                            ' total, each formatted as currency.
                            Case "Operational Collection Target"
                                item = ListView1.Items.Add(dr.GetString("periode"))
                                item.SubItems.Add(dr.GetString("bulan"))
                                item.SubItems.Add(dr.GetString("tahun"))
                                item.SubItems.Add(dr.GetString("code_collector"))
                                item.SubItems.Add(dr.GetString("nama_collector"))
                                tanggal = dr.GetString("duedatemin")
                                item.SubItems.Add(Format(tanggal, "dd/MM/yyyy"))
                                item.SubItems.Add(dr.GetString("invoice_number"))
                                item.SubItems.Add(format_currency(dr.GetString("week1")))
                                item.SubItems.Add(format_currency(dr.GetString("week2")))
                                item.SubItems.Add(format_currency(dr.GetString("week3")))
                                item.SubItems.Add(format_currency(dr.GetString("week4")))
                                item.SubItems.Add(format_currency(dr.GetString("week5")))
                                item.SubItems.Add(format_currency(dr.GetString("CA")))
                                item.SubItems.Add(format_currency(dr.GetString("CL")))
                                item.SubItems.Add(format_currency(dr.GetString("TF")))
                                item.SubItems.Add(format_currency(dr.GetString("CC")))
                                item.SubItems.Add(format_currency(dr.GetString("total")))
                            Case "Outstanding Collection"
                                item = ListView1.Items.Add(dr.GetString("bulan"))
                                item.SubItems.Add(dr.GetString("tahun"))
                                item.SubItems.Add(dr.GetString("code_collector"))
                                item.SubItems.Add(dr.GetString("nama_collector"))
                                tanggal = dr.GetString("duedatemin")
                                item.SubItems.Add(Format(tanggal, "dd/MM/yyyy"))
                                item.SubItems.Add(dr.GetString("invoice_number"))
                                item.SubItems.Add(dr.GetString("customer_code"))
                                ' identitas_customer is a "|"-separated string that needs at least
                                ' four fields. For "A|B|C|D" the next two columns show "A/B" and
                                ' "C - D".
                                data_customer = dr.GetString("identitas_customer")
                                item.SubItems.Add(Split(data_customer, "|")(0) & "/" & Split(data_customer, "|")(1))
                                item.SubItems.Add(Split(data_customer, "|")(2) & " - " & Split(data_customer, "|")(3))
                                item.SubItems.Add(dr.GetString("category"))
                                item.SubItems.Add(format_currency(dr.GetString("total")))
                            ' Uses the same columns and the same identitas_customer split as
                            ' Outstanding Collection.
                            Case "Stock Opname Kwitansi"
                                item = ListView1.Items.Add(dr.GetString("bulan"))
                                item.SubItems.Add(dr.GetString("tahun"))
                                item.SubItems.Add(dr.GetString("code_collector"))
                                item.SubItems.Add(dr.GetString("nama_collector"))
                                tanggal = dr.GetString("duedatemin")
                                item.SubItems.Add(Format(tanggal, "dd/MM/yyyy"))
                                item.SubItems.Add(dr.GetString("invoice_number"))
                                item.SubItems.Add(dr.GetString("customer_code"))
                                data_customer = dr.GetString("identitas_customer")
                                item.SubItems.Add(Split(data_customer, "|")(0) & "/" & Split(data_customer, "|")(1))
                                item.SubItems.Add(Split(data_customer, "|")(2) & " - " & Split(data_customer, "|")(3))
                                item.SubItems.Add(dr.GetString("category"))
                                item.SubItems.Add(format_currency(dr.GetString("total")))
                            Case "Saldo Piutang"
                                item = ListView1.Items.Add(dr.GetString("year1"))
                                ' month1 goes through bulan with the mode "angka" before it is
                                ' shown.
                                item.SubItems.Add(bulan(dr.GetString("month1"), "angka"))
                                item.SubItems.Add(dr.GetString("jml_kwitansi"))
                                item.SubItems.Add(format_currency(dr.GetString("piutang")))
                        End Select

                        ' Rows are addressed by numb, so each row read must add
                        ' exactly one item to the list that was cleared above. A ComboBox1 text
                        ' with no case in the Select adds nothing, and this lookup then has no
                        ' item at that index. Even rows get the light blue (223, 237, 254) and odd
                        ' rows get white.
                        If (numb Mod 2) = 0 Then
                            ListView1.Items(numb).BackColor = Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
                        Else
                            ListView1.Items(numb).BackColor = Color.White
                        End If

                        ' Advances only after the coloring, so that on the next pass numb indexes
                        ' the item that pass adds.
                        numb = numb + 1
                    Loop
                    ' The reader is closed before conn is closed at the end of the method.
                    dr.Close()
                    cmd.Dispose()
                    result = "done"
                Case "count"
                    'menghitung jumlah record
                    jumlah_record = cmd.ExecuteScalar()
                    ' ExecuteScalar's object is converted to Integer implicitly, so the count
                    ' query must return one numeric value.
                    result = Str(jumlah_record)
                    cmd.Dispose()
                Case "navigasi"
                    'menghitung jumlah record
                    jumlah_record = cmd.ExecuteScalar()

                    ' With limit_awal 0 and no rows, this first test matches and the label reads
                    ' "0 - 0 dari 0" with all four buttons off.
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

                    cmd.Dispose()
                    result = "done"
                ' Any other jenis_query runs the statement through ExecuteReader and closes the
                ' reader at once without reading rows.
                Case Else
                    dr = cmd.ExecuteReader
                    dr.Close()
                    cmd.Dispose()
                    result = "done"
            End Select
            ' Both connections are closed only on the success path. On the fail path conn was
            ' already closed at the start, and conn2 is left as it was.
            conn.Close()
            conn2.Close()
        Else
            result = "fail"
        End If

        Return result
    End Function

    ''' <summary>
    ''' Turns a numeric string into a whole number with group separators from the current culture,
    ''' so "1234567" becomes "1,234,567" under an English culture. Empty input comes back empty, and
    ''' non-numeric text or "0" becomes "0".
    ''' </summary>
    Public Function format_currency(ByVal nilaitxt As String) As String
        Dim nilai, nilaisementara As Long
        Dim nilaidesimal As String
        If Len(nilaitxt) > 0 Then
            ' A leading dot causes every dot in the string to be removed, so ".1.500" becomes
            ' "1500". A string that does not start with a dot keeps its dots.
            If nilaitxt.Substring(0, 1) = "." Then
                nilaitxt = Replace(nilaitxt, ".", "", 1, -1, CompareMethod.Binary)
            End If
            If Not (IsNumeric(nilaitxt)) Or nilaitxt = "0" Then
                nilaitxt = "0"
            Else
                ' Commas are stripped and Int rounds down, so "1,234.9" becomes 1234 and -1.5
                ' becomes -2. Values above Long.MaxValue do not fit in nilai.
                nilai = Int(Replace(nilaitxt, ",", "", 1, -1, CompareMethod.Binary))
                nilaisementara = nilai
                ' The "##,#" pattern prints no digits for zero, so input that rounds down to 0,
                ' such as "0.4", comes out as an empty string.
                nilaidesimal = nilaisementara.ToString("##,#")
                ' This test only decides whether to overwrite nilaitxt, and either way the result
                ' equals nilaidesimal.
                If nilaitxt <> nilaidesimal Then
                    nilaitxt = nilaidesimal
                End If
            End If
        End If
        format_currency = nilaitxt
    End Function

    ''' <summary>
    ''' Clears TextBox1, then shows, hides, enables or disables the filter controls for the report
    ''' named in ComboBox1. A text with no case here leaves the controls as the previous selection
    ''' set them.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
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
                ComboBox4.Visible = True
                ' ComboBox4 is cleared before it is refilled, so repeated selections never
                ' duplicate its two options. It defaults to "Not Show Detail".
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
                ' The later ComboBox3.Enabled assignment decides the state, so this report leaves
                ' ComboBox3 disabled. The same holds for the cases that follow.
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
            ' Outstanding Collection and Stock Opname Kwitansi keep the collector code box and its
            ' label visible, while ComboBox3 and ToolStripComboBox1 are off.
            Case "Outstanding Collection"
                ComboBox4.Visible = False
                Label4.Visible = True
                ComboBox3.Enabled = False
                Label4.Text = "Collector Code"
                ComboBox3.Enabled = False
                TextBox1.Visible = True
                ToolStripComboBox1.Enabled = False
            Case "Stock Opname Kwitansi"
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
            ' Bukti Rekapitulasi Penjualan gets filter settings here, but the select branch of
            ' execute_commandsql has no column layout for this name.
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
