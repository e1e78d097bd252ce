Imports MySql.Data.MySqlClient
Partial Public Class report_collection_analysis
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label5 As System.Windows.Forms.Label

    Dim cek_lock As String
    Public Function outstanding_lock(tahun As String, bulan As String, cabang As String) As Boolean
        Dim command As MySqlCommand
        Dim sqlquery As String = ""
        Dim myReader As MySqlDataReader
        Dim tgl_akhir_nmax As Integer
        Dim tgl_akhir_n1 As Date
        Dim nilai_bulan2 As String
        Dim wherecollector As String = ""
        Dim wherecollector2 As String = ""
        Dim wherecabang As String = ""
        Dim perinv As String = ""
        Dim perekl As String = ""
        Dim tgl_akhir_n As String
        Dim group As String = ""
        Dim cnpay As String = ""
        Dim cndbt As String = ""

        tahun = MySqlHelper.EscapeString(If(tahun, ""))
        bulan = MySqlHelper.EscapeString(If(bulan, ""))
        cabang = MySqlHelper.EscapeString(If(cabang, ""))

        If TextBox1.Text = "" Then 'collector
            group = " group by  a.customer_code"
        Else
            wherecollector = " b.collector_code = '" & TextBox1.Text & "'"
            group = " and b.collector_code = '" & TextBox1.Text & "' group by  a.collector_code,a.customer_code"
        End If

        If cabang <> "" Then
            wherecabang = " and a.nomor like '" & cabang & "-%'"
            perinv = " and nomor_sales_order like '" & cabang & "-%'"
            perekl = " and a.nomor_sales_order like '" & cabang & "-%'"
        End If
        conn.Open()
        Try

        sqlquery = "truncate outstanding_collection_detail"
        command = New MySqlCommand(sqlquery, conn)
        myReader = command.ExecuteReader
        myReader.Close()


        sqlquery = "truncate outstanding_collection"
        command = New MySqlCommand(sqlquery, conn)
        myReader = command.ExecuteReader
        myReader.Close()

        sqlquery = "truncate collection_target_billing_detail_tampung"
        command = New MySqlCommand(sqlquery, conn)
        myReader = command.ExecuteReader
        myReader.Close()

        sqlquery = "truncate collection_target_billing_detail_tampung2"
        command = New MySqlCommand(sqlquery, conn)
        myReader = command.ExecuteReader
        myReader.Close()

        nilai_bulan2 = bulan1(bulan, "huruf")
        tgl_akhir_nmax = DateTime.DaysInMonth(tahun, nilai_bulan2)
        If Len(nilai_bulan2) = 1 Then
            nilai_bulan2 = "0" + nilai_bulan2
        End If
        tgl_akhir_n = tgl_akhir_nmax & "/" & nilai_bulan2 & "/" & tahun
        tgl_akhir_n1 = DateTime.ParseExact(tgl_akhir_n, "dd/MM/yyyy", Nothing)

        sqlquery = "insert into collection_target_billing_detail_tampung " &
                   "select a.*,b.total_installment from  billing_detail a ,billing b where a.nomor_sales_order = b.nomor_sales_order  and a.kuitansi_number <> '' " & perekl & " and a.installment <> 1  and " &
                   "(DATE_FORMAT(a.due_date,'%Y%m') <= '" & tahun & nilai_bulan2 &
                   "')   and ((DATE_FORMAT(a.collection_date,'%Y%m') >= DATE_FORMAT(a.due_date,'%Y%m')) or " &
                   "(a.collection_date = '0000-00-00') or " &
                   "(DATE_FORMAT(a.collection_date,'%Y%m') < DATE_FORMAT(a.due_date,'%Y%m') and DATE_FORMAT(a.due_date,'%Y%m') < '" & tahun & nilai_bulan2 & "') " & " or balance <> 0)"
        command = New MySqlCommand(sqlquery, conn)
        myReader = command.ExecuteReader
        myReader.Close()

        sqlquery = "insert into collection_target_billing_detail_tampung2 select * from collection_target_billing_detail_tampung where  kuitansi_number <> '' " & perinv & " and installment <> 1  and " &
                 "(DATE_FORMAT(due_date,'%Y%m') <= '" & tahun & nilai_bulan2 & "')   and ((DATE_FORMAT(collection_date,'%Y%m') >= DATE_FORMAT(due_date,'%Y%m') or collection_date = '0000-00-00') or (DATE_FORMAT(collection_date,'%Y%m') < DATE_FORMAT(due_date,'%Y%m') and DATE_FORMAT(due_date,'%Y%m') <= '" & tahun & nilai_bulan2 & "') )  and ((debet <> kredit and ( collection_date = '0000-00-00' or DATE_FORMAT(collection_date,'%Y%m') <= '" & tahun & nilai_bulan2 & "' ))  or (debet = kredit and ( collection_date = '0000-00-00' or DATE_FORMAT(collection_date,'%Y%m') = '" & tahun & nilai_bulan2 & "' ))  or " &
