' Backs a collection-analysis report form that sets up paging and filter defaults on load, runs
' report SQL, and shows the results in ListView1. execute_commandsql is the one path to the
' database: it opens the shared conn and binds each element of nilai_analisa as @a0, @a1 and so
' on. Then, by its jenis_query argument, it fills the grid, returns a record count, or updates the
' paging label and the first/previous/next/last buttons. The paging fields limit_awal, limit_akhir
' and interval are set in laporan_Load and read by the navigation branch, so Load must run before
' any navigation query. ComboBox1's selected report type decides both which filter controls are
' shown and which column layout the grid rows get.
Imports MySql.Data.MySqlClient
Imports CrystalDecisions.CrystalReports.Engine


Partial Public Class report_collection_analysis
    Inherits System.Windows.Forms.Form

    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents first1 As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Zero-based offset of the first row on the current page; it is 0 on the first page and is
    ''' shown to the user as limit_awal + 1.
    ''' </summary>
    Dim limit_awal As Integer
    ''' <summary>
    ''' Offset just past the current page; Load sets it to limit_awal + interval, so the first page
    ''' covers offsets 0 to 100.
    ''' </summary>
    Dim limit_akhir As Integer
    ''' <summary>
    ''' Total row count from the last "count" or "navigation" query; it is overwritten on each such
    ''' call.
    ''' </summary>
    Dim jumlah_record As Integer
    ''' <summary>
    ''' Page size that limit_akhir is derived from; it also decides whether the whole result fits on
    ''' one page.
    ''' </summary>
    Dim interval As Integer = 100

    Dim kode_branc As String

    ''' <summary>
    ''' Current grid row, shared across the read loop so each branch can append sub-items to the row
    ''' it just added.
    ''' </summary>
    Dim item As ListViewItem

    ''' <summary>
    ''' Reads the pipe-delimited permission string kept in Menu_Utama.ButtonItem88.Tag. A field
    ''' equal to "0" withholds the action, and any other value grants it. The Tag needs at least
    ''' three fields, or the indexing throws.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        Dim er As Boolean
        ' Field 0 controls whether Button2 can be clicked.
        er = Split(Menu_Utama.ButtonItem88.Tag, "|")(0) = "0"
        If er Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If
        ' Field 2 controls whether Button3 is shown.
        er = Split(Menu_Utama.ButtonItem88.Tag, "|")(2) = "0"
        If er Then
            Button3.Visible = False
        Else
            Button3.Visible = True
        End If
        ' Button5 reads the same field 2 as Button3, so the two buttons always appear or hide
        ' together here.
        er = Split(Menu_Utama.ButtonItem88.Tag, "|")(2) = "0"
        If er Then
            Button5.Visible = False
        Else
            Button5.Visible = True
        End If
    End Function

    Private Sub laporan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts on the first page; the label reads "0 - 0 dari 0" until a navigation query
        ' replaces it.
        limit_awal = 0
        limit_akhir = interval
        ToolStripLabel1.Text = "0 - 0 dari 0"
        ' The text "Process" is paired with Tag "0", which matches status_LHI "0" being shown as
        ' "Process" in the grid.
        ToolStripComboBox1.Text = "Process"
        ToolStripComboBox1.Tag = "0"

        ' Each combo takes its first design-time item as its default, so each one must have at
        ' least one item or Items.Item(0) throws.
        ComboBox1.Text = ComboBox1.Items.Item(0).ToString
        ComboBox2.Text = ComboBox2.Items.Item(0).ToString
        ComboBox3.Text = ComboBox3.Items.Item(0).ToString
        ToolStripLabel4.Text = "0"

        ' Only a status tag of "ADM" shows the branch selector and calls cek_branc. Any other user
        ' is locked to the tag's own value as kode_branc.
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            Label3.Visible = True
            ComboBox5.Visible = True
            cek_branc()
        Else
            Label3.Visible = False
            ComboBox5.Visible = False
            kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
        End If

        DataGrid_datafield()
        ' Defaults the year filter to the current year.
        TextBox3.Text = Year(Now)

        logging("Open form of report closing sales")
    End Sub

    ''' <summary>
    ''' Runs commandsql and returns "fail" if konek_database reports no connection. It returns the
    ''' count as text for "count", and "done" for every other jenis_query. The "select" branch uses
    ''' ComboBox1.Text to pick the columns each row gets, so the SQL must return the fields that
    ''' report type reads by name.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim Dataread As MySqlDataReader
        Dim status As String = ""
        Dim value_collectorname As String = ""
        Dim value_customer As String = ""

        Dim value_date As Date
        ' Closes any connection left open by an earlier call, so the Open below does not run on an
        ' already open connection.
        conn.Close()
        If konek_database() Then
            conn.Open()
            Dim cmd As New MySqlCommand(commandsql, conn)
            ' Parameters are bound by position: element i of nilai_analisa becomes @a<i>. The SQL
            ' text must use those exact names, and extra elements are simply unused.
            For i As Integer = 0 To nilai_analisa.Count - 1
                cmd.Parameters.AddWithValue("@a" & i, nilai_analisa(i))
            Next
            Select Case jenis_query
                Case "select"
                    ' Clearing first keeps numb equal to each new row's index, which the striping
                    ' and Tag assignment below rely on.
                    ListView1.Items.Clear()
                    Dataread = cmd.ExecuteReader
                    Dim numb As Integer = 0
                    Do While Dataread.Read
                        Select Case ComboBox1.Text
                            Case "Collection Achievement"
                                item = ListView1.Items.Add(Dataread.GetString("nomor_lhi"))
                                ' The text date is converted to Date implicitly, which depends on
                                ' the current culture. It is then reformatted as dd/MM/yyyy for
                                ' display.
                                value_date = Dataread.GetString("bank_date")
                                item.SubItems.Add(Format(value_date, "dd/MM/yyyy"))
                                item.SubItems.Add(Dataread.GetString("spv_code"))
                                item.SubItems.Add(Dataread.GetString("coordinator_code"))
                                item.SubItems.Add(Dataread.GetString("verificator_code"))
                                item.SubItems.Add(Dataread.GetString("collector_code"))
                                ' The second pipe-separated field of the collector lookup fills
                                ' the name column. A lookup result without a "|" makes
                                ' Split(...)(1) throw IndexOutOfRange.
                                value_collectorname = global1.collector_detail2(Dataread.GetString("collector_code"))
                                item.SubItems.Add(Split(value_collectorname, "|")(1))
                                item.SubItems.Add(Dataread.GetString("bank_number"))
                                value_date = Dataread.GetString("bank_date")
                                item.SubItems.Add(Format(value_date, "dd/MM/yyyy"))
                                ' The amount column is field 1 of the LHI detail string, formatted
                                ' with thousand separators by format_currency.
                                item.SubItems.Add(format_currency(Split(global1.collection_LHI_detail(Dataread.GetString("nomor_lhi")), "|")(1)))
                                ' Status codes "0" to "3" map to Process, Done, Reject and Cancel.
                                ' Any other code adds no sub-item, so that row ends one column
                                ' short.
                                If Dataread.GetString("status_LHI") = "0" Then
                                    item.SubItems.Add("Process")
                                ElseIf Dataread.GetString("status_LHI") = "1" Then
                                    item.SubItems.Add("Done")
                                ElseIf Dataread.GetString("status_LHI") = "2" Then
                                    item.SubItems.Add("Reject")
                                ElseIf Dataread.GetString("status_LHI") = "3" Then
                                    item.SubItems.Add("Cancel")
                                End If
                                ' The row's Tag holds the record's "nomor", so later actions on a
                                ' selected row can identify the record.
                                item.Tag = Dataread.GetString("nomor")
                                ListView1.Items.Item(numb).Tag = Dataread.GetString("nomor")
                            ' Uses the same column layout and status mapping as "Collection
                            ' Achievement"; only the SQL passed in differs.
                            Case "Rekap Collection"
                                item = ListView1.Items.Add(Dataread.GetString("nomor_lhi"))
                                value_date = Dataread.GetString("bank_date")
                                item.SubItems.Add(Format(value_date, "dd/MM/yyyy"))
                                item.SubItems.Add(Dataread.GetString("spv_code"))
                                item.SubItems.Add(Dataread.GetString("coordinator_code"))
                                item.SubItems.Add(Dataread.GetString("verificator_code"))
                                item.SubItems.Add(Dataread.GetString("collector_code"))
                                value_collectorname = global1.collector_detail2(Dataread.GetString("collector_code"))
                                item.SubItems.Add(Split(value_collectorname, "|")(1))
                                item.SubItems.Add(Dataread.GetString("bank_number"))
                                value_date = Dataread.GetString("bank_date")
                                item.SubItems.Add(Format(value_date, "dd/MM/yyyy"))
                                item.SubItems.Add(format_currency(Split(global1.collection_LHI_detail(Dataread.GetString("nomor_lhi")), "|")(1)))
                                If Dataread.GetString("status_LHI") = "0" Then
                                    item.SubItems.Add("Process")
                                ElseIf Dataread.GetString("status_LHI") = "1" Then
                                    item.SubItems.Add("Done")
                                ElseIf Dataread.GetString("status_LHI") = "2" Then
                                    item.SubItems.Add("Reject")
                                ElseIf Dataread.GetString("status_LHI") = "3" Then
                                    item.SubItems.Add("Cancel")
                                End If
                                item.Tag = Dataread.GetString("nomor")
                                ListView1.Items.Item(numb).Tag = Dataread.GetString("nomor")
                            Case "Collection Target"
                                ' Target reports show period, collector, invoice, category and the
                                ' jml_kwt and jml_acc counts, with only the total formatted as
                                ' currency.
                                item = ListView1.Items.Add(Dataread.GetString("month"))
                                item.SubItems.Add(Dataread.GetString("year"))
                                item.SubItems.Add(Dataread.GetString("collector_code"))
                                item.SubItems.Add(Dataread.GetString("collector_name"))
                                item.SubItems.Add(Dataread.GetString("invoice_number"))
                                item.SubItems.Add(Dataread.GetString("category"))
                                item.SubItems.Add(Dataread.GetString("jml_kwt"))
                                item.SubItems.Add(Dataread.GetString("jml_acc"))
                                item.SubItems.Add(format_currency(Dataread.GetString("total")))
                            Case "CA Collection Target"
                                ' Shows the due-date range (duedatemin to duedatemax) and five
                                ' weekly amounts plus a total, each formatted as currency.
                                item = ListView1.Items.Add(Dataread.GetString("periode"))
                                item.SubItems.Add(Dataread.GetString("bulan"))
                                item.SubItems.Add(Dataread.GetString("tahun"))
                                item.SubItems.Add(Dataread.GetString("code_collector"))
                                item.SubItems.Add(Dataread.GetString("nama_collector"))
                                value_date = Dataread.GetString("duedatemin")
                                item.SubItems.Add(Format(value_date, "dd/MM/yyyy"))
                                value_date = Dataread.GetString("duedatemax")
                                item.SubItems.Add(Format(value_date, "dd/MM/yyyy"))
                                item.SubItems.Add(format_currency(Dataread.GetString("week1")))
                                item.SubItems.Add(format_currency(Dataread.GetString("week2")))
                                item.SubItems.Add(format_currency(Dataread.GetString("week3")))
                                item.SubItems.Add(format_currency(Dataread.GetString("week4")))
                                item.SubItems.Add(format_currency(Dataread.GetString("week5")))
                                item.SubItems.Add(format_currency(Dataread.GetString("total")))
                            Case "Operational Collection Target"
                                item = ListView1.Items.Add(Dataread.GetString("month"))
                                item.SubItems.Add(Dataread.GetString("year"))
                                item.SubItems.Add(Dataread.GetString("collector_code"))
                                item.SubItems.Add(Dataread.GetString("collector_name"))
                                item.SubItems.Add(Dataread.GetString("invoice_number"))
                                item.SubItems.Add(Dataread.GetString("category"))
                                item.SubItems.Add(Dataread.GetString("jml_kwt"))
                                item.SubItems.Add(Dataread.GetString("jml_acc"))
                                item.SubItems.Add(format_currency(Dataread.GetString("total")))
                            Case "Outstanding Collection"
                                item = ListView1.Items.Add(Dataread.GetString("bulan"))
                                item.SubItems.Add(Dataread.GetString("tahun"))
                                item.SubItems.Add(Dataread.GetString("code_collector"))
                                item.SubItems.Add(Dataread.GetString("nama_collector"))
                                value_date = Dataread.GetString("duedatemin")
                                item.SubItems.Add(Format(value_date, "dd/MM/yyyy"))
                                item.SubItems.Add(Dataread.GetString("invoice_number"))
                                item.SubItems.Add(Dataread.GetString("customer_code"))
                                ' identitas_customer must hold at least four pipe fields. Fields 0
                                ' and 1 are joined with "/", and fields 2 and 3 with " - ". For
                                ' example, "A|B|C|D" shows as "A/B" and "C - D".
                                value_customer = Dataread.GetString("identitas_customer")
                                item.SubItems.Add(Split(value_customer, "|")(0) & "/" & Split(value_customer, "|")(1))
                                item.SubItems.Add(Split(value_customer, "|")(2) & " - " & Split(value_customer, "|")(3))
                                item.SubItems.Add(Dataread.GetString("category"))
                                item.SubItems.Add(format_currency(Dataread.GetString("total")))
                            Case "Outstanding Collection (Verif.)"
                                ' Same columns as "Outstanding Collection"; the filter label reads
                                ' "Verification Code" instead of "Collector Code".
                                item = ListView1.Items.Add(Dataread.GetString("bulan"))
                                item.SubItems.Add(Dataread.GetString("tahun"))
                                item.SubItems.Add(Dataread.GetString("code_collector"))
                                item.SubItems.Add(Dataread.GetString("nama_collector"))
                                value_date = Dataread.GetString("duedatemin")
                                item.SubItems.Add(Format(value_date, "dd/MM/yyyy"))
                                item.SubItems.Add(Dataread.GetString("invoice_number"))
                                item.SubItems.Add(Dataread.GetString("customer_code"))
                                value_customer = Dataread.GetString("identitas_customer")
                                item.SubItems.Add(Split(value_customer, "|")(0) & "/" & Split(value_customer, "|")(1))
                                item.SubItems.Add(Split(value_customer, "|")(2) & " - " & Split(value_customer, "|")(3))
                                item.SubItems.Add(Dataread.GetString("category"))
                                item.SubItems.Add(format_currency(Dataread.GetString("total")))
                            Case "Stock Opname Kwitansi"
                                ' Same column layout as the two outstanding reports.
                                item = ListView1.Items.Add(Dataread.GetString("bulan"))
                                item.SubItems.Add(Dataread.GetString("tahun"))
                                item.SubItems.Add(Dataread.GetString("code_collector"))
                                item.SubItems.Add(Dataread.GetString("nama_collector"))
                                value_date = Dataread.GetString("duedatemin")
                                item.SubItems.Add(Format(value_date, "dd/MM/yyyy"))
                                item.SubItems.Add(Dataread.GetString("invoice_number"))
                                item.SubItems.Add(Dataread.GetString("customer_code"))
                                value_customer = Dataread.GetString("identitas_customer")
                                item.SubItems.Add(Split(value_customer, "|")(0) & "/" & Split(value_customer, "|")(1))
                                item.SubItems.Add(Split(value_customer, "|")(2) & " - " & Split(value_customer, "|")(3))
                                item.SubItems.Add(Dataread.GetString("category"))
                                item.SubItems.Add(format_currency(Dataread.GetString("total")))
                            Case "Saldo Piutang"
                                ' One row per year and month, with receipt count and receivable
                                ' balance; month1 is passed through bulan with "angka" before
                                ' display.
                                item = ListView1.Items.Add(Dataread.GetString("year1"))
                                item.SubItems.Add(bulan(Dataread.GetString("month1"), "angka"))
                                item.SubItems.Add(Dataread.GetString("jml_kwitansi"))
                                item.SubItems.Add(format_currency(Dataread.GetString("piutang")))
                        End Select
                        ' Stripes the rows by index: even rows (0, 2, 4…) get light blue
                        ' 223,237,254, odd rows get white.
                        If numb Mod 2 = 0 Then
                            ListView1.Items.Item(numb).BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            ListView1.Items.Item(numb).BackColor = Color.White
                        End If
                        numb += 1
                    Loop
                    Dataread.Close()
                    cmd.Dispose()
                    status = "done"
                Case "count"
                    ' ExecuteScalar's object is converted to Integer implicitly. A query returning
                    ' no row gives Nothing, which becomes 0.
                    jumlah_record = cmd.ExecuteScalar
                    ' Str puts a leading space before non-negative numbers, so 42 is returned as "
                    ' 42".
                    status = Str(jumlah_record)
                    cmd.Dispose()
                Case "navigasi"
                    ' Computes the paging label and enables the navigation buttons from
                    ' jumlah_record against limit_awal, limit_akhir and interval. Example: 250
                    ' rows at limit_awal 100 and limit_akhir 200 falls in the "> limit_akhir"
                    ' case, shows "101 - 200 dari 250", and enables all four buttons.
                    jumlah_record = cmd.ExecuteScalar
                    ' When the offset is at or past the total, the label repeats the total three
                    ' times; with 0 rows this gives "0 - 0 dari 0". All buttons are disabled.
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
                    Else
                        ' This is the last page. With 250 rows at limit_awal 200 and limit_akhir
                        ' 300, the label shows "201 - 250 dari 250", first/previous are enabled
                        ' and next/last are disabled.
                        If jumlah_record >= limit_awal And jumlah_record <= limit_akhir Then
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
                            ' On the first page of a multi-page result, only next and last are
                            ' enabled.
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
                    End If
                    cmd.Dispose()
                    status = "done"
                Case Else
                    ' Any other jenis_query runs the statement through a reader that is closed
                    ' right away, and no rows are read.
                    Dataread = cmd.ExecuteReader
                    Dataread.Close()
                    cmd.Dispose()
                    status = "done"

            End Select
            ' Both conn and conn2 are closed on the success path, so the next call starts from a
            ' closed connection.
            conn.Close()
            conn2.Close()
        Else
            status = "fail"
        End If
        Return status
    End Function

    ''' <summary>
    ''' Formats a numeric string with thousand separators for grid columns. An empty string is
    ''' returned unchanged, and non-numeric input or "0" becomes "0".
    ''' </summary>
    Function format_currency(ByVal nilaitxt As String) As String
        If Len(nilaitxt) > 0 Then
            ' A leading "." causes every "." to be stripped, so ".5" becomes "5" before the
            ' numeric check.
            If nilaitxt.Substring(0, 1) = "." Then
                nilaitxt = Replace(nilaitxt, ".", "")
            End If
            If Not IsNumeric(nilaitxt) Or nilaitxt = "0" Then
                nilaitxt = "0"
            Else
                Dim newtxt As String
                Dim convertToDbl As Double
                ' Commas are removed before parsing, so input that is already formatted, like
                ' "1,500,000", parses back to 1500000.
                convertToDbl = Convert.ToDouble(Replace(nilaitxt, ",", ""))
                ' The "##,#" pattern groups thousands and has no decimal places, so any fraction
                ' is rounded away. Under a culture with a comma group separator, 1500000 becomes
                ' "1,500,000".
                newtxt = convertToDbl.ToString("##,#")
                If nilaitxt <> newtxt Then
                    nilaitxt = newtxt
                End If
            End If
        End If
        Return nilaitxt
    End Function

    ''' <summary>
    ''' Resets the collector filter and hides Button3, Button4 and Button5 on every change. Each
    ''' report type then shows only its own filters and buttons. ToolStripComboBox1, the status
    ''' filter, stays enabled only for Collection Achievement, Rekap Collection and Bukti
    ''' Rekapitulasi Penjualan.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        TextBox1.Text = ""
        Button3.Visible = False
        Button4.Visible = False
        Button5.Visible = False
        Select Case ComboBox1.Text
            Case "Collection Achievement"
                ComboBox4.Visible = False
                TextBox1.Visible = True
                Label4.Visible = True
                ComboBox3.Enabled = True
                Label4.Text = "Collector Code"
                ToolStripComboBox1.Enabled = True
            Case "Rekap Collection"
                ' Only this report offers the detail toggle. It is refilled on each selection, so
                ' the two items never duplicate, and it defaults to "Not Show Detail".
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
                ' ComboBox3 is enabled and then disabled again in this case, so it always ends
                ' disabled here.
                ComboBox3.Enabled = True
                Label4.Text = "Collector Code"
                ComboBox3.Enabled = False
                TextBox1.Visible = False
                ToolStripComboBox1.Enabled = False
                ' Button4 appears only for this report type. Button5 also needs field 2 of the
                ' permission Tag to be something other than "0".
                Button4.Visible = True
                If Split(Menu_Utama.ButtonItem88.Tag, "|")(2) = "0" Then
                    Button5.Visible = False
                Else
                    Button5.Visible = True
                End If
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
                ' For this report type, Button3 is gated by field 2 of the permission Tag, the
                ' same field autorisasi_user checks.
                If Split(Menu_Utama.ButtonItem88.Tag, "|")(2) = "0" Then
                    Button3.Visible = False
                Else
                    Button3.Visible = True
                End If
            Case "Outstanding Collection"
                ComboBox4.Visible = False
                Label4.Visible = True
                ComboBox3.Enabled = False
                Label4.Text = "Collector Code"
                ComboBox3.Enabled = False
                TextBox1.Visible = True
                ToolStripComboBox1.Enabled = False
            Case "Outstanding Collection (Verif.)"
                ComboBox4.Visible = False
                Label4.Visible = True
                ComboBox3.Enabled = False
                ' The same TextBox1 filter is relabeled here because this report filters by
                ' verifier rather than collector.
                Label4.Text = "Verification Code"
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
            ' Leaves both ComboBox3 and the status filter enabled, like Collection Achievement,
            ' but hides the code text box.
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
