' Builds a collector pay report for one month when the button is clicked, in up to three sections
' chosen by CheckBox1, CheckBox2 and CheckBox3: incentive per locked receipt, other incentive per
' counted receipt, and a monthly bonus from achievement against target. Each section handles
' either every row of operation_collector, when ComboBox1 reads "all", or only the collector coded
' in ComboBox1. Detail rows go to ListView4 and summary rows to ListView2. Nested readers run on
' three shared connections. co follows ListView4 row positions, and summary_filled_by decides
' whether a later section appends summary rows or updates them. A last pass totals each summary
' row.
Imports MySql.Data.MySqlClient

Partial Public Class incentive_bonus_collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs everything in one pass and in a fixed order: incentive, other incentive, bonus, then
    ''' the summary totals. The order matters because the other incentive and bonus sections update
    ''' ListView2 rows that earlier sections made, and each section continues co from where the
    ''' previous one stopped. The target lock check runs before the wait screen is shown, so a
    ''' refused lock ends the click without that screen ever appearing.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' batas is the number of category rows the grouped receipt query returned for the current
        ' collector, and it bounds every later loop over the arrays. co is the ListView4 index
        ' that the code styles and, in the bonus section, reads back. cc is reused as a loop index
        ' by every section, and co2 walks the positions of one "|" list.
        Dim batas, cc, co, co2, count_custom, tot_batas As Integer
        ' tot_batas3 and tot_batas4 count the paid and the failed receipts of one scheme row and
        ' are zeroed after each row. total_ic_pay2 and tot_batas2 add those counts up over all
        ' scheme rows of a collector.
        Dim tot_batas2, tot_batas3, tot_batas4, total_ic_pay2 As Integer
        ' inc_total sums the Total Incentive values of one collector's scheme rows. It appears
        ' formatted on the collector's Total All line and again in column 2 of that collector's
        ' ListView2 row.
        Dim tot_custom, inc_total As Double
        ' Up to three readers are open together: rd over the collector list, rd2 over the
        ' per-collector query, and rd3 over scheme or count lookups. A MySqlConnection carries
        ' only one open reader at a time, so each nesting level runs on its own connection: conn3,
        ' conn and conn2.
        Dim rd, rd2, rd3 As MySqlDataReader
        Dim cmd, cmd2, com As MySqlCommand
        Dim sSQL, sSQL2, sSQL3 As String
        Dim periode_tahun1 As Integer
        ' periode_bulan1 is the chosen month in two digits. Appended to the year text, it forms
        ' the yyyymm key that the queries compare with DATE_FORMAT(..., '%Y%m'). periode_tahun1
        ' and periode_bulan2 are moved back from the chosen period as shown further down.
        Dim periode_bulan1, periode_bulan2, operator_str, debt_amount, batas_install, bayar_status As String
        ' nomor_type keeps the nomor of the last scheme row read for the current receipt. It is
        ' written by every row read and is meaningful only when bonus_temp ends True.
        Dim nomor_type As Integer
        ' bonus_temp tells whether any scheme row matched the current receipt's amount. It is
        ' reset before each receipt's lookup.
        Dim bonus_temp As Boolean
        ' ic_pay is the position of the current receipt inside the "|" lists of one category row.
        ' The same position is used in the total, payment-marker and installment lists.
        Dim ic_pay As Integer
        ' summary_filled_by starts at 0 on every click, so which section owns the ListView2 rows
        ' is decided afresh on each run.
        Dim summary_filled_by As Byte
        ' Slot i of each array holds one row of the grouped receipt query, that is, one category.
        ' Each slot is a "|"-joined list, and position k of arr_total, arr_bayar_status and
        ' arr_ins describes the same receipt. Both the matching loop and the counting loop rely on
        ' that alignment.
        Dim arr_customer_code(10), arr_collector_code(10), arr_total(10), arr_bayar_status(10), arr_kuitansi(10), arr_ins(10), arr_category(10) As String 'dynamic arr
        Dim splasj As Class_splash
        ' arr_id1 has the same 11 slots as the other arrays, and slot i lines up with category
        ' slot i.
        Dim arr_id1(10) As String

        ' Counters start at zero on every click. co = 0 matches the emptied ListView4, whose next
        ' row will be index 0.
        cc = 0
        co = 0
        batas = 0
        tot_custom = 0
        tot_batas = 0
        inc_total = 0
        summary_filled_by = 0
        count_custom = 0
        ' Both result lists are emptied so that row positions and summary rows refer only to this
        ' run. ListView3, the target list, is cleared later and only by the bonus section.
        ListView2.Items.Clear()
        ListView4.Items.Clear()
        ' VB converts the year text to Integer here. Text that is not a number raises
        ' InvalidCastException before the wait screen and the Try further down.
        periode_tahun1 = TextBox2.Text
        ' The code uses bulan's result as a month number in text form. A one-character result is
        ' padded to two characters just below.
        periode_bulan1 = bulan(ComboBox11.Text, "huruf")
        periode_bulan2 = bulan(ComboBox11.Text, "huruf")
        ' A one-character month such as "3" becomes "03". The year text followed by periode_bulan1
        ' is then a six-character key for a four-digit year, four characters of year and two of
        ' month, matching the %Y%m form the SQL compares against.
        If Len(periode_bulan1) = 1 Then
            periode_bulan1 = "0" & periode_bulan1
        End If
        ' Moves periode_bulan2 and periode_tahun1 back. "1" wraps to "12" and the year drops by
        ' one. A one-character month such as "5" becomes "04", because - binds tighter than &: "5"
        ' - 1 is evaluated as 4 before the "0" is prefixed.
        If periode_bulan2 = "1" Then
            periode_bulan2 = "12"
            periode_tahun1 = periode_tahun1 - 1
        Else
            If Len(periode_bulan2) = 1 Then
                periode_bulan2 = "0" & periode_bulan2 - 1
            End If
        End If 'buat bulan 2 digit 

        'lock target check if not
        If CheckBox1.Checked = True Then
            Dim lock_count As Object
            ' Counts outstanding_collection_lock rows for the period and branch. The month is
            ' matched with the raw ComboBox11 text and the year with TextBox2. The locked-receipt
            ' query further down binds these same two values to a.month and a.year.
            sSQL = "select count(*) from  outstanding_collection_lock where (month = @month and " _
            & " year = @year) and cabang = @cabang"
            ' A failed open or a failed query is reported and ends the click. The wait screen has
            ' not been shown yet, so there is no screen to close on this path.
            Try
                ' conn is opened only when it is not already open, since other code on the form
                ' can leave it open.
                If conn.State <> ConnectionState.Open Then conn.Open()
                ' Using disposes the command as soon as the count has been read.
                Using lock_cmd As New MySqlCommand(sSQL, conn)
                    lock_cmd.Parameters.AddWithValue("@month", ComboBox11.Text)
                    lock_cmd.Parameters.AddWithValue("@year", TextBox2.Text)
                    lock_cmd.Parameters.AddWithValue("@cabang", kode_branc)
                    ' count(*) without GROUP BY always yields exactly one row, so ExecuteScalar
                    ' returns a number, which is 0 when no lock exists.
                    lock_count = lock_cmd.ExecuteScalar()
                End Using
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
                Exit Sub
            End Try
            ' Only a count of zero stops here. Exit Sub ends the whole click, so the other
            ' incentive and bonus sections do not run either, even when their boxes are checked.
            If Convert.ToInt64(lock_count) <> 0 Then
            Else
                MsgBox("Sorry Cannot be executed, Lock Collection Target first", MsgBoxStyle.Information, "Information")
                ' conn is closed before leaving, because no later step of this click will use it.
                conn.Close()
                Exit Sub
            End If
        End If
        'end

        'For Incentive
        splasj = New Class_splash
        ' The wait screen opens only after the lock check has passed. From here on, every path
        ' runs through the Finally at the end of the method.
        splasj.ShowWaitScreen("Please Wait ")
        Try
        ' The incentive section needs CheckBox1 and a non-empty ComboBox1. With ComboBox1 empty,
        ' the section is skipped without a message, even though the lock check above has already
        ' run.
        If CheckBox1.Checked = True Then
            If ComboBox1.Text <> "" Then
                Dim total_ic_pay3, tot_ic_pay As Double
                Dim per_kwitansi As Boolean
                ' These totals are reset once per click. The all-collectors branch zeroes
                ' total_ic_pay2 and tot_batas2 again for each collector, and tot_batas3 and
                ' tot_batas4 are zeroed after each scheme row.
                total_ic_pay3 = 0
                tot_ic_pay = 0
                tot_batas3 = 0
                tot_batas4 = 0
                total_ic_pay2 = 0
                tot_batas2 = 0

                ' Every ListView4 row is given nine cells, the text plus eight subitems, so the
                ' three sections share one column layout. This title row takes index co, which is
                ' 0 when the incentive section runs.
                item4 = ListView4.Items.Add("Incentive [ " & ComboBox11.Text & " " & TextBox2.Text & " ] :")
                item4.SubItems.Add("")
                item4.SubItems.Add("")
                item4.SubItems.Add("")
                item4.SubItems.Add("")
                item4.SubItems.Add("")
                item4.SubItems.Add("")
                item4.SubItems.Add("")
                item4.SubItems.Add("")
                ' Items.Item(co) is the title row just added, because co equals the row count
                ' before the add.
                ListView4.Items.Item(co).Font = New Font(ListView4.Font, FontStyle.Bold)

                ' These are the column titles of the incentive table. The scheme lines and Total
                ' All lines below fill the same nine columns in the same order.
                item4 = ListView4.Items.Add("Collector")
                item4.SubItems.Add("Category")
                item4.SubItems.Add("Value Range")
                item4.SubItems.Add("Installment")
                item4.SubItems.Add("Incentive @ Kwitansi")
                item4.SubItems.Add("Failed @ Kwitansi")
                item4.SubItems.Add("Count Of Kwitansi")
                item4.SubItems.Add("Failed Of Kwitansi")
                item4.SubItems.Add("Total Incentive")

                ' co now names the header row. From here on, co is kept equal to the index of the
                ' last added row, and the styling after each Total All line relies on that.
                co = co + 1 'for row 
                ' The header row gets its own colours; later lines keep the list's defaults unless
                ' styled explicitly.
                ListView4.Items.Item(co).BackColor = Color.BlueViolet
                ListView4.Items.Item(co).ForeColor = Color.White
                ListView4.Items.Item(co).Font = New Font(ListView4.Font, FontStyle.Bold)
                ' conn may have been closed by the lock check, so it is reopened here if needed.
                If conn.State <> ConnectionState.Open Then conn.Open()

                ' incentive_bonus_collector_penampung is emptied at the start of each incentive
                ' run. TRUNCATE returns no rows, and the reader is closed at once because conn
                ' cannot run another command while a reader on it is still open.
                sSQL = "truncate incentive_bonus_collector_penampung"
                cmd = New MySqlCommand(sSQL, conn)
                rd2 = cmd.ExecuteReader
                rd2.Close()
                cmd.Dispose()

                ' With "all", every operation_collector row, in kode_collector order, gets its own
                ' block: one line per scheme row, a Total All line and one ListView2 summary row.
                If ComboBox1.Text = "all" Then
                    per_kwitansi = True
                    ' conn3 carries the collector list for the whole loop, which leaves conn and
                    ' conn2 free for the queries run per collector.
                    If conn3.State <> ConnectionState.Open Then conn3.Open()
                    sSQL3 = "select * from operation_collector order by kode_collector"
                    com = New MySqlCommand(sSQL3, conn3)
                    rd = com.ExecuteReader
                    ' Each pass handles one collector. rd stays open until the last collector is
                    ' done, because every line of the block reads kode_collector or nama_collector
                    ' from it.
                    While rd.Read
                        ' conn is closed at the end of each collector, so it is reopened here at
                        ' the start of the next one.
                        If conn.State <> ConnectionState.Open Then conn.Open()
                        ' The arrays and the Total All sums are cleared per collector so a previous
                        ' collector's categories, nomor lists and totals do not leak into this one.
                        ' Each array holds 11 slots (0 to 10), so more than 11 category rows would
                        ' raise IndexOutOfRangeException.
                        ReDim arr_customer_code(10), arr_collector_code(10), arr_total(10), arr_bayar_status(10), arr_kuitansi(10), arr_ins(10), arr_category(10), arr_id1(10)
                        inc_total = 0
                        total_ic_pay2 = 0
                        tot_batas2 = 0

                        count_custom = cc
                        sSQL = "select GROUP_CONCAT(customer_code SEPARATOR '|') as customer2," _
                            & "   collector_code," _
                            & "  GROUP_CONCAT(invoice1 SEPARATOR '|') as invoice2,   " _
                            & " GROUP_CONCAT(debet1 SEPARATOR '|') as debet2 ,  " _
                            & " GROUP_CONCAT(bayar1 SEPARATOR '|') as bayar2 ,  " _
                            & " GROUP_CONCAT(kuitansi1 SEPARATOR '|') as kuitansi2,  " _
                            & " GROUP_CONCAT(installment1 SEPARATOR '|') as installment2,  " _
                            & " category  from (" _
                            & "  select 	customer_code, collector_code," _
                            & "  GROUP_CONCAT(invoice_number SEPARATOR '|') as invoice1," _
                            & "  GROUP_CONCAT(dbt SEPARATOR '|') as debet1 ," _
                            & "  GROUP_CONCAT(bat SEPARATOR '|') as bayar1 ," _
                            & "  GROUP_CONCAT(kui_number SEPARATOR '|') as kuitansi1," _
                            & "  GROUP_CONCAT(ins_ment SEPARATOR '|') as installment1," _
                            & "  max(duedatemax) as maxduedate," _
                            & "  min(duedatemin) as minduedate," _
                            & "  (case when (ins_ment = 1 ) then 'DP' " _
                            & "  when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) > 0 ) then ''" _
                            & "   when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = 0 and DATE_FORMAT(max(duedatemax),'%Y%m') = '" & TextBox2.Text & periode_bulan1 & "' ) then 'CA' " _
                            & "  when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = 0 and DATE_FORMAT(max(duedatemax),'%Y%m') <> '" & TextBox2.Text & periode_bulan1 & "' and PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),'" & TextBox2.Text & periode_bulan1 & "') = -1 ) then 'CL' " _
                            & "  when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = 0 and DATE_FORMAT(max(duedatemax),'%Y%m') <> '" & TextBox2.Text & periode_bulan1 & "' and PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),'" & TextBox2.Text & periode_bulan1 & "') = -2 ) then 'TF' " _
                            & "  when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = 0 and DATE_FORMAT(max(duedatemax),'%Y%m') <> '" & TextBox2.Text & periode_bulan1 & "' and PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),'" & TextBox2.Text & periode_bulan1 & "') <= -3 ) then 'CC' " _
                            & "  when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = -1 ) then 'CL'" _
                            & " when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = -2 ) then 'TF' " _
                            & "  when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) <= -3 ) then 'CC' end) as category  " _
                            & " from (" _
                            & "  select 	customer_code,  collector_code, " _
                            & " invoice_number, " _
                            & "  GROUP_CONCAT(debet SEPARATOR '|') as dbt," _
                            & " GROUP_CONCAT(bayar_ato_tidak SEPARATOR '|') as bat," _
                            & " GROUP_CONCAT(kuitansi_number SEPARATOR '|') as kui_number," _
                            & "  GROUP_CONCAT(installment SEPARATOR '|') as ins_ment," _
                            & "  min(due_date) as duedatemin," _
                            & "  max(due_date) as duedatemax" _
                            & "  from(" _
                            & "  select customer_code,  due_date,  collector_code,  invoice_number,  debet, " _
                            & " (select ifnull((select ifnull(bank_date,0) as tot_pay from entry_collection a,entry_collection_item b where a.nomor=b.nomor and b.kwitansi_number = kuitansi_number and (DATE_FORMAT(a.bank_date,'%Y%m') = '" & TextBox2.Text & periode_bulan1 & "' or DATE_FORMAT(a.bank_date,'%Y%m') = '" & periode_tahun1 & periode_bulan2 & "') limit 1) ,'0')) as bayar_ato_tidak  , " _
                            & " kuitansi_number,  installment  " _
                            & "  from outstanding_collection_lock " _
                            & " collector_code = '" & rd.GetString("kode_collector") & "' " _
                            & " and kuitansi_number <> '' " _
                            & " and installment <> 1 " _
                            & "  and (DATE_FORMAT(due_date,'%Y%m') <= '" & TextBox2.Text & periode_bulan1 & "') " _
                            & "  and (DATE_FORMAT(collection_date,'%Y%m') >= DATE_FORMAT(due_date,'%Y%m') or collection_date = '0000-00-00')  " _
                            & "  and ((debet <> kredit and ( collection_date = '0000-00-00' or DATE_FORMAT(collection_date,'%Y%m') <= '" & TextBox2.Text & periode_bulan1 & "' )) or (debet = kredit and ( collection_date = '0000-00-00' or DATE_FORMAT(collection_date,'%Y%m') = '" & TextBox2.Text & periode_bulan1 & "' )) or (debet = kredit and cn_pay <> 0 and cn_pay + pay = kredit and ( collection_date <> '0000-00-00' and (DATE_FORMAT(collection_date,'%Y%m') >= '" & TextBox2.Text & periode_bulan1 & "' and DATE_FORMAT(due_date,'%Y%m') <= '" & TextBox2.Text & periode_bulan1 & "')) and (select ifnull(1,0) as tot_pay from entry_credit_notes where invoice_number = billing_detail.invoice_number and DATE_FORMAT(credit_note_date,'%Y%m') >= '" & TextBox2.Text & periode_bulan1 & "') = 1) or DATE_FORMAT(due_date,'%Y%m') = '" & TextBox2.Text & periode_bulan1 & "' ) " _
                            & "  and (((balance + pay)  <> 0) or ((balance = 0 and pay = 0) and DATE_FORMAT(due_date,'%Y%m') <= '" & TextBox2.Text & periode_bulan1 & "' and (select ifnull(1,0) as tot_pay from entry_credit_notes where invoice_number = billing_detail.invoice_number and DATE_FORMAT(credit_note_date,'%Y%m') >= '" & TextBox2.Text & periode_bulan1 & "') = 1))  " _
                            & " ) as tbl1 " _
                            & "  group by invoice_number  " _
                            & " ) as tbl2 " _
                            & "  group by customer_code, collector_code  " _
                            & " ) as tbl3 " _
                            & "  group by category  "

                        ' Reads one collector's locked receipts and groups them by the category
                        ' stored on the matching outstanding_collection_lock row. Each result row
                        ' is one category, with "|"-joined lists of customers, invoices, totals,
                        ' payment markers, receipt numbers and installments. Detail and header
                        ' rows are joined on customer, month, year and branch. The branch is
                        ' matched as a substring through LIKE CONCAT('%', @cabang, '%').
                        sSQL = "select GROUP_CONCAT(customer_code SEPARATOR '|') as customer2," _
                            & "   collector_code," _
                            & "  GROUP_CONCAT(invoice_number SEPARATOR '|') as invoice2,   " _
                            & " GROUP_CONCAT(total SEPARATOR '|') as debet2 ,  " _
                            & " GROUP_CONCAT(bayar_ato_tidak SEPARATOR '|') as bayar2 ,  " _
                            & " GROUP_CONCAT(kwitansi_number SEPARATOR '|') as kuitansi2,  " _
                            & " GROUP_CONCAT(installment SEPARATOR '|') as installment2,  " _
                            & " category  from (" _
                            & "  select a.customer_code,a.collector_code,a.invoice_number,a.kwitansi_number, b.category ,a.total," _
                            & " (select ifnull((select ifnull(bank_date,0) as tot_pay from entry_collection c,entry_collection_item d where c.nomor=d.nomor and (d.kwitansi_number = a.kwitansi_number and d.invoice_number = a.invoice_number ) and (DATE_FORMAT(c.bank_date,'%Y%m') = @ym) limit 1) ,'0')) as bayar_ato_tidak, a.installment " _
                            & " from outstanding_collection_detail_lock a , outstanding_collection_lock b where (a.customer_code = b.customer_code and a.month =b.month and a.year =b.year and a.cabang=b.cabang) and a.month = @month and a.year = @year" _
                            & " and a.cabang like CONCAT('%', @cabang, '%') " _
                            & "and a.collector_code = @collector ) as tbl3 " _
                            & "  group by category"

                        cmd = New MySqlCommand(sSQL, conn)
                        ' @ym is the six-character yyyymm key. bayar_ato_tidak takes the bank_date
                        ' of a collection entry with the same receipt and invoice number whose
                        ' bank date falls in that month, or '0' when there is none. So only a
                        ' payment banked in the chosen month marks a receipt as paid, and the
                        ' loops below treat "0" as unpaid.
                        cmd.Parameters.AddWithValue("@ym", TextBox2.Text & periode_bulan1)
                        ' The month parameter is the raw ComboBox11 text, as in the lock check, so
                        ' it must match the way the lock tables store the month.
                        cmd.Parameters.AddWithValue("@month", ComboBox11.Text)
                        cmd.Parameters.AddWithValue("@year", TextBox2.Text)
                        ' The same branch value also bounded the lock check, where it was compared
                        ' exactly; here it is compared as a substring.
                        cmd.Parameters.AddWithValue("@cabang", kode_branc)
                        ' The collector comes from the outer reader, so the query covers only the
                        ' collector of the current loop pass.
                        cmd.Parameters.AddWithValue("@collector", rd.GetString("kode_collector"))
                        rd2 = cmd.ExecuteReader
                        ' batas restarts at 0, so this collector's category rows fill the arrays
                        ' from slot 0.
                        batas = 0

                        ' MySqlDataReader.GetString throws on a NULL column. A category row whose
                        ' category or any of its lists is NULL therefore ends the run through the
                        ' Finally.
                        Do While rd2.Read
                            arr_customer_code(batas) = rd2.GetString("customer2")
                            arr_collector_code(batas) = rd2.GetString("collector_code")
                            arr_total(batas) = rd2.GetString("debet2")
                            arr_bayar_status(batas) = rd2.GetString("bayar2")
                            arr_kuitansi(batas) = rd2.GetString("kuitansi2")
                            arr_ins(batas) = rd2.GetString("installment2")
                            arr_category(batas) = rd2.GetString("category")
                            batas = batas + 1
                        Loop
                        ' The reader is closed before conn runs the scheme list query further
                        ' down.
                        rd2.Close()
                        cmd.Dispose()
                        ' The scheme lookups run on conn2, because conn3 still holds the open
                        ' collector reader.
                        If conn2.State <> ConnectionState.Open Then conn2.Open()
                        ' Runs once per category row. With no locked receipts, batas is 0, the
                        ' loop does nothing, and every scheme line below ends with zero counts.
                        For cc = 0 To batas - 1

                            ' The three lists of this category are copied once, and each receipt
                            ' then indexes them by ic_pay.
                            debt_amount = arr_total(cc)
                            batas_install = arr_ins(cc)
                            bayar_status = arr_bayar_status(cc)

                            ' One pass per receipt. The element count of the installment list is
                            ' the receipt count, and ic_pay picks the same position in the total
                            ' and payment-marker lists. For the installment list "2|3|5", ic_pay
                            ' runs 0, 1 and 2.
                            For ic_pay = 0 To batas_install.Split("|").Length - 1

                                ' Finds the scheme rows of the incentive number chosen in
                                ' ComboBox5 for this category whose installment band contains the
                                ' receipt's installment. With mulai_angsuran 2 and sampai_angsuran
                                ' 6, installment 3 qualifies and installment 7 does not.
                                sSQL2 = "select * from scheme_incentive_collector where incentive_number = @incentive_number and category = @category and (mulai_angsuran <= @installment and sampai_angsuran >= @installment )"

                                ' A new command is built for each receipt, because the category
                                ' and installment parameters change every time.
                                cmd2 = New MySqlCommand(sSQL2, conn2)
                                cmd2.Parameters.AddWithValue("@incentive_number", ComboBox5.Text)
                                cmd2.Parameters.AddWithValue("@category", arr_category(cc))
                                cmd2.Parameters.AddWithValue("@installment", Split(arr_ins(cc), "|")(ic_pay))
                                rd3 = cmd2.ExecuteReader
                                ' bonus_temp is reset for each receipt, so a match is never
                                ' carried over from the previous receipt.
                                bonus_temp = False
                                ' Rows arrive in server order, because the query has no ORDER BY.
                                ' The first row whose value test passes is taken, and Exit Do
                                ' leaves nomor_type set to that row's nomor. When the value bands
                                ' of several rows overlap, the order in which rows arrive decides
                                ' the match.
                                Do While rd3.Read

                                    ' VB converts the nomor text to Integer. nomor_type is
                                    ' overwritten by every row read, so it names the matching row
                                    ' only when bonus_temp ends True.
                                    nomor_type = rd3.GetString("nomor")
                                    ' operator_value_kuitansi picks the value test. A value other
                                    ' than the five handled below leaves the row unmatched, and
                                    ' the next row is tried.
                                    operator_str = rd3.GetString("operator_value_kuitansi")
                                    If operator_str = "<" Then
                                        ' Value test "<": value_kuitansi_bawah <= amount <
                                        ' value_kuitansi_atas. The amount is text from the split
                                        ' list, and VB converts it to Double for the comparison.
                                        ' With bounds 0 and 500000, an amount of 300000 matches
                                        ' and an amount of exactly 500000 does not.
                                        If Split(debt_amount, "|")(ic_pay) >= rd3.GetDouble("value_kuitansi_bawah") And Split(debt_amount, "|")(ic_pay) < rd3.GetDouble("value_kuitansi_atas") Then
                                            ' The payment marker at the same position decides the
                                            ' case. "0" means no payment was banked in the chosen
                                            ' month; a bank date means the receipt was paid.
                                            Select Case Split(bayar_status, "|")(ic_pay)
                                                Case "0"
                                                    If rd3.GetString("non_target_per") = "kwitansi" Then
                                                        tot_ic_pay = tot_ic_pay - rd3.GetDouble("incentive")
                                                    Else
                                                        per_kwitansi = False
                                                    End If
                                                    ' bonus_temp is set for unpaid and paid receipts
                                                    ' alike, because the report counts both. The payment
                                                    ' marker decides later, in the counting loop,
                                                    ' whether the receipt counts as earned or as failed.
                                                    bonus_temp = True
                                                    Exit Do
                                                Case Else
                                                    If rd3.GetString("incentive_per") = "kwitansi" Then
                                                        tot_ic_pay = tot_ic_pay + rd3.GetDouble("incentive")
                                                    Else
                                                        per_kwitansi = False
                                                    End If
                                                    bonus_temp = True
                                                    Exit Do
                                            End Select

                                        End If

                                    ElseIf operator_str = ">" Then
                                        ' Value test ">": only the upper bound counts, amount >
                                        ' value_kuitansi_atas, and value_kuitansi_bawah is
                                        ' ignored. With an upper bound of 1000000, 1000001 matches
                                        ' and 1000000 does not.
                                        If Split(debt_amount, "|")(ic_pay) > rd3.GetDouble("value_kuitansi_atas") Then
                                            Select Case Split(bayar_status, "|")(ic_pay)
                                                Case "0"

                                                    If rd3.GetString("non_target_per") = "kwitansi" Then
                                                        tot_ic_pay = tot_ic_pay - rd3.GetDouble("incentive")
                                                    Else
                                                        per_kwitansi = False
                                                    End If
                                                    bonus_temp = True
                                                    Exit Do

                                                Case Else
                                                    If rd3.GetString("incentive_per") = "kwitansi" Then
                                                        tot_ic_pay = tot_ic_pay + rd3.GetDouble("incentive")
                                                    Else
                                                        per_kwitansi = False
                                                    End If
                                                    bonus_temp = True
                                                    Exit Do
                                            End Select

                                        End If
                                    ElseIf operator_str = "<=" Then
                                        ' Value test "<=": both bounds are inclusive. With bounds
                                        ' 0 and 500000, an amount of exactly 500000 matches,
                                        ' unlike under "<".
                                        If Split(debt_amount, "|")(ic_pay) >= rd3.GetDouble("value_kuitansi_bawah") And Split(debt_amount, "|")(ic_pay) <= rd3.GetDouble("value_kuitansi_atas") Then
                                            Select Case Split(bayar_status, "|")(ic_pay)
                                                Case "0"
                                                    If rd3.GetString("non_target_per") = "kwitansi" Then
                                                        tot_ic_pay = tot_ic_pay - rd3.GetDouble("incentive")
                                                    Else
                                                        per_kwitansi = False
                                                    End If
                                                    bonus_temp = True
                                                    Exit Do
                                                Case Else
                                                    If rd3.GetString("incentive_per") = "kwitansi" Then
                                                        tot_ic_pay = tot_ic_pay + rd3.GetDouble("incentive")
                                                    Else
                                                        per_kwitansi = False
                                                    End If
                                                    bonus_temp = True
                                                    Exit Do
                                            End Select
                                        End If
                                    ElseIf operator_str = ">=" Then
                                        ' Value test ">=": amount >= value_kuitansi_atas, and the
                                        ' lower bound is ignored. With an upper bound of 1000000,
                                        ' exactly 1000000 matches, unlike under ">".
                                        If Split(debt_amount, "|")(ic_pay) >= rd3.GetDouble("value_kuitansi_atas") Then
                                            Select Case Split(bayar_status, "|")(ic_pay)
                                                Case "0"
                                                    If rd3.GetString("non_target_per") = "kwitansi" Then
                                                        tot_ic_pay = tot_ic_pay - rd3.GetDouble("incentive")
                                                    Else
                                                        per_kwitansi = False
                                                    End If
                                                    bonus_temp = True
                                                    Exit Do
                                                Case Else
                                                    If rd3.GetString("incentive_per") = "kwitansi" Then
                                                        tot_ic_pay = tot_ic_pay + rd3.GetDouble("incentive")
                                                    Else
                                                        per_kwitansi = False
                                                    End If
                                                    bonus_temp = True
                                                    Exit Do
                                            End Select

                                        End If
                                    ElseIf operator_str = "=" Then
                                        ' Value test "=": the amount must equal one of the two
                                        ' bounds exactly, either value_kuitansi_bawah or
                                        ' value_kuitansi_atas. Any amount between them does not
                                        ' match.
                                        If Split(debt_amount, "|")(ic_pay) = rd3.GetDouble("value_kuitansi_bawah") Or Split(debt_amount, "|")(ic_pay) = rd3.GetDouble("value_kuitansi_atas") Then
                                            Select Case Split(bayar_status, "|")(ic_pay)
                                                Case "0"
                                                    If rd3.GetString("non_target_per") = "kwitansi" Then
                                                        tot_ic_pay = tot_ic_pay - rd3.GetDouble("incentive")
                                                    Else
                                                        per_kwitansi = False
                                                    End If
                                                    bonus_temp = True
                                                    Exit Do
                                                Case Else
                                                    If rd3.GetString("incentive_per") = "kwitansi" Then
                                                        tot_ic_pay = tot_ic_pay + rd3.GetDouble("incentive")
                                                    Else
                                                        per_kwitansi = False
                                                    End If
                                                    bonus_temp = True
                                                    Exit Do

                                            End Select

                                        End If
                                    End If
                                Loop

                                ' arr_id1(cc) is built as a "|" list in step with this category's
                                ' receipt list: position i holds the scheme nomor that matched
                                ' receipt i, or "0" when no scheme row matched. With three
                                ' receipts where the first two fell in scheme 4 and the third in
                                ' none, it reads "4|4|0". The counting loop further down relies on
                                ' this list lining up element for element with arr_bayar_status(cc).
                                If bonus_temp = True Then
                                    ' An element that was never assigned is Nothing, and VB's
                                    ' string = treats Nothing as equal to "". So the first receipt
                                    ' of a category is written without a leading separator.
                                    If arr_id1(cc) = "" Then
                                        ' nomor_type is an Integer and is turned into its text
                                        ' here. The counting loop therefore compares these entries
                                        ' with the scheme row's nomor as text.
                                        arr_id1(cc) = nomor_type
                                    Else

                                        arr_id1(cc) = arr_id1(cc) & "|" & nomor_type
                                    End If
                                Else
                                    If arr_id1(cc) = "" Then
                                        arr_id1(cc) = "0"
                                    Else

                                        arr_id1(cc) = arr_id1(cc) & "|" & "0"
                                    End If
                                End If

                                ' rd3 and its command are released for each receipt, so conn2 is
                                ' free for the next receipt's lookup.
                                rd3.Close()
                                cmd2.Dispose()


                            Next
                        Next
                        ' conn2 closes after all categories of this collector and is reopened for
                        ' the next collector.
                        conn2.Close()

                        ' Lists every scheme row of the incentive number in nomor order, whatever
                        ' its category. Each row therefore gets a report line even when no receipt
                        ' matched it, and such a line shows 0 paid, 0 failed and a total of 0.
                        sSQL = "select * from scheme_incentive_collector where incentive_number = @incentive_number order by nomor"
                        cmd = New MySqlCommand(sSQL, conn)
                        cmd.Parameters.AddWithValue("@incentive_number", ComboBox5.Text)
                        rd2 = cmd.ExecuteReader
                        ' rd2 now reads the scheme list on conn. The receipt reader on conn was
                        ' closed earlier, so the two never overlap.
                        Do While rd2.Read

                            tot_custom = 0
                            tot_batas = 0
                            ' Column 0 is the collector code from the outer reader. The cells
                            ' after it describe the scheme row.
                            item4 = ListView4.Items.Add(rd.GetString("kode_collector"))
                            item4.SubItems.Add(rd2.GetString("category"))
                            ' The value range as text, for example "0 < 500000": lower bound,
                            ' operator, upper bound.
                            item4.SubItems.Add(rd2.GetString("value_kuitansi_bawah") & " " & rd2.GetString("operator_value_kuitansi") & " " & rd2.GetString("value_kuitansi_atas"))
                            ' The installment band as text, for example "2 - 6".
                            item4.SubItems.Add(rd2.GetString("mulai_angsuran") & " - " & rd2.GetString("sampai_angsuran"))
                            ' The incentive and non-target amounts, each followed by "/" and its
                            ' per unit, for example "10000/kwitansi".
                            item4.SubItems.Add(rd2.GetString("incentive") & "/" & rd2.GetString("incentive_per"))
                            item4.SubItems.Add(rd2.GetString("non_target") & "/" & rd2.GetString("non_target_per"))

                            ' Walks every position of every category's arr_id1 list and compares
                            ' it, as text, with this row's nomor. The payment marker at the same
                            ' position sends a match to tot_batas3 when paid or to tot_batas4 when
                            ' failed. With arr_id1 "4|4|0" and markers of a bank date, "0" and
                            ' "0", scheme row 4 gets one paid and one failed receipt, and the
                            ' third receipt counts for no row.
                            For cc = 0 To batas - 1
                                For co2 = 0 To arr_id1(cc).Split("|").Length - 1
                                    ' arr_id1(cc) is split again on every comparison, and each
                                    ' part is compared as plain text with GetString("nomor").
                                    If Split(arr_id1(cc), "|")(co2) = rd2.GetString("nomor") Then
                                        If Split(arr_bayar_status(cc), "|")(co2) = "0" Then
                                            tot_batas4 = tot_batas4 + 1
                                        Else
                                            tot_batas3 = tot_batas3 + 1
                                        End If
                                    End If
                                Next
                            Next
                            ' The paid count goes to the Count Of Kwitansi column and the failed
                            ' count to Failed Of Kwitansi.
                            item4.SubItems.Add(tot_batas3)
                            item4.SubItems.Add(tot_batas4)
                            ' Total Incentive = paid × incentive − failed × non_target. Both
                            ' amounts are read as text and converted by VB. With 5 paid, 2 failed,
                            ' incentive 10000 and non_target 2500: 50000 − 5000 = 45000.
                            item4.SubItems.Add(tot_batas3 * rd2.GetString("incentive") - tot_batas4 * rd2.GetString("non_target"))
                            ' These sums feed this collector's Total All row.
                            total_ic_pay2 = total_ic_pay2 + tot_batas3
                            tot_batas2 = tot_batas2 + tot_batas4
                            ' inc_total takes the same figure, so the Total All line equals the
                            ' sum of the collector's scheme lines.
                            inc_total = inc_total + (tot_batas3 * rd2.GetString("incentive") - tot_batas4 * rd2.GetString("non_target"))
                            ' Zeroed here so that each scheme row starts its own count. Nothing
                            ' else inside the loop resets tot_batas3 or tot_batas4.
                            tot_batas3 = 0
                            tot_batas4 = 0
                            ' co follows the line just added, keeping it equal to the last row
                            ' index.
                            co = co + 1
                        Loop
                        ' conn is closed for each collector, and the top of the loop reopens it.
                        conn.Close()
                        ' co is stepped before the Total All line is added, so it names that line
                        ' for the styling below.
                        co = co + 1
                        item4 = ListView4.Items.Add("")
                        item4.SubItems.Add("")
                        item4.SubItems.Add("")
                        ' "Total All" sits in the Installment column. The paid and failed counts
                        ' go to the two count columns, and the formatted inc_total goes to Total
                        ' Incentive.
                        item4.SubItems.Add("Total All")
                        item4.SubItems.Add("")
                        item4.SubItems.Add("")
                        ' total_ic_pay2 and tot_batas2 are the collector's paid and failed receipt
                        ' counts over all scheme rows.
                        item4.SubItems.Add(total_ic_pay2)
                        item4.SubItems.Add(tot_batas2)
                        If tot_ic_pay = 0 Then
                            item4.SubItems.Add(format_currency(inc_total))
                        Else
                            item4.SubItems.Add(format_currency(inc_total))

                        End If
                        ' The light blue background and bold font set this collector's total apart
                        ' from its scheme lines.
                        ListView4.Items.Item(co).BackColor = Color.FromArgb(223, 237, 254)
                        ListView4.Items.Item(co).Font = New Font(ListView4.Font, FontStyle.Bold)
                        ' The incentive section always appends, one ListView2 row per collector.
                        ' Each row holds the code, the name, the formatted inc_total in column 2,
                        ' and seven blank cells for other incentive, bonus and the grand total,
                        ' which later steps fill.
                        item2 = ListView2.Items.Add(rd.GetString("kode_collector"))
                        item2.SubItems.Add(rd.GetString("nama_collector"))
                        item2.SubItems.Add(format_currency(inc_total))
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")

                    End While
                    ' The outer reader, its command and conn3 are released only after the last
                    ' collector, since the loop read from them throughout.
                    rd.Close()
                    com.Dispose()
                    conn3.Close()
                Else

                    ' Single-collector branch: the same steps run once for the collector coded in
                    ' ComboBox1. The per-collector resets of the all branch are not repeated here;
                    ' the totals start from the zeroes set at the top of the section, and the
                    ' arrays are fresh for this click.
                    If conn.State <> ConnectionState.Open Then conn.Open()
                    count_custom = cc


                    sSQL = "select GROUP_CONCAT(customer_code SEPARATOR '|') as customer2," _
                        & "   collector_code," _
                        & "  GROUP_CONCAT(invoice1 SEPARATOR '|') as invoice2,   " _
                        & " GROUP_CONCAT(debet1 SEPARATOR '|') as debet2 ,  " _
                        & " GROUP_CONCAT(bayar1 SEPARATOR '|') as bayar2 ,  " _
                        & " GROUP_CONCAT(kuitansi1 SEPARATOR '|') as kuitansi2,  " _
                        & " GROUP_CONCAT(installment1 SEPARATOR '|') as installment2,  " _
                        & " category  from (" _
                        & "  select 	customer_code, collector_code," _
                        & "  GROUP_CONCAT(invoice_number SEPARATOR '|') as invoice1," _
                        & "  GROUP_CONCAT(dbt SEPARATOR '|') as debet1 ," _
                        & "  GROUP_CONCAT(bat SEPARATOR '|') as bayar1 ," _
                        & "  GROUP_CONCAT(kui_number SEPARATOR '|') as kuitansi1," _
                        & "  GROUP_CONCAT(ins_ment SEPARATOR '|') as installment1," _
                        & "  max(duedatemax) as maxduedate," _
                        & "  min(duedatemin) as minduedate," _
                        & "  (case when (ins_ment = 1 ) then 'DP' " _
                        & "  when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) > 0 ) then ''" _
                        & "   when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = 0 and DATE_FORMAT(max(duedatemax),'%Y%m') = '" & TextBox2.Text & periode_bulan1 & "' ) then 'CA' " _
                        & "  when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = 0 and DATE_FORMAT(max(duedatemax),'%Y%m') <> '" & TextBox2.Text & periode_bulan1 & "' and PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),'" & TextBox2.Text & periode_bulan1 & "') = -1 ) then 'CL' " _
                        & "  when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = 0 and DATE_FORMAT(max(duedatemax),'%Y%m') <> '" & TextBox2.Text & periode_bulan1 & "' and PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),'" & TextBox2.Text & periode_bulan1 & "') = -2 ) then 'TF' " _
                        & "  when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = 0 and DATE_FORMAT(max(duedatemax),'%Y%m') <> '" & TextBox2.Text & periode_bulan1 & "' and PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),'" & TextBox2.Text & periode_bulan1 & "') <= -3 ) then 'CC' " _
                        & "  when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = -1 ) then 'CL'" _
                        & " when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = -2 ) then 'TF' " _
                        & "  when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) <= -3 ) then 'CC' end) as category  " _
                        & " from (" _
                        & "  select 	customer_code,  collector_code, " _
                        & " invoice_number, " _
                        & "  GROUP_CONCAT(debet SEPARATOR '|') as dbt," _
                        & " GROUP_CONCAT(bayar_ato_tidak SEPARATOR '|') as bat," _
                        & " GROUP_CONCAT(kuitansi_number SEPARATOR '|') as kui_number," _
                        & "  GROUP_CONCAT(installment SEPARATOR '|') as ins_ment," _
                        & "  min(due_date) as duedatemin," _
                        & "  max(due_date) as duedatemax" _
                        & "  from(" _
                        & "  select customer_code,  due_date,  collector_code,  invoice_number,  debet, " _
                        & " (select ifnull((select ifnull(bank_date,0) as tot_pay from entry_collection a,entry_collection_item b where a.nomor=b.nomor and b.kwitansi_number = kuitansi_number and (DATE_FORMAT(a.bank_date,'%Y%m') = '" & TextBox2.Text & periode_bulan1 & "' or DATE_FORMAT(a.bank_date,'%Y%m') = '" & periode_tahun1 & periode_bulan2 & "') limit 1) ,'0')) as bayar_ato_tidak  , " _
                        & " kuitansi_number,  installment  " _
                        & "  from  billing_detail where  " _
                        & " collector_code = '" & Split(ComboBox1.Text, " - ")(0) & "' " _
                        & " and kuitansi_number <> '' " _
                        & " and installment <> 1 " _
                        & "  and (DATE_FORMAT(due_date,'%Y%m') <= '" & TextBox2.Text & periode_bulan1 & "') " _
                        & "  and (DATE_FORMAT(collection_date,'%Y%m') >= DATE_FORMAT(due_date,'%Y%m') or collection_date = '0000-00-00')  " _
                        & "  and ((debet <> kredit and ( collection_date = '0000-00-00' or DATE_FORMAT(collection_date,'%Y%m') <= '" & TextBox2.Text & periode_bulan1 & "' )) or (debet = kredit and ( collection_date = '0000-00-00' or DATE_FORMAT(collection_date,'%Y%m') = '" & TextBox2.Text & periode_bulan1 & "' )) or (debet = kredit and cn_pay <> 0 and cn_pay + pay = kredit and ( collection_date <> '0000-00-00' and (DATE_FORMAT(collection_date,'%Y%m') >= '" & TextBox2.Text & periode_bulan1 & "' and DATE_FORMAT(due_date,'%Y%m') <= '" & TextBox2.Text & periode_bulan1 & "')) and (select ifnull(1,0) as tot_pay from entry_credit_notes where invoice_number = billing_detail.invoice_number and DATE_FORMAT(credit_note_date,'%Y%m') >= '" & TextBox2.Text & periode_bulan1 & "') = 1) or DATE_FORMAT(due_date,'%Y%m') = '" & TextBox2.Text & periode_bulan1 & "' ) " _
                        & "  and (((balance + pay)  <> 0) or ((balance = 0 and pay = 0) and DATE_FORMAT(due_date,'%Y%m') <= '" & TextBox2.Text & periode_bulan1 & "' and (select ifnull(1,0) as tot_pay from entry_credit_notes where invoice_number = billing_detail.invoice_number and DATE_FORMAT(credit_note_date,'%Y%m') >= '" & TextBox2.Text & periode_bulan1 & "') = 1))  " _
                        & " ) as tbl1 " _
                        & "  group by invoice_number  " _
                        & " ) as tbl2 " _
                        & "  group by customer_code, collector_code  " _
                        & " ) as tbl3 " _
                        & "  group by category  "


                    ' Same locked-receipt query as in the all-collectors branch, bound to the
                    ' collector code from ComboBox1 instead of the outer reader.
                    sSQL = "select GROUP_CONCAT(customer_code SEPARATOR '|') as customer2," _
                        & "   collector_code," _
                        & "  GROUP_CONCAT(invoice_number SEPARATOR '|') as invoice2,   " _
                        & " GROUP_CONCAT(total SEPARATOR '|') as debet2 ,  " _
                        & " GROUP_CONCAT(bayar_ato_tidak SEPARATOR '|') as bayar2 ,  " _
                        & " GROUP_CONCAT(kwitansi_number SEPARATOR '|') as kuitansi2,  " _
                        & " GROUP_CONCAT(installment SEPARATOR '|') as installment2,  " _
                        & " category  from (" _
                        & "  select a.customer_code,a.collector_code,a.invoice_number,a.kwitansi_number, b.category ,a.total," _
                        & " (select ifnull((select ifnull(bank_date,0) as tot_pay from entry_collection c,entry_collection_item d where c.nomor=d.nomor and (d.kwitansi_number = a.kwitansi_number and d.invoice_number = a.invoice_number ) and (DATE_FORMAT(c.bank_date,'%Y%m') = @ym) limit 1) ,'0')) as bayar_ato_tidak, a.installment " _
                        & " from outstanding_collection_detail_lock a , outstanding_collection_lock b where (a.customer_code = b.customer_code and a.month =b.month and a.year =b.year and a.cabang=b.cabang) and a.month = @month and a.year = @year" _
                        & " and a.cabang like CONCAT('%', @cabang, '%') " _
                        & "and a.collector_code = @collector ) as tbl3 " _
                        & "  group by category"

                    TextBox1.Text = sSQL
                    cmd = New MySqlCommand(sSQL, conn)
                    cmd.Parameters.AddWithValue("@ym", TextBox2.Text & periode_bulan1)
                    cmd.Parameters.AddWithValue("@month", ComboBox11.Text)
                    cmd.Parameters.AddWithValue("@year", TextBox2.Text)
                    cmd.Parameters.AddWithValue("@cabang", kode_branc)
                    ' The code part of ComboBox1: for "C01 - Name", splitting on " - " gives "C01"
                    ' at index 0.
                    cmd.Parameters.AddWithValue("@collector", Split(ComboBox1.Text, " - ")(0))
                    ' The reader fills the arrays exactly as in the all branch; the 11-slot limit
                    ' applies here too.
                    rd2 = cmd.ExecuteReader
                    batas = 0

                    ' Fills one array slot per category row, as in the all branch.
                    Do While rd2.Read
                        arr_customer_code(batas) = rd2.GetString("customer2")
                        arr_collector_code(batas) = rd2.GetString("collector_code")
                        arr_total(batas) = rd2.GetString("debet2")
                        arr_bayar_status(batas) = rd2.GetString("bayar2")
                        arr_kuitansi(batas) = rd2.GetString("kuitansi2")
                        arr_ins(batas) = rd2.GetString("installment2")
                        arr_category(batas) = rd2.GetString("category")
                        batas = batas + 1
                    Loop
                    rd2.Close()
                    cmd.Dispose()
                    If conn2.State <> ConnectionState.Open Then conn2.Open()
                    ' The category and receipt loops below repeat the matching of the all branch
                    ' for this one collector.
                    For cc = 0 To batas - 1

                        debt_amount = arr_total(cc)
                        batas_install = arr_ins(cc)
                        bayar_status = arr_bayar_status(cc)


                        ' One pass per receipt, indexed into the category's lists as before.
                        For ic_pay = 0 To batas_install.Split("|").Length - 1

                            sSQL2 = "select * from scheme_incentive_collector where incentive_number = @incentive_number and category = @category and (mulai_angsuran <= @installment and sampai_angsuran >= @installment )"

                            cmd2 = New MySqlCommand(sSQL2, conn2)
                            cmd2.Parameters.AddWithValue("@incentive_number", ComboBox5.Text)
                            cmd2.Parameters.AddWithValue("@category", arr_category(cc))
                            cmd2.Parameters.AddWithValue("@installment", Split(arr_ins(cc), "|")(ic_pay))
                            rd3 = cmd2.ExecuteReader
                            bonus_temp = False

                            ' The five value tests work as in the all-collectors branch. "<" is
                            ' bawah <= amount < atas, "<=" also includes atas, ">" and ">="
                            ' compare with atas alone, and "=" needs the amount to equal either
                            ' bound. The first matching row ends the loop.
                            Do While rd3.Read

                                nomor_type = rd3.GetString("nomor")
                                operator_str = rd3.GetString("operator_value_kuitansi")
                                If operator_str = "<" Then
                                    If Split(debt_amount, "|")(ic_pay) >= rd3.GetDouble("value_kuitansi_bawah") And Split(debt_amount, "|")(ic_pay) < rd3.GetDouble("value_kuitansi_atas") Then
                                        Select Case Split(bayar_status, "|")(ic_pay)
                                            Case "0"
                                                If rd3.GetString("non_target_per") = "kwitansi" Then
                                                    tot_ic_pay = tot_ic_pay - rd3.GetDouble("incentive")
                                                Else
                                                    per_kwitansi = False
                                                End If

                                                bonus_temp = True
                                                Exit Do
                                            Case Else
                                                If rd3.GetString("incentive_per") = "kwitansi" Then
                                                    tot_ic_pay = tot_ic_pay + rd3.GetDouble("incentive")
                                                Else
                                                    per_kwitansi = False
                                                End If
                                                bonus_temp = True
                                                Exit Do
                                        End Select

                                    End If

                                ElseIf operator_str = ">" Then
                                    If Split(debt_amount, "|")(ic_pay) > rd3.GetDouble("value_kuitansi_atas") Then
                                        Select Case Split(bayar_status, "|")(ic_pay)
                                            Case "0"

                                                If rd3.GetString("non_target_per") = "kwitansi" Then
                                                    tot_ic_pay = tot_ic_pay - rd3.GetDouble("incentive")
                                                Else
                                                    per_kwitansi = False
                                                End If
                                                bonus_temp = True
                                                Exit Do

                                            Case Else
                                                If rd3.GetString("incentive_per") = "kwitansi" Then
                                                    tot_ic_pay = tot_ic_pay + rd3.GetDouble("incentive")
                                                Else
                                                    per_kwitansi = False
                                                End If
                                                bonus_temp = True
                                                Exit Do
                                        End Select

                                    End If
                                ElseIf operator_str = "<=" Then
                                    If Split(debt_amount, "|")(ic_pay) >= rd3.GetDouble("value_kuitansi_bawah") And Split(debt_amount, "|")(ic_pay) <= rd3.GetDouble("value_kuitansi_atas") Then
                                        Select Case Split(bayar_status, "|")(ic_pay)
                                            Case "0"
                                                If rd3.GetString("non_target_per") = "kwitansi" Then
                                                    tot_ic_pay = tot_ic_pay - rd3.GetDouble("incentive")
                                                Else
                                                    per_kwitansi = False
                                                End If
                                                bonus_temp = True
                                                Exit Do
                                            Case Else
                                                If rd3.GetString("incentive_per") = "kwitansi" Then
                                                    tot_ic_pay = tot_ic_pay + rd3.GetDouble("incentive")
                                                Else
                                                    per_kwitansi = False
                                                End If
                                                bonus_temp = True
                                                Exit Do
                                        End Select
                                    End If
                                ElseIf operator_str = ">=" Then
                                    If Split(debt_amount, "|")(ic_pay) >= rd3.GetDouble("value_kuitansi_atas") Then
                                        Select Case Split(bayar_status, "|")(ic_pay)
                                            Case "0"
                                                If rd3.GetString("non_target_per") = "kwitansi" Then
                                                    tot_ic_pay = tot_ic_pay - rd3.GetDouble("incentive")
                                                Else
                                                    per_kwitansi = False
                                                End If
                                                bonus_temp = True
                                                Exit Do
                                            Case Else
                                                If rd3.GetString("incentive_per") = "kwitansi" Then
                                                    tot_ic_pay = tot_ic_pay + rd3.GetDouble("incentive")
                                                Else
                                                    per_kwitansi = False
                                                End If
                                                bonus_temp = True
                                                Exit Do
                                        End Select

                                    End If
                                ElseIf operator_str = "=" Then
                                    If Split(debt_amount, "|")(ic_pay) = rd3.GetDouble("value_kuitansi_bawah") Or Split(debt_amount, "|")(ic_pay) = rd3.GetDouble("value_kuitansi_atas") Then
                                        Select Case Split(bayar_status, "|")(ic_pay)
                                            Case "0"
                                                If rd3.GetString("non_target_per") = "kwitansi" Then
                                                    tot_ic_pay = tot_ic_pay - rd3.GetDouble("incentive")
                                                Else
                                                    per_kwitansi = False
                                                End If
                                                bonus_temp = True
                                                Exit Do
                                            Case Else
                                                If rd3.GetString("incentive_per") = "kwitansi" Then
                                                    tot_ic_pay = tot_ic_pay + rd3.GetDouble("incentive")
                                                Else
                                                    per_kwitansi = False
                                                End If
                                                bonus_temp = True
                                                Exit Do

                                        End Select

                                    End If
                                End If
                            Loop

                            ' arr_id1 is built as in the all branch: one "|" entry per receipt,
                            ' holding either the scheme nomor or "0".
                            If bonus_temp = True Then
                                If arr_id1(cc) = "" Then
                                    arr_id1(cc) = nomor_type
                                Else

                                    arr_id1(cc) = arr_id1(cc) & "|" & nomor_type
                                End If
                            Else
                                If arr_id1(cc) = "" Then
                                    arr_id1(cc) = "0"
                                Else

                                    arr_id1(cc) = arr_id1(cc) & "|" & "0"
                                End If
                            End If

                            rd3.Close()
                            cmd2.Dispose()

                        Next

                    Next
                    conn2.Close()

                    ' Every scheme row of the chosen incentive number gets a line for this
                    ' collector.
                    sSQL = "select * from scheme_incentive_collector where incentive_number = @incentive_number order by nomor"
                    cmd = New MySqlCommand(sSQL, conn)
                    cmd.Parameters.AddWithValue("@incentive_number", ComboBox5.Text)
                    rd2 = cmd.ExecuteReader
                    Do While rd2.Read

                        tot_custom = 0
                        tot_batas = 0
                        ' Column 0 holds the code part of ComboBox1.
                        item4 = ListView4.Items.Add(Split(ComboBox1.Text, " - ")(0))
                        item4.SubItems.Add(rd2.GetString("category"))
                        item4.SubItems.Add(rd2.GetString("value_kuitansi_bawah") & " " & rd2.GetString("operator_value_kuitansi") & " " & rd2.GetString("value_kuitansi_atas"))
                        item4.SubItems.Add(rd2.GetString("mulai_angsuran") & " - " & rd2.GetString("sampai_angsuran"))
                        item4.SubItems.Add(rd2.GetString("incentive") & "/" & rd2.GetString("incentive_per"))
                        item4.SubItems.Add(rd2.GetString("non_target") & "/" & rd2.GetString("non_target_per"))

                        ' Counts paid and failed receipts per scheme row exactly as in the all
                        ' branch.
                        For cc = 0 To batas - 1
                            For co2 = 0 To arr_id1(cc).Split("|").Length - 1
                                If Split(arr_id1(cc), "|")(co2) = rd2.GetString("nomor") Then
                                    If Split(arr_bayar_status(cc), "|")(co2) = "0" Then
                                        tot_batas4 = tot_batas4 + 1
                                    Else
                                        tot_batas3 = tot_batas3 + 1
                                    End If
                                End If
                            Next
                        Next
                        item4.SubItems.Add(tot_batas3)
                        item4.SubItems.Add(tot_batas4)
                        ' Paid × incentive − failed × non_target, as in the all branch.
                        item4.SubItems.Add(tot_batas3 * rd2.GetString("incentive") - tot_batas4 * rd2.GetString("non_target"))
                        total_ic_pay2 = total_ic_pay2 + tot_batas3
                        tot_batas2 = tot_batas2 + tot_batas4
                        inc_total = inc_total + (tot_batas3 * rd2.GetString("incentive") - tot_batas4 * rd2.GetString("non_target"))
                        tot_batas3 = 0
                        tot_batas4 = 0
                        co = co + 1
                    Loop
                    ' conn is closed after the scheme list, before the Total All line is written.
                    conn.Close()
                    co = co + 1
                    item4 = ListView4.Items.Add("")
                    item4.SubItems.Add("")
                    item4.SubItems.Add("")
                    item4.SubItems.Add("Total All")
                    item4.SubItems.Add("")
                    item4.SubItems.Add("")
                    item4.SubItems.Add(total_ic_pay2)
                    item4.SubItems.Add(tot_batas2)
                    If tot_ic_pay = 0 Then
                        item4.SubItems.Add(format_currency(inc_total))
                    Else
                        item4.SubItems.Add(format_currency(inc_total))

                    End If
                    ListView4.Items.Item(co).BackColor = Color.FromArgb(223, 237, 254)
                    ListView4.Items.Item(co).Font = New Font(ListView4.Font, FontStyle.Bold)
                    ' Code and name come from splitting ComboBox1 on " - ". Text without that
                    ' separator has no element 1 and raises IndexOutOfRangeException. A name that
                    ' itself contains " - " is cut off at that point.
                    item2 = ListView2.Items.Add(Split(ComboBox1.Text, " - ")(0))
                    item2.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                    item2.SubItems.Add(format_currency(inc_total))
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                End If
                ' A blank separator row closes the section. co is stepped before and after it, so
                ' co equals the row count and the next section's title lands at index co.
                co = co + 1
                item = ListView4.Items.Add("") 'for row 
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                co = co + 1 'for row 

            End If
        End If

        'for other incentive
        Dim total_other As Double
        ' Other incentive runs whether or not the incentive section ran. It needs CheckBox2 and a
        ' non-empty ComboBox1, and it is guarded by the target lock only when CheckBox1 is also
        ' checked.
        If CheckBox2.Checked = True Then
            If ComboBox1.Text <> "" Then
                Dim total_ic_pay3 As Boolean
                ' message records whether the count query returned a row for the current scheme
                ' row.
                Dim message As Boolean

                ' total_other collects the money of one collector's scheme lines and is reset
                ' after each collector.
                total_other = 0
                total_other = 0
                ' The title takes index co, because co equals the row count whenever a section
                ' starts.
                item = ListView4.Items.Add("Other Incentive [ " & ComboBox11.Text & " " & TextBox2.Text & " ] :")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                ListView4.Items.Item(co).Font = New Font(ListView4.Font, FontStyle.Bold)
                ' Column titles of the other incentive table: collector code and name, installment
                ' band, value text, receipt count, incentive per receipt and total.
                item = ListView4.Items.Add("Collector Code") '"register number
                item.SubItems.Add("Collector Name") '"register number
                item.SubItems.Add("Installment")
                item.SubItems.Add("Value Kwitansi")
                item.SubItems.Add("Count Of Kwitansi")
                item.SubItems.Add("Incentive @ Kwitansi")
                item.SubItems.Add("Total Incentive")
                item.SubItems.Add("")
                item.SubItems.Add("")
                ' co now names the header row for the styling just below.
                co = co + 1
                ListView4.Items.Item(co).BackColor = Color.BlueViolet
                ListView4.Items.Item(co).ForeColor = Color.White
                ListView4.Items.Item(co).Font = New Font(ListView4.Font, FontStyle.Bold)

                ' With "all", each operation_collector row gets one line per scheme row, a Total
                ' Other Incentive line and a summary entry.
                If ComboBox1.Text = "all" Then
                    If conn3.State <> ConnectionState.Open Then conn3.Open()
                    sSQL3 = "select * from operation_collector order by kode_collector"
                    com = New MySqlCommand(sSQL3, conn3)
                    rd = com.ExecuteReader
                    ' The collector list is read on conn3, so the scheme reader can use conn and
                    ' the count queries conn2 at the same time.
                    Do While rd.Read
                        If conn.State <> ConnectionState.Open Then conn.Open()
                        ' Every collector is checked against all scheme_incentive_collector_lain
                        ' rows of the number chosen in ComboBox6, so each collector gets the same
                        ' set of lines.
                        sSQL = "select * from scheme_incentive_collector_lain where incentive_number = @incentive_number"
                        cmd = New MySqlCommand(sSQL, conn)
                        cmd.Parameters.AddWithValue("@incentive_number", ComboBox6.Text)
                        rd2 = cmd.ExecuteReader

                        Do While rd2.Read


                            ' co is stepped before the add, so it names the new line.
                            co = co + 1
                            item = ListView4.Items.Add(rd.GetString("kode_collector"))
                            item.SubItems.Add(rd.GetString("nama_collector"))
                            item.SubItems.Add(rd2.GetString("mulai_angsuran") & " - " & rd2.GetString("sampai_angsuran"))

                            ' ">=" and ">" show only the operator and the upper value, for example
                            ' ">= 1000000". Other operators show the lower value, the operator and
                            ' the upper value, for example "100000 < 500000".
                            If rd2.GetString("operator") = ">=" Or rd2.GetString("operator") = ">" Then
                                item.SubItems.Add(rd2.GetString("operator") & " " & rd2.GetString("kwitansi_value_up"))
                            Else
                                item.SubItems.Add(rd2.GetString("kwitansi_value_botton") & " " & rd2.GetString("operator") & " " & rd2.GetString("kwitansi_value_up"))
                            End If
                            ' conn2 runs the count, because conn holds the scheme reader and conn3
                            ' holds the collector reader.
                            If conn2.State <> ConnectionState.Open Then conn2.Open()

                            message = False
                            ' The operator is written into the SQL text because a parameter can
                            ' carry only a value, never an operator. The bounds themselves go in
                            ' as parameters.
                            If rd2.GetString("operator") = ">=" Or rd2.GetString("operator") = ">" Then
                                ' ">" and ">=" compare b.pay with @value_up alone. With ">=" and
                                ' 1000000, an item paying exactly 1000000 is counted.
                                sSQL2 = "select count(kwitansi_number) as jumlah_kwitansi  from entry_collection a, entry_collection_item b where a.nomor = b.nomor and month(a.bank_date) = @bulan and year(a.bank_date) = @year and a.status_lhi = '1' and a.collector_code = @collector and b.installment <> 1 and (b.pay) " & rd2.GetString("operator") & " @value_up and (installment >= @mulai and installment <= @sampai) "
                            Else
                                ' Other operators test both bounds with the same operator. "<"
                                ' with bounds 100000 and 500000 reads 100000 < pay and pay <
                                ' 500000, so both ends are excluded; "<=" includes them.
                                sSQL2 = "select count(kwitansi_number) as jumlah_kwitansi  from entry_collection a, entry_collection_item b where a.nomor = b.nomor and month(a.bank_date) = @bulan and year(a.bank_date) = @year and a.status_lhi = '1' and a.collector_code = @collector and b.installment <> 1 and (@value_botton " & rd2.GetString("operator") & " (b.pay) and (b.pay) " & " " & rd2.GetString("operator") & " @value_up) " & " and (installment >= @mulai and installment <= @sampai) "

                            End If
                            ' Both forms count only items of this collector whose collection entry
                            ' has status_lhi '1' and a bank date in the chosen month and year,
                            ' with an installment other than 1 that lies inside the scheme row's
                            ' mulai to sampai band.
                            cmd2 = New MySqlCommand(sSQL2, conn2)
                            ' MONTH() yields a plain number, so the unpadded bulan result is
                            ' passed here rather than the two-digit periode_bulan1.
                            cmd2.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                            cmd2.Parameters.AddWithValue("@year", TextBox2.Text)
                            cmd2.Parameters.AddWithValue("@collector", rd.GetString("kode_collector"))
                            ' The lower bound is bound for both query forms, though only the
                            ' two-bound form refers to it.
                            cmd2.Parameters.AddWithValue("@value_botton", rd2("kwitansi_value_botton"))
                            cmd2.Parameters.AddWithValue("@value_up", rd2.GetString("kwitansi_value_up"))
                            cmd2.Parameters.AddWithValue("@mulai", rd2.GetString("mulai_angsuran"))
                            cmd2.Parameters.AddWithValue("@sampai", rd2.GetString("sampai_angsuran"))
                            rd3 = cmd2.ExecuteReader

                            ' count() without GROUP BY returns a single row. The line's money is
                            ' incentive × jumlah_kwitansi: 12 receipts at 5000 give 60000, and the
                            ' same amount is added to total_other.
                            Do While rd3.Read
                                message = True
                                item.SubItems.Add(rd3.GetString("jumlah_kwitansi"))
                                item.SubItems.Add(rd2.GetString("incentive"))
                                ' The receipt count is text and VB converts it to a number for the
                                ' product before formatting.
                                item.SubItems.Add(format_currency((rd2.GetDouble("incentive") * rd3.GetString("jumlah_kwitansi"))))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                ' total_other grows by each line's product, so the collector's
                                ' total equals the sum of the amounts shown on its lines.
                                total_other = total_other + (rd2.GetDouble("incentive") * rd3.GetString("jumlah_kwitansi"))
                                total_ic_pay3 = True
                            Loop
                            ' rd3 is closed and conn2 released for each scheme row, before the
                            ' next count runs.
                            rd3.Close()
                            cmd2.Dispose()
                            conn2.Close()
                            If message = False Then
                                item.SubItems.Add("0")

                                item.SubItems.Add(rd2.GetString("incentive"))
                                item.SubItems.Add("0")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                            End If


                        Loop
                        ' After all scheme lines comes the collector's Total Other Incentive line.
                        ' co is stepped first so that it names this line for the styling.
                        co = co + 1
                        item = ListView4.Items.Add(rd.GetString("kode_collector"))
                        item.SubItems.Add(rd.GetString("nama_collector"))
                        item.SubItems.Add("") '"register number
                        item.SubItems.Add("Total Other Incentive") '"register number
                        item.SubItems.Add("") '"register number
                        item.SubItems.Add("") '"register number
                        ' total_other lands in the Total Incentive column, the seventh cell of the
                        ' line.
                        item.SubItems.Add(format_currency(total_other)) '"register number
                        item.SubItems.Add("") '"register number
                        item.SubItems.Add("")
                        ' The total line is styled like the incentive section's Total All line.
                        ListView4.Items.Item(co).BackColor = Color.FromArgb(223, 237, 254)
                        ListView4.Items.Item(co).Font = New Font(ListView4.Font, FontStyle.Bold)


                        ' summary_filled_by records which section created the summary rows in ListView2: 2 for
                        ' other incentive, 3 for bonus, 0 for incentive or none yet. A section
                        ' appends new rows only while it is the one that created them. Otherwise it
                        ' updates the row with the same collector code.
                        If ListView2.Items.Count <> 0 Then
                            ' This section made the summary rows, so each later collector is
                            ' appended with its other incentive in column 3.
                            If summary_filled_by = 2 Then
                                item2 = ListView2.Items.Add(rd.GetString("kode_collector"))
                                item2.SubItems.Add(rd.GetString("nama_collector"))
                                item2.SubItems.Add("")

                                item2.SubItems.Add(format_currency(total_other))
                                item2.SubItems.Add("") '"Incentive Collection
                                item2.SubItems.Add("") '"Achievement Collection
                                item2.SubItems.Add("") '"Incentive Collection
                                item2.SubItems.Add("") '"Achievement Collection
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")

                            Else
                                ' Another section made the summary rows, so only the row with this
                                ' collector's code gets column 3. A collector with no such row
                                ' gets no summary entry here.
                                For cc = 0 To ListView2.Items.Count - 1
                                    If ListView2.Items.Item(cc).Text = rd.GetString("kode_collector") Then
                                        ListView2.Items.Item(cc).SubItems(3).Text = format_currency(total_other)
                                    End If
                                Next
                            End If
                        Else
                            ' The first collector to reach an empty summary creates the rows.
                            ' Setting summary_filled_by marks this section as the owner, so the next collectors
                            ' are appended rather than looked up.
                            item2 = ListView2.Items.Add(rd.GetString("kode_collector"))
                            item2.SubItems.Add(rd.GetString("nama_collector"))
                            item2.SubItems.Add("")

                            item2.SubItems.Add(format_currency(total_other))
                            item2.SubItems.Add("") '"Incentive Collection
                            item2.SubItems.Add("") '"Achievement Collection
                            item2.SubItems.Add("") '"Incentive Collection
                            item2.SubItems.Add("") '"Achievement Collection
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            summary_filled_by = 2
                        End If

                        ' The scheme reader, its command and conn are released for each collector,
                        ' and conn is reopened at the start of the next one.
                        rd2.Close()
                        cmd.Dispose()
                        conn.Close()
                        ' Reset so the next collector's total starts from zero rather than adding
                        ' to this one.
                        total_other = 0
                    Loop
                    rd.Close()
                    com.Dispose()
                    conn3.Close()
                Else


                    ' Single-collector branch: the same lines are produced for the collector coded
                    ' in ComboBox1.
                    If conn.State <> ConnectionState.Open Then conn.Open()
                    sSQL = "select * from scheme_incentive_collector_lain where incentive_number = @incentive_number"
                    cmd = New MySqlCommand(sSQL, conn)
                    cmd.Parameters.AddWithValue("@incentive_number", ComboBox6.Text)

                    rd2 = cmd.ExecuteReader

                    Do While rd2.Read

                        co = co + 1
                        ' Code and name come from the two parts of ComboBox1.
                        item = ListView4.Items.Add(Split(ComboBox1.Text, " - ")(0))
                        item.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                        item.SubItems.Add(rd2.GetString("mulai_angsuran") & " - " & rd2.GetString("sampai_angsuran"))

                        If rd2.GetString("operator") = ">=" Or rd2.GetString("operator") = ">" Then
                            item.SubItems.Add(rd2.GetString("operator") & " " & rd2.GetString("kwitansi_value_up"))
                        Else
                            item.SubItems.Add(rd2.GetString("kwitansi_value_botton") & " " & rd2.GetString("operator") & " " & rd2.GetString("kwitansi_value_up"))
                        End If

                        If conn2.State <> ConnectionState.Open Then conn2.Open()

                        message = False
                        If rd2.GetString("operator") = ">=" Or rd2.GetString("operator") = ">" Then
                            sSQL2 = "select count(kwitansi_number) as jumlah_kwitansi  from entry_collection a, entry_collection_item b where a.nomor = b.nomor and month(a.bank_date) = @bulan and year(a.bank_date) = @year and a.status_lhi = '1' and a.collector_code = @collector and b.installment <> 1 and (b.pay) " & rd2.GetString("operator") & " @value_up and (installment >= @mulai and installment <= @sampai) "
                        Else
                            sSQL2 = "select count(kwitansi_number) as jumlah_kwitansi  from entry_collection a, entry_collection_item b where a.nomor = b.nomor and month(a.bank_date) = @bulan and year(a.bank_date) = @year and a.status_lhi = '1' and a.collector_code = @collector and b.installment <> 1 and (@value_botton " & rd2.GetString("operator") & " (b.pay) and (b.pay) " & " " & rd2.GetString("operator") & " @value_up) " & " and (installment >= @mulai and installment <= @sampai) "

                        End If
                        ' Same receipt count as in the all branch, bound to the ComboBox1
                        ' collector code.
                        cmd2 = New MySqlCommand(sSQL2, conn2)
                        cmd2.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                        cmd2.Parameters.AddWithValue("@year", TextBox2.Text)
                        ' Only the code part of ComboBox1 reaches the query.
                        cmd2.Parameters.AddWithValue("@collector", Split(ComboBox1.Text, " - ")(0))
                        cmd2.Parameters.AddWithValue("@value_botton", rd2("kwitansi_value_botton"))
                        cmd2.Parameters.AddWithValue("@value_up", rd2.GetString("kwitansi_value_up"))
                        cmd2.Parameters.AddWithValue("@mulai", rd2.GetString("mulai_angsuran"))
                        cmd2.Parameters.AddWithValue("@sampai", rd2.GetString("sampai_angsuran"))
                        rd3 = cmd2.ExecuteReader

                        Do While rd3.Read
                            message = True
                            item.SubItems.Add(rd3.GetString("jumlah_kwitansi"))
                            item.SubItems.Add(rd2.GetString("incentive"))
                            item.SubItems.Add(format_currency((rd2.GetDouble("incentive") * rd3.GetString("jumlah_kwitansi"))))
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            ' Each line's money is added to total_other for the Total Other
                            ' Incentive line.
                            total_other = total_other + (rd2.GetDouble("incentive") * rd3.GetString("jumlah_kwitansi"))
                            total_ic_pay3 = True
                        Loop
                        rd3.Close()
                        cmd2.Dispose()
                        conn2.Close()
                        If message = False Then
                            item.SubItems.Add("0")

                            item.SubItems.Add(rd2.GetString("incentive"))
                            item.SubItems.Add("0")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                        End If

                    Loop
                    ' The total line for the single collector, styled at index co like the all
                    ' branch.
                    co = co + 1
                    item = ListView4.Items.Add(Split(ComboBox1.Text, " - ")(0))
                    item.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                    item.SubItems.Add("") '"register number
                    item.SubItems.Add("Total Other Incentive") '"register number
                    item.SubItems.Add("") '"register number
                    item.SubItems.Add("") '"register number
                    item.SubItems.Add(format_currency(total_other)) '"register number
                    item.SubItems.Add("") '"register number
                    item.SubItems.Add("")
                    ListView4.Items.Item(co).BackColor = Color.FromArgb(223, 237, 254)
                    ListView4.Items.Item(co).Font = New Font(ListView4.Font, FontStyle.Bold)

                    ' Same ownership rule as in the all branch: append when this section made the
                    ' rows, otherwise update column 3 of the matching row.
                    If ListView2.Items.Count <> 0 Then
                        If summary_filled_by = 2 Then
                            item2 = ListView2.Items.Add(Split(ComboBox1.Text, " - ")(0))
                            item2.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                            item2.SubItems.Add("")

                            item2.SubItems.Add(format_currency(total_other))
                            item2.SubItems.Add("") '"Incentive Collection
                            item2.SubItems.Add("") '"Achievement Collection
                            item2.SubItems.Add("") '"Incentive Collection
                            item2.SubItems.Add("") '"Achievement Collection
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")

                        Else
                            For cc = 0 To ListView2.Items.Count - 1
                                ' Rows are matched on the code part of ComboBox1, the same text
                                ' the incentive section used as the row text.
                                If ListView2.Items.Item(cc).Text = Split(ComboBox1.Text, " - ")(0) Then
                                    ListView2.Items.Item(cc).SubItems(3).Text = format_currency(total_other)
                                End If
                            Next
                        End If
                    Else
                        item2 = ListView2.Items.Add(Split(ComboBox1.Text, " - ")(0))
                        item2.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                        item2.SubItems.Add("")

                        item2.SubItems.Add(format_currency(total_other))
                        item2.SubItems.Add("") '"Incentive Collection
                        item2.SubItems.Add("") '"Achievement Collection
                        item2.SubItems.Add("") '"Incentive Collection
                        item2.SubItems.Add("") '"Achievement Collection
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        ' Marks this section as the creator of the summary rows, so the bonus
                        ' section updates them rather than appending.
                        summary_filled_by = 2
                    End If

                    rd2.Close()
                    cmd.Dispose()
                    conn.Close()
                    ' total_other returns to zero once its value has been written to both lists.
                    total_other = 0

                End If
                ' Separator row. co again ends equal to the row count, ready for the bonus
                ' section's title.
                co = co + 1
                item = ListView4.Items.Add("") '"Incentive Collection
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                co = co + 1
            End If
        End If

        'for bonus
        If CheckBox3.Checked = True Then
            ' The bonus section needs CheckBox3 and a non-empty ComboBox1. Like other incentive,
            ' it is guarded by the target lock only when CheckBox1 is checked.
            If ComboBox1.Text <> "" Then
                ' percent_achieve is one collector's achievement as a percentage of target.
                ' jml_ic_pay adds up the bonus amounts of one collector and is reset after each
                ' collector.
                Dim percent_achieve, tot_ic_pay, jml_ic_pay As Double
                Dim month_temp As String
                jml_ic_pay = 0
                tot_ic_pay = 0
                percent_achieve = 0
                month_temp = bulan(ComboBox11.Text, "huruf")
                If Len(month_temp) = 1 Then
                    month_temp = "0" & month_temp
                End If
                ' The title row takes index co, as in the other sections.
                item = ListView4.Items.Add("Bonus Of Month [ " & ComboBox11.Text & " " & TextBox2.Text & " ] :") '"register number
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                ListView4.Items.Item(co).Font = New Font(ListView4.Font, FontStyle.Bold)

                ' Column titles of the bonus table. Each bonus line fills code, name, achievement
                ' and bonus, then five blank cells.
                item = ListView4.Items.Add("Collector Code") '"register number
                item.SubItems.Add("Collector Name") '"register number
                item.SubItems.Add("Total Of Achievement")
                item.SubItems.Add("Bonus")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")

                co = co + 1
                ListView4.Items.Item(co).BackColor = Color.BlueViolet
                ListView4.Items.Item(co).ForeColor = Color.White
                ListView4.Items.Item(co).Font = New Font(ListView4.Font, FontStyle.Bold)

                ' conn3 first loads the targets and then, in the all branch, the collector list.
                If conn3.State <> ConnectionState.Open Then conn3.Open()


                sSQL3 = "select collector_code, sum(if(category = 'CA',total,0)) as CA ,sum((case when (category = 'CL' and jml_kwt = 1) then total when (category = 'CL' and jml_kwt = 2) then (select sum(balance)+sum(pay) as total from billing_detail where customer_code = temp_tbl.customer_code and kuitansi_number <> '' and debet <> kredit and installment <> 1 and DATE_FORMAT(due_date,'%Y%m') <= '" & TextBox2.Text & month_temp & "' order by debet desc limit 1) " _
                            & " when (category = 'CL' and jml_kwt > 2) then (select sum(balance)+sum(pay) as total from billing_detail where customer_code = temp_tbl.customer_code and kuitansi_number <> '' and debet <> kredit and installment <> 1 and DATE_FORMAT(due_date,'%Y%m') <= '" & TextBox2.Text & month_temp & "' and kuitansi_number <> (select kuitansi_number from billing_detail where customer_code = temp_tbl.customer_code and kuitansi_number <> '' and debet <> kredit and installment <> 1 and DATE_FORMAT(due_date,'%Y%m') <= '" & TextBox2.Text & month_temp & "' order by due_date asc limit 1) order by due_date desc ) else 0 end)) as CL " _
                            & ",sum(if(category = 'TF',(select sum(balance)+sum(pay) as total from billing_detail " _
                            & "where customer_code = temp_tbl.customer_code and kuitansi_number <> '' and debet <> kredit and installment <> 1 and DATE_FORMAT(due_date,'%Y%m') <= '" & TextBox2.Text & month_temp & "' order by due_date desc limit 1 ),0)) as TF" _
                            & ",sum(if(category = 'CC',(total-((10/100)*total)),0)) as CC " _
                            & " from (" _
                            & "select b.collector_code" _
                            & ",min(b.due_date) as duedatemin " _
                            & ",max(b.due_date) as duedatemax " _
                            & ",sum(b.balance)+sum(b.pay) as total" _
                            & ",(case when (b.installment = 1 ) then 'DP' " _
                            & "when (PERIOD_DIFF(DATE_FORMAT(min(b.due_date),'%Y%m'),DATE_FORMAT(max(b.due_date),'%Y%m')) > 0 ) then '' " _
                            & "when (PERIOD_DIFF(DATE_FORMAT(min(b.due_date),'%Y%m'),DATE_FORMAT(max(b.due_date),'%Y%m')) = 0) then 'CA' " _
                            & "when (PERIOD_DIFF(DATE_FORMAT(min(b.due_date),'%Y%m'),DATE_FORMAT(max(b.due_date),'%Y%m')) = -1 ) then 'CL' " _
                            & "when (PERIOD_DIFF(DATE_FORMAT(min(b.due_date),'%Y%m'),DATE_FORMAT(max(b.due_date),'%Y%m')) = -2 ) then 'TF' " _
                            & "when (PERIOD_DIFF(DATE_FORMAT(min(b.due_date),'%Y%m'),DATE_FORMAT(max(b.due_date),'%Y%m')) <= -3 ) then 'CC' end) as category" _
                            & ",count(b.kuitansi_number) as jml_kwt,b.customer_code " _
                            & "from billing a , billing_detail b where a.nomor_sales_order = b.nomor_sales_order and kuitansi_number <> '' and (debet <> kredit or DATE_FORMAT(b.bank_date,'%Y%m') = '" & TextBox2.Text & month_temp & "') and installment <> 1 and DATE_FORMAT(b.due_date,'%Y%m') <= '" & TextBox2.Text & month_temp & "' group by  a.customer_code ) as temp_tbl group by collector_code"
                ' Loads per-collector target totals for the period from collection_target_key. The
                ' total column is summed separately for CA, CL, TF and CC, and rows of any other
                ' category add 0. The branch is matched as a substring of cabang.
                sSQL3 = "select collector_code," _
                    & "sum(if(category = 'CA',total,0)) as CA ," _
                    & " sum(if(category = 'CL',total,0)) as CL ," _
                    & " sum(if(category = 'TF',total,0)) as TF ," _
                    & " sum(if(category = 'CC',total,0)) as CC " _
                    & "from (" _
                    & " select *from collection_target_key where " _
                    & " month = @month and " _
                    & " year = @year and " _
                    & " cabang like CONCAT('%', @cabang, '%'))" _
                    & " as tabel1 group by collector_code"

                com = New MySqlCommand(sSQL3, conn3)
                ' Month and year are the raw ComboBox11 and TextBox2 texts, as in the lock check.
                com.Parameters.AddWithValue("@month", ComboBox11.Text)
                com.Parameters.AddWithValue("@year", TextBox2.Text)
                ' The same branch value bounds the targets, so only this branch's targets serve as
                ' divisors.
                com.Parameters.AddWithValue("@cabang", kode_branc)
                rd = com.ExecuteReader
                ' ListView3 is cleared right before it is filled, so the percentage lookups see
                ' only this run's targets.
                ListView3.Items.Clear()
                Do While rd.Read
                    'For coll
                    item = ListView3.Items.Add(rd.GetString("collector_code"))
                    item.SubItems.Add(rd.GetString("CA"))
                    item.SubItems.Add(rd.GetString("CL"))
                    item.SubItems.Add(rd.GetString("TF"))
                    item.SubItems.Add(rd.GetString("CC"))
                    ' Cell 5 is the sum of the four category totals and serves as the divisor for
                    ' percent_achieve. CA 4000000, CL 3000000, TF 2000000 and CC 1000000 give a
                    ' target of 10000000.
                    item.SubItems.Add(rd.GetDouble("CA") + rd.GetDouble("CL") + rd.GetDouble("TF") + rd.GetDouble("CC"))


                Loop
                ' The target reader is closed before conn3 is reused for the collector list.
                rd.Close()
                com.Dispose()

                ' With "all", each operation_collector row gets one bonus line, either from its
                ' achievement or as a zero line, and a summary entry.
                If ComboBox1.Text = "all" Then
                    If conn3.State <> ConnectionState.Open Then conn3.Open()
                    sSQL3 = "select * from operation_collector order by kode_collector"
                    com = New MySqlCommand(sSQL3, conn3)
                    rd = com.ExecuteReader
                    Do While rd.Read

                        ' meessage tells whether the achievement query returned a row. It is set
                        ' False at the start of every collector.
                        Dim meessage As Boolean
                        meessage = False
                        If conn.State <> ConnectionState.Open Then conn.Open()

                        ' Sums pay over this collector's items whose entry has status_lhi '1', a
                        ' bank date in the chosen month and year, an installment other than 1 and
                        ' a nomor starting with the branch code. GROUP BY collector_code yields
                        ' one row, or none when nothing matches. With no row, meessage stays False
                        ' and the zero line below is written instead.
                        sSQL = "select collector_code, sum(pay) as total_achievement from entry_collection a, entry_collection_item b where a.nomor = b.nomor and month(a.bank_date) = @bulan and year(a.bank_date) = @year and a.status_lhi = '1' and a.collector_code = @collector and b.installment <> 1 and b.nomor like CONCAT(@cabang, '%') group by collector_code "
                        cmd = New MySqlCommand(sSQL, conn)
                        cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                        cmd.Parameters.AddWithValue("@year", TextBox2.Text)
                        cmd.Parameters.AddWithValue("@collector", rd.GetString("kode_collector"))
                        ' LIKE CONCAT(@cabang, '%') matches nomor by prefix, unlike the substring
                        ' matches on cabang in the target and locked-receipt queries.
                        cmd.Parameters.AddWithValue("@cabang", kode_branc)
                        rd2 = cmd.ExecuteReader
                        ' At most one row arrives per collector, so the loop body runs once or not
                        ' at all.
                        Do While rd2.Read

                            meessage = True
                            ' co names this bonus line, and the summary step reads its cells back
                            ' through co.
                            co = co + 1
                            item = ListView4.Items.Add(rd.GetString("kode_collector"))
                            item.SubItems.Add(rd.GetString("nama_collector"))
                            ' The achievement is formatted from its text form; the raw sum is used
                            ' again below as a Double for both tests.
                            item.SubItems.Add(format_currency(rd2.GetString("total_achievement")))
                            percent_achieve = 0
                            ' Looks up the collector's target in ListView3 by code and stops at
                            ' the first row with that code.
                            For cc = 0 To ListView3.Items.Count - 1
                                If ListView3.Items.Item(cc).Text = rd.GetString("kode_collector") Then
                                    ' percent_achieve = achievement ÷ the collector's target total
                                    ' in ListView3 cell 5 × 100. For example, 7,500,000 against
                                    ' 10,000,000 gives 75. The text target is converted to Double,
                                    ' so a "0" target gives Infinity or NaN instead of an error.
                                    ' percent_achieve is set to 0 first, so a collector with no
                                    ' target row gets 0, not the previous collector's value.
                                    percent_achieve = (rd2.GetDouble("total_achievement") / ListView3.Items.Item(cc).SubItems(5).Text) * 100
                                    Exit For
                                End If
                            Next
                            ' conn2 runs the scheme query while conn and conn3 hold open readers.
                            If conn2.State <> ConnectionState.Open Then conn2.Open()

                            Dim message_h, message_e As Boolean
                            ' message_h turns True as soon as any scheme row is read.
                            message_h = False
                            message_e = False

                            ' Reads every scheme_bonus_collector row of the bonus number chosen in
                            ' ComboBox7, in server order.
                            sSQL2 = "select * from scheme_bonus_collector where bonus_number = @bonus_number "
                            cmd2 = New MySqlCommand(sSQL2, conn2)
                            cmd2.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                            rd3 = cmd2.ExecuteReader

                            ' Each scheme row is tested in two stages. operator_range compares the
                            ' summed achievement with the row's range bounds, then operator
                            ' compares percent_achieve with its percentage bounds. Only a row that
                            ' passes both stages adds the bonus cell.
                            Do While rd3.Read

                                message_h = True '--> kalo bonus
                                message_e = False

                                ' A row whose operator_range matches none of the five cases is
                                ' skipped, and the next row is read.
                                Select Case rd3.GetString("operator_range")
                                    Case "<"
                                        ' Range "<": strict at both ends, mulai_range_achievement
                                        ' < achievement < sampai_range_achievement, unlike the
                                        ' incentive value test "<", which includes its lower
                                        ' bound. With bounds 5000000 and 10000000, 7500000 passes
                                        ' and exactly 5000000 fails.
                                        If rd2.GetDouble("total_achievement") > rd3.GetDouble("mulai_range_achievement") And rd2.GetDouble("total_achievement") < rd3.GetDouble("sampai_range_achievement") Then
                                            ' operator picks the percentage test that follows a
                                            ' passed range test.
                                            Select Case rd3.GetString("operator")
                                                Case "<"
                                                    ' Percentage "<": strict at both ends. With bounds
                                                    ' 50 and 80, 75 passes and 80 fails.
                                                    If percent_achieve > rd3.GetDouble("mulai_achievement") And percent_achieve < rd3.GetDouble("sampai_achievement") Then
                                                        ' The bonus goes to cell 3 with five blank cells
                                                        ' after it, nine cells in all. The summary step
                                                        ' reads cell 3 back as the bonus.
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        ' jml_ic_pay adds the bonus as a number for this
                                                        ' collector.
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    ' The search stops at the first scheme row whose
                                                    ' range and percentage band both match. When this
                                                    ' row's band fails, the next row (another band of the
                                                    ' same range) is tried.
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                                Case ">"
                                                    ' Percentage ">": only sampai_achievement counts.
                                                    ' With 100, a percentage of 100.5 passes and 100
                                                    ' fails.
                                                    If percent_achieve > rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                                Case "<="
                                                    ' Percentage "<=": inclusive at both ends. With
                                                    ' bounds 50 and 80, exactly 80 passes.
                                                    If percent_achieve >= rd3.GetDouble("mulai_achievement") And percent_achieve <= rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                                Case ">="
                                                    ' Percentage ">=": percent_achieve >=
                                                    ' sampai_achievement. With 100, exactly 100 passes.
                                                    If percent_achieve >= rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                                Case "="
                                                    ' Percentage "=": exact Double equality with
                                                    ' sampai_achievement only. 7500000 of 10000000 gives
                                                    ' exactly 75, while one third of target gives
                                                    ' 33.333… and never equals a stored 33.33.
                                                    If percent_achieve = rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                            End Select
                                        End If
                                    ' Range ">": achievement > sampai_range_achievement, and the
                                    ' lower bound is ignored.
                                    Case ">"
                                        If rd2.GetDouble("total_achievement") > rd3.GetDouble("sampai_range_achievement") Then
                                            Select Case rd3.GetString("operator")
                                                Case "<"
                                                    If percent_achieve > rd3.GetDouble("mulai_achievement") And percent_achieve < rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                                Case ">"
                                                    If percent_achieve > rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                                Case "<="
                                                    If percent_achieve >= rd3.GetDouble("mulai_achievement") And percent_achieve <= rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                                Case ">="
                                                    If percent_achieve >= rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                                Case "="
                                                    If percent_achieve = rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                            End Select
                                        End If
                                    ' Range "<=": inclusive at both ends. With bounds 5000000 and
                                    ' 10000000, exactly 10000000 passes.
                                    Case "<="
                                        If rd2.GetDouble("total_achievement") >= rd3.GetDouble("mulai_range_achievement") And rd2.GetDouble("total_achievement") <= rd3.GetDouble("sampai_range_achievement") Then
                                            Select Case rd3.GetString("operator")
                                                Case "<"
                                                    If percent_achieve > rd3.GetDouble("mulai_achievement") And percent_achieve < rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                                Case ">"
                                                    If percent_achieve > rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                                Case "<="
                                                    If percent_achieve >= rd3.GetDouble("mulai_achievement") And percent_achieve <= rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                                Case ">="
                                                    If percent_achieve >= rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                                Case "="
                                                    If percent_achieve = rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                            End Select
                                        End If
                                    ' Range ">=": achievement >= sampai_range_achievement, and the
                                    ' lower bound is ignored.
                                    Case ">="
                                        If rd2.GetDouble("total_achievement") >= rd3.GetDouble("sampai_range_achievement") Then
                                            Select Case rd3.GetString("operator")
                                                Case "<"
                                                    If percent_achieve > rd3.GetDouble("mulai_achievement") And percent_achieve < rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                                Case ">"
                                                    If percent_achieve > rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                                Case "<="
                                                    If percent_achieve >= rd3.GetDouble("mulai_achievement") And percent_achieve <= rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                                Case ">="
                                                    If percent_achieve >= rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                                Case "="
                                                    If percent_achieve = rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                            End Select

                                        End If
                                    ' Range "=": the achievement must equal either
                                    ' mulai_range_achievement or sampai_range_achievement exactly.
                                    Case "="
                                        If rd2.GetDouble("total_achievement") = rd3.GetDouble("mulai_range_achievement") Or rd2.GetDouble("total_achievement") = rd3.GetDouble("sampai_range_achievement") Then
                                            Select Case rd3.GetString("operator")
                                                Case "<"
                                                    If percent_achieve > rd3.GetDouble("mulai_achievement") And percent_achieve < rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                                Case ">"
                                                    If percent_achieve > rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                                Case "<="
                                                    If percent_achieve >= rd3.GetDouble("mulai_achievement") And percent_achieve <= rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                                Case ">="
                                                    If percent_achieve >= rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                                Case "="
                                                    If percent_achieve = rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                    End If
                                                    message_e = True '--> kalo except
                                                    If item.SubItems.Count > 3 Then Exit Do
                                            End Select

                                        End If

                                End Select


                            Loop
                            ' No scheme row paid a bonus (no row's range and percentage both
                            ' matched), so six blanks pad the row after code, name and
                            ' achievement.
                            If item.SubItems.Count = 3 Then
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")

                            End If
                            If message_h = False Then
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")

                            End If

                            ' The scheme reader and conn2 are released for each achievement row.
                            rd3.Close()
                            cmd2.Dispose()
                            conn2.Close()
                        Loop
                        ' With no achievement row, the collector still gets a line with
                        ' achievement 0 and bonus 0, so each operation_collector row appears in
                        ' the bonus table.
                        If meessage = False Then
                            ' co names the zero line, which the summary step reads back.
                            co = co + 1
                            item = ListView4.Items.Add(rd.GetString("kode_collector"))
                            item.SubItems.Add(rd.GetString("nama_collector"))
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")

                        End If

                        ' If other incentive already created the summary rows (summary_filled_by = 2), this
                        ' section only updates them. Otherwise it appends its own rows and sets
                        ' summary_filled_by to 3.
                        If ListView2.Items.Count <> 0 Then
                            If summary_filled_by = 3 Then
                                ' This section made the summary rows, so each collector is
                                ' appended with its bonus in column 4.
                                item2 = ListView2.Items.Add(rd.GetString("kode_collector"))
                                item2.SubItems.Add(rd.GetString("nama_collector"))

                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                ' A bonus row has only code, name and achievement when no scheme
                                ' row's range and percentage both matched. The bonus cell is read
                                ' only when it exists.
                                If ListView4.Items(co).SubItems.Count <= 3 Then
                                    item2.SubItems.Add("")
                                Else
                                    item2.SubItems.Add(ListView4.Items(co).SubItems(3).Text) ' bonus of month
                                End If

                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                            Else
                                ' Another section made the summary rows. The row with this code
                                ' takes the bonus line's cell 3 into column 4, and cell 4, the
                                ' cell after the bonus, into column 5. A collector with no such
                                ' row gets no bonus entry.
                                For cc = 0 To ListView2.Items.Count - 1
                                    If ListView2.Items.Item(cc).Text = rd.GetString("kode_collector") Then
                                        If ListView4.Items(co).SubItems.Count > 3 Then
                                            ListView2.Items.Item(cc).SubItems(4).Text = ListView4.Items(co).SubItems(3).Text
                                            ListView2.Items.Item(cc).SubItems(5).Text = ListView4.Items(co).SubItems(4).Text
                                        End If
                                    End If
                                Next

                            End If
                        Else
                            ' The first collector to reach an empty summary creates a row with the
                            ' bonus in column 4, then marks the bonus section as the owner.
                            item2 = ListView2.Items.Add(rd.GetString("kode_collector"))
                            item2.SubItems.Add(rd.GetString("nama_collector"))

                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            If ListView4.Items(co).SubItems.Count <= 3 Then
                                item2.SubItems.Add("")
                            Else
                                item2.SubItems.Add(ListView4.Items(co).SubItems(3).Text) ' bonus of month
                            End If

                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            summary_filled_by = 3
                        End If

                        ' The achievement reader, its command and conn are released for each
                        ' collector.
                        rd2.Close()
                        cmd.Dispose()
                        conn.Close()
                        ' Reset so the next collector's bonus sum starts from zero.
                        jml_ic_pay = 0
                        tot_ic_pay = 0
                    Loop
                    rd.Close()
                    com.Dispose()
                    conn3.Close()
                Else

                    ' Single-collector bonus branch: the same steps for the code and name in
                    ' ComboBox1.
                    Dim meessage As Boolean
                    meessage = False
                    If conn.State <> ConnectionState.Open Then conn.Open()

                    ' Same achievement query, bound to the ComboBox1 collector code.
                    sSQL = "select collector_code, sum(pay) as total_achievement from entry_collection a, entry_collection_item b where a.nomor = b.nomor and month(a.bank_date) = @bulan and year(a.bank_date) = @year and a.status_lhi = '1' and a.collector_code = @collector and b.installment <> 1 and b.nomor like CONCAT(@cabang, '%') group by collector_code "
                    cmd = New MySqlCommand(sSQL, conn)
                    cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                    cmd.Parameters.AddWithValue("@year", TextBox2.Text)
                    cmd.Parameters.AddWithValue("@collector", Split(ComboBox1.Text, " - ")(0))
                    cmd.Parameters.AddWithValue("@cabang", kode_branc)
                    rd2 = cmd.ExecuteReader
                    ' As in the all branch, at most one achievement row arrives.
                    Do While rd2.Read

                        meessage = True
                        co = co + 1
                        item = ListView4.Items.Add(Split(ComboBox1.Text, " - ")(0))
                        item.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                        ' The achievement is formatted for display.
                        item.SubItems.Add(format_currency(rd2.GetString("total_achievement")))

                        ' As in the all-collectors branch, the percentage is taken against the
                        ' collector's target total in ListView3 cell 5, and is 0 without a target row.
                        percent_achieve = 0
                        For cc = 0 To ListView3.Items.Count - 1
                            If ListView3.Items.Item(cc).Text = Split(ComboBox1.Text, " - ")(0) Then
                                percent_achieve = (rd2.GetDouble("total_achievement") / ListView3.Items.Item(cc).SubItems(5).Text) * 100
                                Exit For
                            End If
                        Next


                        ' conn2 carries the scheme reader while conn holds the achievement reader.
                        If conn2.State <> ConnectionState.Open Then conn2.Open()

                        Dim message_h, message_e As Boolean
                        message_h = False


                        ' Reads the bonus scheme rows of the number in ComboBox7.
                        sSQL2 = "select * from scheme_bonus_collector where bonus_number = @bonus_number "
                        cmd2 = New MySqlCommand(sSQL2, conn2)
                        cmd2.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                        rd3 = cmd2.ExecuteReader

                        ' Achievement rows are read in server order, and the first one whose range
                        ' and percentage both match ends the search.
                        Do While rd3.Read

                            message_h = True '--> kalo bonus
                            message_e = False


                            ' Same two-stage test as in the all branch: the range stage on the
                            ' achievement sum, then the percentage stage on percent_achieve.
                            Select Case rd3.GetString("operator_range")
                                Case "<"
                                    ' Range "<" is strict at both ends here as well.
                                    If rd2.GetDouble("total_achievement") > rd3.GetDouble("mulai_range_achievement") And rd2.GetDouble("total_achievement") < rd3.GetDouble("sampai_range_achievement") Then
                                        Select Case rd3.GetString("operator")
                                            Case "<"
                                                If percent_achieve > rd3.GetDouble("mulai_achievement") And percent_achieve < rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                            Case ">"
                                                If percent_achieve > rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                            Case "<="
                                                If percent_achieve >= rd3.GetDouble("mulai_achievement") And percent_achieve <= rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                            Case ">="
                                                If percent_achieve >= rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                            Case "="
                                                If percent_achieve = rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                        End Select
                                    End If
                                Case ">"
                                    ' Range ">" compares with sampai_range_achievement alone.
                                    If rd2.GetDouble("total_achievement") > rd3.GetDouble("sampai_range_achievement") Then
                                        Select Case rd3.GetString("operator")
                                            Case "<"
                                                If percent_achieve > rd3.GetDouble("mulai_achievement") And percent_achieve < rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                            Case ">"
                                                If percent_achieve > rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                            Case "<="
                                                If percent_achieve >= rd3.GetDouble("mulai_achievement") And percent_achieve <= rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                            Case ">="
                                                If percent_achieve >= rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                            Case "="
                                                If percent_achieve = rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                        End Select
                                    End If
                                Case "<="
                                    ' Range "<=" includes both bounds.
                                    If rd2.GetDouble("total_achievement") >= rd3.GetDouble("mulai_range_achievement") And rd2.GetDouble("total_achievement") <= rd3.GetDouble("sampai_range_achievement") Then
                                        Select Case rd3.GetString("operator")
                                            Case "<"
                                                If percent_achieve > rd3.GetDouble("mulai_achievement") And percent_achieve < rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                            Case ">"
                                                If percent_achieve > rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                            Case "<="
                                                If percent_achieve >= rd3.GetDouble("mulai_achievement") And percent_achieve <= rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                            Case ">="
                                                If percent_achieve >= rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                            Case "="
                                                If percent_achieve = rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                        End Select
                                    End If
                                Case ">="
                                    ' Range ">=" compares with sampai_range_achievement alone,
                                    ' boundary included.
                                    If rd2.GetDouble("total_achievement") >= rd3.GetDouble("sampai_range_achievement") Then
                                        Select Case rd3.GetString("operator")
                                            Case "<"
                                                If percent_achieve > rd3.GetDouble("mulai_achievement") And percent_achieve < rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                            Case ">"
                                                If percent_achieve > rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                            Case "<="
                                                If percent_achieve >= rd3.GetDouble("mulai_achievement") And percent_achieve <= rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                            Case ">="
                                                If percent_achieve >= rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                            Case "="
                                                If percent_achieve = rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                        End Select

                                    End If
                                Case "="
                                    ' Range "=" needs an exact match with either range bound.
                                    If rd2.GetDouble("total_achievement") = rd3.GetDouble("mulai_range_achievement") Or rd2.GetDouble("total_achievement") = rd3.GetDouble("sampai_range_achievement") Then
                                        Select Case rd3.GetString("operator")
                                            Case "<"
                                                If percent_achieve > rd3.GetDouble("mulai_achievement") And percent_achieve < rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                            Case ">"
                                                If percent_achieve > rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                            Case "<="
                                                If percent_achieve >= rd3.GetDouble("mulai_achievement") And percent_achieve <= rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                            Case ">="
                                                If percent_achieve >= rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                            Case "="
                                                If percent_achieve = rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_ic_pay = jml_ic_pay + rd3.GetDouble("bonus")
                                                End If
                                                message_e = True '--> kalo except
                                                If item.SubItems.Count > 3 Then Exit Do
                                        End Select

                                    End If

                            End Select


                        Loop
                        ' A line that no scheme row paid is padded with six blanks after code,
                        ' name and achievement, as in the all branch.
                        If item.SubItems.Count = 3 Then
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")

                        End If

                        If message_h = False Then
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")

                        End If

                        rd3.Close()
                        cmd2.Dispose()
                        conn2.Close()
                    Loop
                    ' Without an achievement row, the collector gets a zero line.
                    If meessage = False Then
                        co = co + 1
                        item = ListView4.Items.Add(Split(ComboBox1.Text, " - ")(0))
                        item.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                        item.SubItems.Add("0")
                        item.SubItems.Add("0")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")

                    End If

                    ' Summary: append when the bonus section owns the rows, otherwise update the
                    ' row with the ComboBox1 code.
                    If ListView2.Items.Count <> 0 Then
                        If summary_filled_by = 3 Then
                            item2 = ListView2.Items.Add(Split(ComboBox1.Text, " - ")(0))
                            item2.SubItems.Add(Split(ComboBox1.Text, " - ")(1))

                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            ' Cell 3 of the bonus line is read only when it exists.
                            If ListView4.Items(co).SubItems.Count <= 3 Then
                                item2.SubItems.Add("")
                            Else
                                item2.SubItems.Add(ListView4.Items(co).SubItems(3).Text) ' bonus of MONTH
                            End If

                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")

                        Else
                            For cc = 0 To ListView2.Items.Count - 1
                                If ListView2.Items.Item(cc).Text = Split(ComboBox1.Text, " - ")(0) Then
                                    ' Columns 4 and 5 are written only when the bonus line has
                                    ' more than three cells.
                                    If ListView4.Items(co).SubItems.Count > 3 Then
                                        ListView2.Items.Item(cc).SubItems(4).Text = ListView4.Items(co).SubItems(3).Text
                                        ListView2.Items.Item(cc).SubItems(5).Text = ListView4.Items(co).SubItems(4).Text
                                    End If
                                End If
                            Next

                        End If
                    Else
                        item2 = ListView2.Items.Add(Split(ComboBox1.Text, " - ")(0))
                        item2.SubItems.Add(Split(ComboBox1.Text, " - ")(1))

                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        If ListView4.Items(co).SubItems.Count <= 3 Then
                            item2.SubItems.Add("")
                        Else
                            item2.SubItems.Add(ListView4.Items(co).SubItems(3).Text) ' bonus of MONTH
                        End If

                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        ' Marks the bonus section as the creator of the summary rows.
                        summary_filled_by = 3
                    End If

                    ' The achievement reader, its command and conn are released after the single
                    ' collector.
                    rd2.Close()
                    cmd.Dispose()
                    conn.Close()
                    jml_ic_pay = 0
                    tot_ic_pay = 0

                End If
                ' Closing separator row, styled by nothing and kept to space the table.
                co = co + 1
                item = ListView4.Items.Add("") '"register number
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                co = co + 1

            End If
        End If

        'looping for bonus of month and incentive

        If ListView2.Items.Count <> 0 Then
            ' Totals each summary row. Blank cells 2 to 8 become "0" so every cell converts to a
            ' number, then column 9 receives the formatted sum.
            For cc = 0 To ListView2.Items.Count - 1
                Dim res As Double
                res = 0
                ' A section that did not run leaves its cell blank; "0" lets Int convert it.
                If ListView2.Items.Item(cc).SubItems(2).Text = "" Then
                    ListView2.Items.Item(cc).SubItems(2).Text = "0"
                End If
                If ListView2.Items.Item(cc).SubItems(3).Text = "" Then
                    ListView2.Items.Item(cc).SubItems(3).Text = "0"
                End If
                If ListView2.Items.Item(cc).SubItems(4).Text = "" Then
                    ListView2.Items.Item(cc).SubItems(4).Text = "0"
                End If
                If ListView2.Items.Item(cc).SubItems(5).Text = "" Then
                    ListView2.Items.Item(cc).SubItems(5).Text = "0"
                End If
                If ListView2.Items.Item(cc).SubItems(6).Text = "" Then
                    ListView2.Items.Item(cc).SubItems(6).Text = "0"
                End If
                If ListView2.Items.Item(cc).SubItems(7).Text = "" Then
                    ListView2.Items.Item(cc).SubItems(7).Text = "0"
                End If
                If ListView2.Items.Item(cc).SubItems(8).Text = "" Then
                    ListView2.Items.Item(cc).SubItems(8).Text = "0"
                End If
                ' Dots are stripped before Int, so a cell reading 1.250.000 is summed as 1250000.
                ' Incentive 1.250.000, other incentive 60.000 and bonus 500.000 give 1810000
                ' before formatting.
                res = Int(Replace(ListView2.Items.Item(cc).SubItems(2).Text, ".", "")) + Int(Replace(ListView2.Items.Item(cc).SubItems(3).Text, ".", "")) + Int(Replace(ListView2.Items.Item(cc).SubItems(4).Text, ".", "")) + Int(Replace(ListView2.Items.Item(cc).SubItems(5).Text, ".", "")) + Int(Replace(ListView2.Items.Item(cc).SubItems(6).Text, ".", "")) + Int(Replace(ListView2.Items.Item(cc).SubItems(7).Text, ".", "")) + Int(Replace(ListView2.Items.Item(cc).SubItems(8).Text, ".", ""))
                ' The grand total goes to column 9 in the same format_currency style as the other
                ' cells.
                ListView2.Items.Item(cc).SubItems(9).Text = format_currency(res)
            Next
        End If
        ' Logging runs only when every section has finished; an exception jumps straight to the
        ' Finally and skips it.
        logging("process incentive bonus collection ")
        ' This closes the wait screen after the report and the summary are complete, and also when
        ' a query or conversion throws, with the connections whose readers may still be open.
        Finally
            splasj.CloseWaitScreen()
            splasj = Nothing
            ' Close may be called on a connection that is already closed, so all three are closed
            ' whichever sections ran.
            conn.Close()
            conn2.Close()
            conn3.Close()
        End Try
    End Sub

End Class