"(debet = kredit and cn_pay <> 0 and cn_pay + pay = kredit and ( collection_date <> '0000-00-00' and (DATE_FORMAT(due_date,'%Y%m') <= '" & tahun & nilai_bulan2 & "')) and (select ifnull(1,0) as tot_pay from entry_credit_notes where invoice_number = collection_target_billing_detail_tampung.invoice_number and DATE_FORMAT(credit_note_date,'%Y%m') >= '" & tahun & nilai_bulan2 & "' limit 1) = 1)  " &
"or DATE_FORMAT(due_date,'%Y%m') = '" & tahun & nilai_bulan2 & "'  or balance <> 0 ) "
        command = New MySqlCommand(sqlquery, conn)
        myReader = command.ExecuteReader
        myReader.Close()

        Dim totalpay As String
        totalpay = "select ifnull((select sum(pay) as tot_pay from entry_collection a,entry_collection_item b where a.nomor=b.nomor and (b.invoice_number = invoice_number and b.kwitansi_number = kuitansi_number) and ((DATE_FORMAT(a.bank_date,'%Y%m') < '" & tahun & nilai_bulan2 & "') or (DATE_FORMAT(a.bank_date,'%Y%m') < '" & tahun & nilai_bulan2 & "' and DATE_FORMAT(b.due_date,'%Y%m') = '" & tahun & nilai_bulan2 & "'))),0))" &
                                 " + (select ifnull((select sum(pay) as tot_pay from entry_collection_backup d,entry_collection_item_backup e where d.nomor=e.nomor and (e.invoice_number = invoice_number and e.kwitansi_number = kuitansi_number) and ((DATE_FORMAT(d.bank_date,'%Y%m') < '" & tahun & nilai_bulan2 & "') or (DATE_FORMAT(d.bank_date,'%Y%m') < '" & tahun & nilai_bulan2 & "' and DATE_FORMAT(e.due_date,'%Y%m') = '" & tahun & nilai_bulan2 & "'))),0)) " &
                "+  (select ifnull((select sum(c.cn_pay) from entry_credit_notes_detail c where c.invoice_number = collection_target_billing_detail_tampung2.invoice_number and c.installment = collection_target_billing_detail_tampung2.installment and DATE_FORMAT(c.credit_note_date,'%Y%m') < '" & tahun & nilai_bulan2 & "'),0))  " &
                " + (select ifnull((select sum(c.cn_pay) from entry_credit_notes_detail_backup c where c.invoice_number = collection_target_billing_detail_tampung2.invoice_number and c.installment = collection_target_billing_detail_tampung2.installment and DATE_FORMAT(c.credit_note_date,'%Y%m') < '" & tahun & nilai_bulan2 & "'),0)) "

        sqlquery = " insert into outstanding_collection_detail_lock " &
                  " select *from (  " &
                  " select customer_code, collector_code, due_date ,invoice_number, nomor_sales_order, " &
                   "      if(debet - kredit = debet," &
                    "debet, " &
                    "      debet - ((" & totalpay & " ) " &
                    "      ) as total_sem, kuitansi_number, installment, verificator_code, '" & bulan & "', '" & tahun & "', '" & cabang & "' from collection_target_billing_detail_tampung2 " &
                  " order by no_order,installment  " &
                   ") as temp11 where total_sem <> 0 "
        command = New MySqlCommand(sqlquery, conn)
        myReader = command.ExecuteReader
        myReader.Close()
        command.Dispose()

        sqlquery = "delete from outstanding_collection_detail_lock where total = '0' and month = '" & bulan & "' and year = '" & tahun & "' and cabang = '" & cabang & "'"
        command = New MySqlCommand(sqlquery, conn)
        myReader = command.ExecuteReader
        myReader.Close()
        command.Dispose()

        sqlquery = "insert into outstanding_collection_lock" &
                   " select '" & bulan & "','" & nilai_bulan2 & "','" & tahun & "',collector_code, nama_collector, minduedate , maxduedate,'', cust_code, identitas_customer, category, total_all, '" & bulan & "', '" & tahun & "', '" & cabang & "' from ( select " &
                   "cust_code, identitas_customer, collector_code, nama_collector, sum(jml_kwt) as tot_kwt, sum(jml_acc) as tot_acc, sum(total) as total_all, max(duedatemax) as maxduedate, min(duedatemin) as minduedate, (case when (installment = 1 ) then 'DP' when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) > 0 ) then '' when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = 0 and DATE_FORMAT(max(duedatemax),'%Y%m') = '" & tahun & nilai_bulan2 & "' ) then 'CA' when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = 0 and DATE_FORMAT(max(duedatemax),'%Y%m') <> '" & tahun & nilai_bulan2 & "' and PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),'" & tahun & nilai_bulan2 & "') = -1 ) then 'CL' when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = 0 and DATE_FORMAT(max(duedatemax),'%Y%m') <> '" & tahun & nilai_bulan2 & "' and PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),'" & tahun & nilai_bulan2 & "') = -2 ) then 'TF' when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = 0 and DATE_FORMAT(max(duedatemax),'%Y%m') <> '" & tahun & nilai_bulan2 & "' and PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),'" & tahun & nilai_bulan2 & "') <= -3 ) then 'CC' when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),'" & tahun & nilai_bulan2 & "') = -1 ) then 'CL' when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),'" & tahun & nilai_bulan2 & "') = -2 ) then 'TF' when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),'" & tahun & nilai_bulan2 & "') <= -3 ) then 'CC' end) as category  " &
                   " from ( select cust_code, (select concat(customer_name_mrs , '|' , customer_name_mr , '|', address1 , '|' , location_text , '|' , phone) as identitas from customer where customer_code = cust_code ) as identitas_customer, collector_code,(select nama_collector from operation_collector where kode_collector = collector_code) as nama_collector, " &
                   "min(due_date) as duedatemin, max(due_date) as duedatemax ,invoice_number, nomor_sales_order, sum(total_sem) as total,count(kuitansi_number) as jml_kwt,COUNT(DISTINCT cust_code) as jml_acc, installment  from ( select customer_code as cust_code, collector_code, due_date ,invoice_number," &
                    "nomor_sales_order,total as total_sem,kwitansi_number as kuitansi_number, installment from outstanding_collection_detail_lock where month = '" & bulan & "' and year = '" & tahun & "' and cabang = '" & cabang & "' ) as temp_tbl0 " &
                   "group by invoice_number,nomor_sales_order ) as temp_tbl1 group by cust_code, collector_code ) as temp_tbl2 "
        command = New MySqlCommand(sqlquery, conn)
        myReader = command.ExecuteReader
        myReader.Close()
        command.Dispose()

        Finally
            conn.Close()
        End Try

        Return True
    End Function
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim sqllock As String = ""
        Dim query As String
        query = ""
        If ListView1.Items.Count = 0 Then
            MsgBox("Sorry, Command could not be run because empty", MsgBoxStyle.Information, "Information")
            Exit Sub
        Else
            If (ListView1.Items(0).Text = ComboBox2.Text And ListView1.Items(0).SubItems(1).Text = TextBox3.Text) And (ComboBox5.Tag = kode_branc) Then
            Else
                MsgBox("Please run the command first  ", MsgBoxStyle.Information, "Information")
                Exit Sub
            End If

        End If

        sqllock = "select count(*) from  collection_target_key where month = '" & MySqlHelper.EscapeString(ComboBox2.Text) & "' and  year = '" & MySqlHelper.EscapeString(TextBox3.Text) & "' and cabang = '" & MySqlHelper.EscapeString(If(kode_branc, "")) & "'"
        query = execute_commandsql(sqllock, "count", "")
        If query = "fail" Then
            Exit Sub
        Else
            If Int(execute_commandsql(sqllock, "count", "")) <> 0 Then
                MsgBox("Lock of Collection Target (month " & ComboBox2.Text & " " & TextBox3.Text & ") has been done ", MsgBoxStyle.Information, "Information")
                Exit Sub
            Else
                Dim tanya As Integer

                tanya = MsgBox("Are you sure to lock this data?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Information")
                If tanya = 7 Then
                    Exit Sub
                Else
                    If cek_lock = Label5.Tag Then
                        Dim splash As New Class_splash
                        splash.ShowWaitScreen("Please Wait ")
                        Dim iter As Integer = 0
                        Dim itermax As Integer
                        Dim iter2 As Integer
                        itermax = ListView1.Items.Count - 1
                        For iter2 = iter To itermax
                            query = "insert into collection_target_key (month,year,collector_code, collector_name, invoice_number, total, category , jml_kwt, jml_acc,cabang) values ('" & MySqlHelper.EscapeString(ListView1.Items(iter2).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(iter2).SubItems(1).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(iter2).SubItems(2).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(iter2).SubItems(3).Text) & "','" & MySqlHelper.EscapeString(ListView1.Items(iter2).SubItems(4).Text) & "','" & MySqlHelper.EscapeString(Replace(ListView1.Items(iter2).SubItems(8).Text, ".", "")) & "','" & MySqlHelper.EscapeString(ListView1.Items(iter2).SubItems(5).Text) & "','" & MySqlHelper.EscapeString(Replace(ListView1.Items(iter2).SubItems(6).Text, ".", "")) & "','" & MySqlHelper.EscapeString(Replace(ListView1.Items(iter2).SubItems(7).Text, ".", "")) & "','" & MySqlHelper.EscapeString(If(kode_branc, "")) & "')"
                            If execute_commandsql(query, "insert", "") = "fail" Then
                                splash.CloseWaitScreen()
                                MsgBox("Failed, Data could not be locked", MsgBoxStyle.Information, "Information")
                                Exit Sub
                            End If
                        Next

                        outstanding_lock(TextBox3.Text, ComboBox2.Text, kode_branc)
                        query = "Lock collection target [month = " & ComboBox2.Text & " and year = " & TextBox3.Text & " and cabang = '" & kode_branc & "]"
                        logging(query)

                        splash.CloseWaitScreen()
                        splash = Nothing
                        MsgBox("Done !!!", MsgBoxStyle.Information, "Information")
                    Else
                        MsgBox("Failed, Data could not be locked", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Information")
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim sqlquery As String
        Dim showaccess As New generate_activate
        Dim tanya As Integer
        sqlquery = ""
        tanya = MsgBox("Are you sure to unlock this data?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Information")
        If tanya = 7 Then
            Exit Sub
        Else
            showaccess.ShowDialog()
            If showaccess.value = "1" Then
                sqlquery = "delete from collection_target_key where month = '" & MySqlHelper.EscapeString(ComboBox2.Text) & "' and year = '" & MySqlHelper.EscapeString(TextBox3.Text) & "' and cabang = '" & MySqlHelper.EscapeString(If(kode_branc, "")) & "'"
                If execute_commandsql(sqlquery, "delete", "") = "done" Then
                    sqlquery = "delete from outstanding_collection_detail_lock where month = '" & MySqlHelper.EscapeString(ComboBox2.Text) & "' and year = '" & MySqlHelper.EscapeString(TextBox3.Text) & "' and cabang = '" & MySqlHelper.EscapeString(If(kode_branc, "")) & "'"
                    execute_commandsql(sqlquery, "delete", "")
                    sqlquery = "delete from outstanding_collection_lock where month = '" & MySqlHelper.EscapeString(ComboBox2.Text) & "' and year = '" & MySqlHelper.EscapeString(TextBox3.Text) & "' and cabang = '" & MySqlHelper.EscapeString(If(kode_branc, "")) & "'"
                    execute_commandsql(sqlquery, "delete", "")

                    sqlquery = "unlock collection target [month = " & ComboBox2.Text & " and year = " & TextBox3.Text & " and cabang = '" & kode_branc & "]"
                    logging(sqlquery)
                    MsgBox("Done !!!", MsgBoxStyle.Information, "Information")
                Else
                    MsgBox("Failed !!!", MsgBoxStyle.Information, "Information")
                End If
            End If
        End If
    End Sub

    Private Sub ToolStripComboBox1_Click(sender As Object, e As EventArgs) Handles ToolStripComboBox1.Click

    End Sub
End Class
