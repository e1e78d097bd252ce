''' <summary>
''' View and print of the collection analysis screens (report_collection_analysis and its _back,
''' _back2 copies), which share their report list and the columns their execute_commandsql reads.
''' </summary>
Module analisa_koleksi

    ''' <summary>
    ''' The values of the last query sql_analisa built, as @a0, @a1 ...; the screens' execute_commandsql
    ''' hands them to the command.
    ''' </summary>
    Public nilai_analisa As New List(Of Object)

    Private Function p(ByVal nilai As Object) As String
        nilai_analisa.Add(nilai)
        Return "@a" & (nilai_analisa.Count - 1)
    End Function

    Private Function tgl(ByVal teks As String, Optional ByVal tambah As Integer = 0) As String
        Return DateTime.ParseExact(teks, "dd/MM/yyyy", Nothing).AddDays(tambah).ToString("yyyy-MM-dd")
    End Function

    ''' <summary>
    ''' The query of report laporan for the month of the cut-off row cutoff (checking_date), the
    ''' week minggu (0 to 4; 5 is the whole month), a collector (verificator) code, the status Tag
    ''' ("4" all) and the branch ("" or "ADM" all; the locked targets keep the branch as given).
    ''' Sets the report's columns on f. "" when the month has no cut-off row.
    ''' </summary>
    Function sql_analisa(ByVal f As Form, ByVal laporan As String, ByVal bulan As String, ByVal tahun As String, ByVal minggu As Integer, ByVal kode As String, ByVal status As String, ByVal cabang As String, ByVal cutoff As String) As String
        nilai_analisa.Clear()
        Dim t() As String = Split(cutoff, "|")
        If t(0) <> "1" Then
            MsgBox("Please check record of cut of date, data not found", vbInformation, "Information")
            Return ""
        End If
        ' A week without an end date ends with the month; week n starts the day after week n-1.
        For i As Integer = 4 To 8
            If t(i) = "" Then t(i) = t(3)
        Next
        Dim d1 As String = tgl(t(2))
        Dim d2 As String = tgl(t(3))
        If minggu >= 0 And minggu < 5 Then
            If minggu > 0 Then d1 = tgl(t(minggu + 3), 1)
            d2 = tgl(t(minggu + 4))
        End If
        Dim ym As String = Val(tahun) & Format(Val(global1.bulan(bulan, "huruf")), "00")
        Dim kunci As String = " where month = " & p(bulan) & " and year = " & p(tahun) & " and cabang = " & p(cabang & "")
        Dim cab As String = ""
        If cabang <> "" And cabang <> "ADM" Then cab = " like " & p(cabang & "-%")
        Dim nama As String = "ifnull((select nama_collector from operation_collector where kode_collector = b.collector_code limit 1), '')"
        ' How late the instalment (#) is in the month: CA due in it, CL a month before, TF two, CC more.
        Dim kategori As String = "case period_diff(" & p(ym) & ", date_format(#, '%Y%m')) when 0 then 'CA' when 1 then 'CL' when 2 then 'TF' else 'CC' end"
        Dim grid As String = ""
        Dim sql As String = ""
        Select Case laporan
            Case "Collection Achievement", "Rekap Collection"
                sql = "select * from entry_collection where bank_date >= " & p(d1) & " and bank_date <= " & p(d2)
                If status <> "4" Then sql &= " and status_LHI = " & p(status)
                If kode <> "" Then sql &= " and collector_code = " & p(kode)
                If cab <> "" Then sql &= " and nomor" & cab
                sql &= " order by nomor_lhi, bank_date"
            Case "Collection Target"
                ' What each collector has to collect in the month: the printed instalments due by
                ' then and still open at its start, by how late they are.
                grid = "_collection_target"
                sql = "select " & p(bulan) & " as month, " & p(tahun) & " as year, b.collector_code, " & nama & " as collector_name, '' as invoice_number, " & Replace(kategori, "#", "b.due_date") & " as category, count(*) as jml_kwt, count(distinct b.customer_code) as jml_acc, sum(b.balance + if(date_format(b.collection_date, '%Y%m') >= " & p(ym) & ", b.pay, 0)) as total from billing_detail b where b.kuitansi_number <> '' and b.installment <> 1 and date_format(b.due_date, '%Y%m') <= " & p(ym) & " and (b.balance <> 0 or date_format(b.collection_date, '%Y%m') >= " & p(ym) & ")"
                If cab <> "" Then sql &= " and b.nomor_sales_order" & cab
                sql &= " group by b.collector_code, category order by b.collector_code, category"
            Case "Operational Collection Target"
                ' The target locked for the month, also under the names the _back copies read;
                ' report_collection_analysis lists it in the collection-target layout.
                grid = "_operational_collection_target"
                If TypeOf f Is report_collection_analysis Then grid = "_collection_target"
                sql = "select *, concat(month, ' ', year) as periode, month as bulan, year as tahun, collector_code as code_collector, collector_name as nama_collector, '9998-12-31' as duedatemin, 0 as week1, 0 as week2, 0 as week3, 0 as week4, 0 as week5, if(category = 'CA', total, 0) as CA, if(category = 'CL', total, 0) as CL, if(category = 'TF', total, 0) as TF, if(category = 'CC', total, 0) as CC from collection_target_key" & kunci
                If kode <> "" Then sql &= " and collector_code = " & p(kode)
                sql &= " order by collector_code, category"
            Case "CA Collection Target"
                ' What each collector collected, week by week, of the instalments due in the month.
                grid = "_ca_collection_target"
                sql = "select " & p(t(2) & " - " & t(3)) & " as periode, " & p(bulan) & " as bulan, " & p(tahun) & " as tahun, b.collector_code as code_collector, " & nama & " as nama_collector, min(i.due_date) as duedatemin, max(i.due_date) as duedatemax, '' as invoice_number"
                For w As Integer = 1 To 5
                    sql &= ", sum(if(b.bank_date " & If(w = 1, ">= " & p(tgl(t(2))), "> " & p(tgl(t(w + 2)))) & " and b.bank_date <= " & p(tgl(t(w + 3))) & ", i.pay, 0)) as week" & w
                Next
                sql &= ", sum(i.pay) as total from entry_collection b, entry_collection_item i where i.nomor = b.nomor and b.status_LHI = '1' and b.bank_date >= " & p(tgl(t(2))) & " and b.bank_date <= " & p(tgl(t(3))) & " and date_format(i.due_date, '%Y%m') = " & p(ym)
                If kode <> "" Then sql &= " and b.collector_code = " & p(kode)
                If cab <> "" Then sql &= " and b.nomor" & cab
                sql &= " group by b.collector_code"
            Case "Outstanding Collection", "Outstanding Collection (Verif.)"
                ' The outstanding locked with the month's target.
                grid = "_outstanding_collection"
                sql = "select * from outstanding_collection_lock" & kunci
                If kode <> "" And laporan = "Outstanding Collection" Then sql &= " and code_collector = " & p(kode)
                If kode <> "" And laporan <> "Outstanding Collection" Then sql &= " and customer_code in (select customer_code from outstanding_collection_detail_lock" & kunci & " and verificator_code = " & p(kode) & ")"
                sql &= " order by code_collector, customer_code"
            Case "Stock Opname Kwitansi"
                ' The printed kwitansi still open, by collector and invoice.
                grid = "_outstanding_collection"
                sql = "select " & p(bulan) & " as bulan, " & p(tahun) & " as tahun, b.collector_code as code_collector, " & nama & " as nama_collector, min(b.due_date) as duedatemin, b.invoice_number, b.customer_code, concat(c.customer_name_mrs, '|', c.customer_name_mr, '|', c.address1, '|', c.location_text) as identitas_customer, " & Replace(kategori, "#", "min(b.due_date)") & " as category, sum(b.balance) as total from billing_detail b, customer c where c.customer_code = b.customer_code and b.kuitansi_number <> '' and b.cetak_kwitansi = 'true' and b.balance <> 0 and date_format(b.due_date, '%Y%m') <= " & p(ym)
                If kode <> "" Then sql &= " and b.collector_code = " & p(kode)
                If cab <> "" Then sql &= " and b.nomor_sales_order" & cab
                sql &= " group by b.collector_code, b.invoice_number, b.customer_code"
            Case "Saldo Piutang"
                grid = "_saldo_piutang"
                sql = "select year(due_date) as year1, month(due_date) as month1, count(*) as jml_kwitansi, sum(balance) as piutang from billing_detail where kuitansi_number <> '' and balance <> 0 and due_date <= " & p(tgl(t(3)))
                If cab <> "" Then sql &= " and nomor_sales_order" & cab
                sql &= " group by year1, month1 order by year1, month1"
            Case "Bukti Rekapitulasi Penjualan"
                ' The delivered sales of the period by term and category, net and tax as the sales
                ' analysis takes them from the item's taxable rate.
                grid = "_bukti_rekapitulasi_penjualan"
                sql = "select year(a.deli_date) as tahun, " & p(bulan) & " as bulan, " & p(d1 & " - " & d2) & " as periode, b.code_term as interval_step, b.category, sum(b.quantity * b.unit_price) as gross, sum(b.quantity * b.unit_price - b.total) as discount, sum(round(100 / (100 + b.taxable) * b.total)) as netto, sum(b.total - round(100 / (100 + b.taxable) * b.total)) as ppn, sum(b.total) as total from entry_actual_of_sales a, entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= " & p(d1) & " and a.deli_date <= " & p(d2)
                If status <> "4" Then sql &= " and a.status_actual_of_sales = " & p(status)
                If cab <> "" Then sql &= " and a.nomor_sales_order" & cab
                sql &= " group by year(a.deli_date), b.code_term, b.category"
        End Select
        CallByName(f, "DataGrid_datafield" & grid, CallType.Method)
        Return sql
    End Function

    ''' <summary>
    ''' Prints the rows of sql: Bukti Rekapitulasi Penjualan in its report class, the other reports
    ''' in the screen's report file.
    ''' </summary>
    Sub cetak_analisa(ByVal laporan As String, ByVal sql As String)
        Dim ds As New DataSet
        conn.Close()
        conn.Open()
        Dim da As New MySqlDataAdapter(sql, conn)
        For i As Integer = 0 To nilai_analisa.Count - 1
            da.SelectCommand.Parameters.AddWithValue("@a" & i, nilai_analisa(i))
        Next
        da.Fill(ds)
        conn.Close()
        Dim rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument
        If laporan = "Bukti Rekapitulasi Penjualan" Then
            rpt = New report_collection_analysis_brp
        Else
            rpt = New CrystalDecisions.CrystalReports.Engine.ReportDocument
            rpt.Load(App_Path() & "report_collection_analysis.rpt")
        End If
        rpt.SetDataSource(ds)
        form_cetak.Tag = ""
        form_cetak.CrystalReportViewer2.ReportSource = rpt
        logging("Print Of Collection Analysis [" & laporan & "]")
        form_cetak.ShowDialog()
    End Sub

End Module
