Imports MySql.Data.MySqlClient
Partial Public Class incentive_bonus_collector_back
    Inherits System.Windows.Forms.Form

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim arr_customer_code(10) As String
        Dim arr_collector_code(10) As String
        Dim arr_total(10) As String
        Dim arr_bayar_status(10) As String
        Dim arr_kuitansi(10) As String
        Dim arr_ins(10) As String
        Dim query As String
        Dim cmd As MySqlCommand
        Dim rd As MySqlDataReader
        Dim hitung_data As Integer
        Dim hitung_data_2 As Integer
        Dim hitung_data_3 As Integer

        Dim arr_category(10) As String
        Dim per_kwitansi As Boolean
        Dim arr_id1(10) As String

        Dim lock_pay As Boolean
        Dim sSQL2 As String
        Dim rd3 As MySqlDataReader
        Dim cmd2 As MySqlCommand
        Dim lock_pay_2 As Boolean
        Dim no_coll As Integer
        Dim reward_nilai As Double
        Dim rownumber_2 As Integer
        hitung_data_3 = 0
        no_coll = 0
        hitung_data = 0
        Dim grand_total_pembayaran_1 As Integer
        Dim grand_total_pembayaran_2 As Integer
        Dim grand_total_1 As Double
        reward_nilai = 0
        rownumber_2 = 0
        grand_total_1 = 0.0
        Dim summary_filled_by As Byte
        summary_filled_by = 0
        hitung_data_2 = 0

        ListView2.Items.Clear()
        ListView4.Items.Clear()
        Dim periode_tahun1 As Integer
        periode_tahun1 = TextBox2.Text

        Dim periode_bulan1 As String
        periode_bulan1 = bulan(ComboBox11.Text, "huruf")

        Dim periode_bulan2 As String
        periode_bulan2 = bulan(ComboBox11.Text, "huruf")

        Dim sum_incentive As Double
        Dim ketemu_switch As Boolean

        If Len(periode_bulan1) = 1 Then
            periode_bulan1 = "0" + periode_bulan1
        End If
        If periode_bulan2 = "1" Then
            periode_bulan2 = "12"
            periode_tahun1 = periode_tahun1 - 1
        Else
            If Len(periode_bulan2) = 1 Then
                periode_bulan2 = "0" & (periode_bulan2 - 1)
            End If
        End If

        If CheckBox1.Checked = True Then
            Dim cekbulanlock_q As String

            cekbulanlock_q = "select count(*) from  outstanding_collection_lock where (month = '" + MySqlHelper.EscapeString(ComboBox11.Text) + "' and  year = '" + MySqlHelper.EscapeString(TextBox2.Text) + "') and cabang = '" + MySqlHelper.EscapeString(kode_branc) + "'"
            If execute_commandsql(cekbulanlock_q, "count", "") = "fail" Then
                Exit Sub
            Else
                If Int(execute_commandsql(cekbulanlock_q, "count", "")) <> 0 Then
                Else
                    MsgBox("Sorry Cannot be executed, Lock Collection Target first", MsgBoxStyle.Information, "Information")
                    Exit Sub
                End If
            End If
        End If
        Dim splash As Class_splash
        splash = New Class_splash
        splash.ShowWaitScreen("Please Wait ")
        Try
        If CheckBox1.Checked = True Then

            If ComboBox1.Text <> "" Then

                Dim reward_persen As Double
                Dim count_not_pay As Integer
                Dim count_pay As Integer
                reward_persen = 0
                sum_incentive = 0
                count_pay = 0
                count_not_pay = 0
                grand_total_pembayaran_1 = 0
                grand_total_pembayaran_2 = 0

                item4 = ListView4.Items.Add("Incentive [ " + ComboBox11.Text + " " + TextBox2.Text + " ] :")
                item4.SubItems.Add("")
                item4.SubItems.Add("")
                item4.SubItems.Add("")
                item4.SubItems.Add("")
                item4.SubItems.Add("")
                item4.SubItems.Add("")
                item4.SubItems.Add("")
                item4.SubItems.Add("")
                ListView4.Items(no_coll).Font = New Font(ListView4.Font, FontStyle.Bold)

                item4 = ListView4.Items.Add("Collector")
                item4.SubItems.Add("Category")
                item4.SubItems.Add("Value Range")
                item4.SubItems.Add("Installment")
                item4.SubItems.Add("Incentive @ Kwitansi")
                item4.SubItems.Add("Failed @ Kwitansi")
                item4.SubItems.Add("Count Of Kwitansi")
                item4.SubItems.Add("Failed Of Kwitansi")
                item4.SubItems.Add("Total Incentive")
                no_coll += 1
                ListView4.Items(no_coll).BackColor = Color.BlueViolet
                ListView4.Items(no_coll).ForeColor = Color.White
                ListView4.Items(no_coll).Font = New Font(ListView4.Font, FontStyle.Bold)

                If conn.State <> ConnectionState.Open Then
                    conn.Open()
                End If
                query = "truncate incentive_bonus_collector_penampung"
                cmd = New MySqlCommand(query, conn)
                rd = cmd.ExecuteReader

                rd.Close()
                cmd.Dispose()

                If ComboBox1.Text = "all" Then

                    Dim ketemu_collector As Boolean

                    ketemu_collector = True
                    If conn3.State <> ConnectionState.Open Then
                        conn3.Open()
                    End If
                    Dim readkol_query As String
                    readkol_query = "select * from operation_collector order by kode_collector"
                    Dim readkol_t As MySqlCommand
                    Dim readkol_r As MySqlDataReader
                    readkol_t = New MySqlCommand(readkol_query, conn3)
                    readkol_r = readkol_t.ExecuteReader

                    While readkol_r.Read
                        If conn.State <> ConnectionState.Open Then
                            conn.Open()
                        End If
                        ReDim arr_customer_code(10)
                        ReDim arr_collector_code(10)
                        ReDim arr_total(10)
                        ReDim arr_bayar_status(10)
                        ReDim arr_kuitansi(10)
                        ReDim arr_ins(10)
                        ReDim arr_category(10)
                        ReDim arr_id1(10)
                        grand_total_1 = 0
                        grand_total_pembayaran_1 = 0
                        grand_total_pembayaran_2 = 0

                        hitung_data_2 = hitung_data_3

                        query = "select GROUP_CONCAT(customer_code SEPARATOR '|') as customer2, " + _
                              "  collector_code,  GROUP_CONCAT(invoice1 SEPARATOR '|') as invoice2,  " + _
                              "  GROUP_CONCAT(debet1 SEPARATOR '|') as debet2 , " + _
                              "  GROUP_CONCAT(bayar1 SEPARATOR '|') as bayar2 , " + _
                              "  GROUP_CONCAT(kuitansi1 SEPARATOR '|') as kuitansi2, " + _
                              "  GROUP_CONCAT(installment1 SEPARATOR '|') as installment2, " + _
                              "  category  from ( " + _
                              " select 	customer_code, collector_code, " + _
                              " GROUP_CONCAT(invoice_number SEPARATOR '|') as invoice1, " + _
                              " GROUP_CONCAT(dbt SEPARATOR '|') as debet1 , " + _
                              " GROUP_CONCAT(bat SEPARATOR '|') as bayar1 , " + _
                              " GROUP_CONCAT(kui_number SEPARATOR '|') as kuitansi1, " + _
                              " GROUP_CONCAT(ins_ment SEPARATOR '|') as installment1, " + _
                              " max(duedatemax) as maxduedate, " + _
                              " min(duedatemin) as minduedate, " + _
                              " (case when (ins_ment = 1 ) then 'DP'  " + _
                              " when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) > 0 ) then ''  " + _
                              " when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = 0 and DATE_FORMAT(max(duedatemax),'%Y%m') = '" + TextBox2.Text + periode_bulan1 + "' ) then 'CA'  " + _
                              " when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = 0 and DATE_FORMAT(max(duedatemax),'%Y%m') <> '" + TextBox2.Text + periode_bulan1 + "' and PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),'" + TextBox2.Text + periode_bulan1 + "') = -1 ) then 'CL'  " + _
                              " when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = 0 and DATE_FORMAT(max(duedatemax),'%Y%m') <> '" + TextBox2.Text + periode_bulan1 + "' and PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),'" + TextBox2.Text + periode_bulan1 + "') = -2 ) then 'TF'  " + _
                              " when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = 0 and DATE_FORMAT(max(duedatemax),'%Y%m') <> '" + TextBox2.Text + periode_bulan1 + "' and PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),'" + TextBox2.Text + periode_bulan1 + "') <= -3 ) then 'CC'  " + _
                              " when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = -1 ) then 'CL'" + _
                              " when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = -2 ) then 'TF'  " + _
                              " when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) <= -3 ) then 'CC' end) as category  " + _
                              " from ( " + _
                              " select 	customer_code, " + _
                              " collector_code, " + _
                              " invoice_number,  " + _
                              " GROUP_CONCAT(debet SEPARATOR '|') as dbt, GROUP_CONCAT(bayar_ato_tidak SEPARATOR '|') as bat, GROUP_CONCAT(kuitansi_number SEPARATOR '|') as kui_number, " + _
                              " GROUP_CONCAT(installment SEPARATOR '|') as ins_ment, " + _
                              " min(due_date) as duedatemin, " + _
                              " max(due_date) as duedatemax " + _
                              " from( " + _
                              " select customer_code, " + _
                              " due_date, " + _
                              " collector_code, " + _
                              " invoice_number, " + _
                              " debet, " + _
                              " (select ifnull((select ifnull(bank_date,0) as tot_pay from entry_collection a,entry_collection_item b where a.nomor=b.nomor and b.kwitansi_number = kuitansi_number and (DATE_FORMAT(a.bank_date,'%Y%m') = '" + TextBox2.Text + periode_bulan1 + "' or DATE_FORMAT(a.bank_date,'%Y%m') = '" & periode_tahun1 & "" & periode_bulan2 & "') limit 1) ,'0')) as bayar_ato_tidak " + _
                              " , " + _
                              " kuitansi_number, " + _
                              " installment   " + _
                              " from " + _
                              " billing_detail where  " + _
                              " collector_code = '" + readkol_r.GetString("kode_collector") + "'  and kuitansi_number <> ''  and installment <> 1  " + _
                              " and (DATE_FORMAT(due_date,'%Y%m') <= '" + TextBox2.Text + periode_bulan1 + "')  " + _
                              " and (DATE_FORMAT(collection_date,'%Y%m') >= DATE_FORMAT(due_date,'%Y%m') or collection_date = '0000-00-00')   " + _
                              " and ((debet <> kredit and ( collection_date = '0000-00-00' or DATE_FORMAT(collection_date,'%Y%m') <= '" + TextBox2.Text + periode_bulan1 + "' ))" + _
                              " or (debet = kredit and ( collection_date = '0000-00-00' or DATE_FORMAT(collection_date,'%Y%m') = '" + TextBox2.Text + periode_bulan1 + "' ))" + _
                              " or (debet = kredit and cn_pay <> 0 and cn_pay + pay = kredit and ( collection_date <> '0000-00-00' and (DATE_FORMAT(collection_date,'%Y%m') >= '" + TextBox2.Text + periode_bulan1 + "' and DATE_FORMAT(due_date,'%Y%m') <= '" + TextBox2.Text + periode_bulan1 + "')) and (select ifnull(1,0) as tot_pay from entry_credit_notes where invoice_number = billing_detail.invoice_number and DATE_FORMAT(credit_note_date,'%Y%m') >= '" + TextBox2.Text + periode_bulan1 + "') = 1)" + _
                              " or DATE_FORMAT(due_date,'%Y%m') = '" + TextBox2.Text + periode_bulan1 + "' )  " + _
                              " and (((balance + pay)  <> 0) or ((balance = 0 and pay = 0) and DATE_FORMAT(due_date,'%Y%m') <= '" + TextBox2.Text + periode_bulan1 + "' and " + _
                              "(select ifnull(1,0) as tot_pay from entry_credit_notes where invoice_number = billing_detail.invoice_number and DATE_FORMAT(credit_note_date,'%Y%m') >= '" + TextBox2.Text + periode_bulan1 + "') = 1))  " + _
                              " ) as tbl1  " + _
                              " group by invoice_number  " + _
                              " ) as tbl2  " + _
                              " group by customer_code, collector_code  " + _
                              " ) as tbl3  " + _
                              " group by category  "

                        query = "select GROUP_CONCAT(customer_code SEPARATOR '|') as customer2, " + _
                              "  collector_code,  GROUP_CONCAT(invoice_number SEPARATOR '|') as invoice2,  " + _
                              "  GROUP_CONCAT(total SEPARATOR '|') as debet2 , " + _
                              "  GROUP_CONCAT(bayar_ato_tidak SEPARATOR '|') as bayar2 , " + _
                              "  GROUP_CONCAT(kwitansi_number SEPARATOR '|') as kuitansi2, " + _
                              "  GROUP_CONCAT(installment SEPARATOR '|') as installment2, " + _
                              "  category  from ( " + _
                              " select a.customer_code,a.collector_code,a.invoice_number,a.kwitansi_number, b.category" + _
                              " ,a.total," + _
                              " (select ifnull((select ifnull(bank_date,0) as tot_pay from entry_collection c,entry_collection_item d where c.nomor=d.nomor and (d.kwitansi_number = a.kwitansi_number and d.invoice_number = a.invoice_number ) and (DATE_FORMAT(c.bank_date,'%Y%m') = @periode) limit 1) ,'0')) as bayar_ato_tidak," + _
                              " a.installment " + _
                              " from outstanding_collection_detail_lock a , outstanding_collection_lock b" + _
                              " where (a.customer_code = b.customer_code and a.month =b.month and a.year =b.year and a.cabang=b.cabang) and a.month = @bulan and a.year = @tahun and a.cabang like CONCAT('%', @cabang, '%') and a.collector_code = @collector " + _
                              " ) as tbl3  " + _
                              " group by category"

                        cmd = New MySqlCommand(query, conn)
                        cmd.Parameters.AddWithValue("@periode", TextBox2.Text + periode_bulan1)
                        cmd.Parameters.AddWithValue("@bulan", ComboBox11.Text)
                        cmd.Parameters.AddWithValue("@tahun", TextBox2.Text)
                        cmd.Parameters.AddWithValue("@cabang", kode_branc)
                        cmd.Parameters.AddWithValue("@collector", readkol_r.GetString("kode_collector"))
                        rd = cmd.ExecuteReader

                        hitung_data = 0

                        While rd.Read
                            arr_customer_code(hitung_data) = rd.GetString("customer2")
                            arr_collector_code(hitung_data) = rd.GetString("collector_code")
                            arr_total(hitung_data) = rd.GetString("debet2")
                            arr_bayar_status(hitung_data) = rd.GetString("bayar2")
                            arr_kuitansi(hitung_data) = rd.GetString("kuitansi2")
                            arr_ins(hitung_data) = rd.GetString("installment2")
                            arr_category(hitung_data) = rd.GetString("category")

                            hitung_data = hitung_data + 1
                        End While
                        rd.Close()
                        cmd.Dispose()

                        If conn2.State <> ConnectionState.Open Then
                            conn2.Open()
                        End If

                        For i = 0 To hitung_data - 1
                            Dim tot_kui As String
                            Dim nomor_installment As String
                            Dim tot_yg_dibayar As String
                            tot_kui = arr_total(i)
                            nomor_installment = arr_ins(i)
                            tot_yg_dibayar = arr_bayar_status(i)
                            For k = 0 To nomor_installment.Split("|").Length - 1
                                query = "select * from scheme_incentive_collector where incentive_number = @incentive and category = @category and (mulai_angsuran <= " + Split(arr_ins(i), "|")(k) + " and sampai_angsuran >= " + Split(arr_ins(i), "|")(k) + " )"
                                cmd2 = New MySqlCommand(query, conn2)
                                cmd2.Parameters.AddWithValue("@incentive", ComboBox5.Text)
                                cmd2.Parameters.AddWithValue("@category", arr_category(i))
                                rd3 = cmd2.ExecuteReader
                                Dim pos As Integer
                                While rd3.Read

                                    pos = rd3.GetString("nomor")
                                    Select Case rd3.GetString("operator_value_kuitansi")

                                        Case "<"
                                            If Split(tot_kui, "|")(k) >= rd3.GetDouble("value_kuitansi_bawah") And Split(tot_kui, "|")(k) < rd3.GetDouble("value_kuitansi_atas") Then
                                                Select Case Split(tot_yg_dibayar, "|")(k)
                                                    Case "0"
                                                        If rd3.GetString("non_target_per") = "kwitansi" Then
                                                            sum_incentive -= rd3.GetDouble("incentive")
                                                        Else
                                                            per_kwitansi = False
                                                        End If
                                                        ketemu_switch = True
                                                        Exit While
                                                    Case Else
                                                        If rd3.GetString("incentive_per") = "kwitansi" Then
                                                            sum_incentive += rd3.GetDouble("incentive")
                                                        Else
                                                            per_kwitansi = False
                                                        End If
                                                        ketemu_switch = True
                                                        Exit While
                                                End Select
                                            End If

                                        Case ">"
                                            If Split(tot_kui, "|")(k) > rd3.GetDouble("value_kuitansi_atas") Then
                                                Select Case Split(tot_yg_dibayar, "|")(k)
                                                    Case "0"
                                                        If rd3.GetString("non_target_per") = "kwitansi" Then
                                                            sum_incentive -= rd3.GetDouble("incentive")
                                                        Else
                                                            per_kwitansi = False
                                                        End If
                                                        ketemu_switch = True
                                                        Exit While
                                                    Case Else
                                                        If rd3.GetString("incentive_per") = "kwitansi" Then
                                                            sum_incentive += rd3.GetDouble("incentive")
                                                        Else
                                                            per_kwitansi = False
                                                        End If
                                                        ketemu_switch = True
                                                        Exit While
                                                End Select
                                            End If

                                        Case "<="
                                            If Split(tot_kui, "|")(k) >= rd3.GetDouble("value_kuitansi_bawah") And Split(tot_kui, "|")(k) <= rd3.GetDouble("value_kuitansi_atas") Then
                                                Select Case Split(tot_yg_dibayar, "|")(k)
                                                    Case "0"
                                                        If rd3.GetString("non_target_per") = "kwitansi" Then
                                                            sum_incentive -= rd3.GetDouble("incentive")
                                                        Else
                                                            per_kwitansi = False
                                                        End If
                                                        ketemu_switch = True
                                                        Exit While
                                                    Case Else
                                                        If rd3.GetString("incentive_per") = "kwitansi" Then
                                                            sum_incentive += rd3.GetDouble("incentive")
                                                        Else
                                                            per_kwitansi = False
                                                        End If
                                                        ketemu_switch = True
                                                        Exit While
                                                End Select
                                            End If

                                        Case ">="
                                            If Split(tot_kui, "|")(k) >= rd3.GetDouble("value_kuitansi_atas") Then
                                                Select Case Split(tot_yg_dibayar, "|")(k)
                                                    Case "0"
                                                        If rd3.GetString("non_target_per") = "kwitansi" Then
                                                            sum_incentive -= rd3.GetDouble("incentive")
                                                        Else
                                                            per_kwitansi = False
                                                        End If
                                                        ketemu_switch = True
                                                        Exit While
                                                    Case Else
                                                        If rd3.GetString("incentive_per") = "kwitansi" Then
                                                            sum_incentive += rd3.GetDouble("incentive")
                                                        Else
                                                            per_kwitansi = False
                                                        End If
                                                        ketemu_switch = True
                                                        Exit While
                                                End Select
                                            End If

                                        Case "="
                                            If Split(tot_kui, "|")(k) = rd3.GetDouble("value_kuitansi_bawah") Or Split(tot_kui, "|")(k) = rd3.GetDouble("value_kuitansi_atas") Then
                                                Select Case Split(tot_yg_dibayar, "|")(k)
                                                    Case "0"
                                                        If rd3.GetString("non_target_per") = "kwitansi" Then
                                                            sum_incentive -= rd3.GetDouble("incentive")
                                                        Else
                                                            per_kwitansi = False
                                                        End If
                                                        ketemu_switch = True
                                                        Exit While
                                                    Case Else
                                                        If rd3.GetString("incentive_per") = "kwitansi" Then
                                                            sum_incentive += rd3.GetDouble("incentive")
                                                        Else
                                                            per_kwitansi = False
                                                        End If
                                                        ketemu_switch = True
                                                        Exit While
                                                End Select
                                            End If

                                    End Select
                                End While

                                If ketemu_switch = True Then
                                    If arr_id1(i) = "" Then
                                        arr_id1(i) = pos
                                    Else
                                        arr_id1(i) = arr_id1(i) & "|" & pos
                                    End If
                                Else
                                    If arr_id1(i) = "" Then
                                        arr_id1(i) = "0"
                                    Else
                                        arr_id1(i) = arr_id1(i) & "|" & "0"
                                    End If
                                End If
                                rd3.Close()
                                cmd2.Dispose()
                                ketemu_switch = False
                            Next
                        Next
                        conn2.Close()

                        query = "select * from scheme_incentive_collector where incentive_number = @incentive order by nomor"
                        cmd = New MySqlCommand(query, conn)
                        cmd.Parameters.AddWithValue("@incentive", ComboBox5.Text)
                        rd = cmd.ExecuteReader

                        While rd.Read
                            reward_nilai = 0
                            rownumber_2 = 0
                            item4 = ListView4.Items.Add(readkol_r.GetString("kode_collector"))
                            item4.SubItems.Add(rd.GetString("category"))
                            item4.SubItems.Add(rd.GetString("value_kuitansi_bawah") + " " + rd.GetString("operator_value_kuitansi") + " " + rd.GetString("value_kuitansi_atas"))
                            item4.SubItems.Add(rd.GetString("mulai_angsuran") + " - " + rd.GetString("sampai_angsuran"))
                            item4.SubItems.Add(rd.GetString("incentive") + "/" + rd.GetString("incentive_per"))
                            item4.SubItems.Add(rd.GetString("non_target") + "/" + rd.GetString("non_target_per"))

                            For et = 0 To hitung_data - 1
                                For write1 = 0 To arr_id1(et).Split("|").Length - 1
                                    If Split(arr_id1(et), "|")(write1) = rd.GetString("nomor") Then
                                        If Split(arr_bayar_status(et), "|")(write1) = "0" Then
                                            count_not_pay = count_not_pay + 1
                                        Else
                                            count_pay = count_pay + 1
                                        End If
                                    End If
                                Next
                            Next

                            item4.SubItems.Add(count_pay)
                            item4.SubItems.Add(count_not_pay)
                            item4.SubItems.Add(count_pay * rd.GetString("incentive") - count_not_pay * rd.GetString("non_target"))

                            grand_total_pembayaran_1 = grand_total_pembayaran_1 + count_pay
                            grand_total_pembayaran_2 = grand_total_pembayaran_2 + count_not_pay
                            grand_total_1 = grand_total_1 + (count_pay * rd.GetString("incentive") - count_not_pay * rd.GetString("non_target"))

                            count_pay = 0
                            count_not_pay = 0

                            no_coll = no_coll + 1

                        End While
                        connect.conn.Close()

                        no_coll = no_coll + 1
                        item4 = ListView4.Items.Add("")
                        item4.SubItems.Add("")
                        item4.SubItems.Add("")
                        item4.SubItems.Add("Total All")
                        item4.SubItems.Add("")
                        item4.SubItems.Add("")
                        item4.SubItems.Add(grand_total_pembayaran_1)
                        item4.SubItems.Add(grand_total_pembayaran_2)
                        If sum_incentive = 0 Then
                            item4.SubItems.Add(format_currency(grand_total_1))
                        Else
                            item4.SubItems.Add(format_currency(grand_total_1))
                        End If
                        ListView4.Items(no_coll).BackColor = Color.FromArgb(223, 237, 254)
                        ListView4.Items(no_coll).Font = New Font(ListView4.Font, FontStyle.Bold)
                        item2 = ListView2.Items.Add(readkol_r.GetString("kode_collector"))
                        item2.SubItems.Add(readkol_r.GetString("nama_collector"))
                        item2.SubItems.Add(format_currency(grand_total_1))
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                    End While
                    readkol_r.Close()
                    readkol_t.Dispose()
                    conn3.Close()
                Else
                    If conn.State <> ConnectionState.Open Then
                        conn.Open()
                    End If

                    hitung_data_2 = hitung_data_3

                    query = "select GROUP_CONCAT(customer_code SEPARATOR '|') as customer2, " + _
                     "  collector_code,  GROUP_CONCAT(invoice1 SEPARATOR '|') as invoice2,  " + _
                     "  GROUP_CONCAT(debet1 SEPARATOR '|') as debet2 , " + _
                     "  GROUP_CONCAT(bayar1 SEPARATOR '|') as bayar2 , " + _
                     "  GROUP_CONCAT(kuitansi1 SEPARATOR '|') as kuitansi2, " + _
                     "  GROUP_CONCAT(installment1 SEPARATOR '|') as installment2, " + _
                     "  category  from ( " + _
                     " select 	customer_code, collector_code, " + _
                     " GROUP_CONCAT(invoice_number SEPARATOR '|') as invoice1, " + _
                     " GROUP_CONCAT(dbt SEPARATOR '|') as debet1 , " + _
                     " GROUP_CONCAT(bat SEPARATOR '|') as bayar1 , " + _
                     " GROUP_CONCAT(kui_number SEPARATOR '|') as kuitansi1, " + _
                     " GROUP_CONCAT(ins_ment SEPARATOR '|') as installment1, " + _
                     " max(duedatemax) as maxduedate, " + _
                     " min(duedatemin) as minduedate, " + _
                     " (case when (ins_ment = 1 ) then 'DP'  " + _
                     " when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) > 0 ) then ''  " + _
                     " when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = 0 and DATE_FORMAT(max(duedatemax),'%Y%m') = '" + TextBox2.Text + periode_bulan1 + "' ) then 'CA'  " + _
                     " when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = 0 and DATE_FORMAT(max(duedatemax),'%Y%m') <> '" + TextBox2.Text + periode_bulan1 + "' and PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),'" + TextBox2.Text + periode_bulan1 + "') = -1 ) then 'CL'  " + _
                     " when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = 0 and DATE_FORMAT(max(duedatemax),'%Y%m') <> '" + TextBox2.Text + periode_bulan1 + "' and PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),'" + TextBox2.Text + periode_bulan1 + "') = -2 ) then 'TF'  " + _
                     " when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = 0 and DATE_FORMAT(max(duedatemax),'%Y%m') <> '" + TextBox2.Text + periode_bulan1 + "' and PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),'" + TextBox2.Text + periode_bulan1 + "') <= -3 ) then 'CC'  " + _
                     " when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = -1 ) then 'CL'" + _
                     " when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) = -2 ) then 'TF'  " + _
                     " when (PERIOD_DIFF(DATE_FORMAT(min(duedatemin),'%Y%m'),DATE_FORMAT(max(duedatemax),'%Y%m')) <= -3 ) then 'CC' end) as category  " + _
                     " from ( " + _
                     " select 	customer_code, " + _
                     " collector_code, " + _
                     " invoice_number,  " + _
                     " GROUP_CONCAT(debet SEPARATOR '|') as dbt, GROUP_CONCAT(bayar_ato_tidak SEPARATOR '|') as bat, GROUP_CONCAT(kuitansi_number SEPARATOR '|') as kui_number, " + _
                     " GROUP_CONCAT(installment SEPARATOR '|') as ins_ment, " + _
                     " min(due_date) as duedatemin, " + _
                     " max(due_date) as duedatemax " + _
                     " from( " + _
                     " select customer_code, " + _
                     " due_date, " + _
                     " collector_code, " + _
                     " invoice_number, " + _
                     " debet, " + _
                     " (select ifnull((select ifnull(bank_date,0) as tot_pay from entry_collection a,entry_collection_item b where a.nomor=b.nomor and b.kwitansi_number = kuitansi_number and (DATE_FORMAT(a.bank_date,'%Y%m') = '" + TextBox2.Text + periode_bulan1 + "' or DATE_FORMAT(a.bank_date,'%Y%m') = '" & periode_tahun1 & "" & periode_bulan2 & "') limit 1) ,'0')) as bayar_ato_tidak " + _
                     " , " + _
                     " kuitansi_number, " + _
                     " installment   " + _
                     " from " + _
                     " billing_detail where  " + _
                     " collector_code = '" + Split(ComboBox1.Text, " - ")(0) + "'  and kuitansi_number <> ''  and installment <> 1  " + _
                     " and (DATE_FORMAT(due_date,'%Y%m') <= '" + TextBox2.Text + periode_bulan1 + "')  " + _
                     " and (DATE_FORMAT(collection_date,'%Y%m') >= DATE_FORMAT(due_date,'%Y%m') or collection_date = '0000-00-00')   " + _
                     " and ((debet <> kredit and ( collection_date = '0000-00-00' or DATE_FORMAT(collection_date,'%Y%m') <= '" + TextBox2.Text + periode_bulan1 + "' ))" + _
                     " or (debet = kredit and ( collection_date = '0000-00-00' or DATE_FORMAT(collection_date,'%Y%m') = '" + TextBox2.Text + periode_bulan1 + "' ))" + _
                     " or (debet = kredit and cn_pay <> 0 and cn_pay + pay = kredit and ( collection_date <> '0000-00-00' and (DATE_FORMAT(collection_date,'%Y%m') >= '" + TextBox2.Text + periode_bulan1 + "' and DATE_FORMAT(due_date,'%Y%m') <= '" + TextBox2.Text + periode_bulan1 + "')) and (select ifnull(1,0) as tot_pay from entry_credit_notes where invoice_number = billing_detail.invoice_number and DATE_FORMAT(credit_note_date,'%Y%m') >= '" + TextBox2.Text + periode_bulan1 + "') = 1)" + _
                     " or DATE_FORMAT(due_date,'%Y%m') = '" + TextBox2.Text + periode_bulan1 + "' )  " + _
                     " and (((balance + pay)  <> 0) or ((balance = 0 and pay = 0) and DATE_FORMAT(due_date,'%Y%m') <= '" + TextBox2.Text + periode_bulan1 + "' and " + _
                     "(select ifnull(1,0) as tot_pay from entry_credit_notes where invoice_number = billing_detail.invoice_number and DATE_FORMAT(credit_note_date,'%Y%m') >= '" + TextBox2.Text + periode_bulan1 + "') = 1))  " + _
                     " ) as tbl1  " + _
                     " group by invoice_number  " + _
                     " ) as tbl2  " + _
                     " group by customer_code, collector_code  " + _
                     " ) as tbl3  " + _
                     " group by category  "

                    query = "select GROUP_CONCAT(customer_code SEPARATOR '|') as customer2, " + _
                              "  collector_code,  GROUP_CONCAT(invoice_number SEPARATOR '|') as invoice2,  " + _
                              "  GROUP_CONCAT(total SEPARATOR '|') as debet2 , " + _
                              "  GROUP_CONCAT(bayar_ato_tidak SEPARATOR '|') as bayar2 , " + _
                              "  GROUP_CONCAT(kwitansi_number SEPARATOR '|') as kuitansi2, " + _
                              "  GROUP_CONCAT(installment SEPARATOR '|') as installment2, " + _
                              "  category  from ( " + _
                              " select a.customer_code,a.collector_code,a.invoice_number,a.kwitansi_number, b.category" + _
                              " ,a.total," + _
                              " (select ifnull((select ifnull(bank_date,0) as tot_pay from entry_collection c,entry_collection_item d where c.nomor=d.nomor and (d.kwitansi_number = a.kwitansi_number and d.invoice_number = a.invoice_number ) and (DATE_FORMAT(c.bank_date,'%Y%m') = @periode) limit 1) ,'0')) as bayar_ato_tidak," + _
                              " a.installment " + _
                              " from outstanding_collection_detail_lock a , outstanding_collection_lock b" + _
                              " where (a.customer_code = b.customer_code and a.month =b.month and a.year =b.year and a.cabang=b.cabang) and a.month = @bulan and a.year = @tahun and a.cabang like CONCAT('%', @cabang, '%') and a.collector_code = @collector " + _
                              " ) as tbl3  " + _
                              " group by category"

                    TextBox1.Text = query
                    cmd = New MySqlCommand(query, conn)
                    cmd.Parameters.AddWithValue("@periode", TextBox2.Text + periode_bulan1)
                    cmd.Parameters.AddWithValue("@bulan", ComboBox11.Text)
                    cmd.Parameters.AddWithValue("@tahun", TextBox2.Text)
                    cmd.Parameters.AddWithValue("@cabang", kode_branc)
                    cmd.Parameters.AddWithValue("@collector", Split(ComboBox1.Text, " - ")(0))
                    rd = cmd.ExecuteReader

                    hitung_data = 0

                    While rd.Read
                        arr_customer_code(hitung_data) = rd.GetString("customer2")
                        arr_collector_code(hitung_data) = rd.GetString("collector_code")
                        arr_total(hitung_data) = rd.GetString("debet2")
                        arr_bayar_status(hitung_data) = rd.GetString("bayar2")
                        arr_kuitansi(hitung_data) = rd.GetString("kuitansi2")
                        arr_ins(hitung_data) = rd.GetString("installment2")
                        arr_category(hitung_data) = rd.GetString("category")

                        hitung_data = hitung_data + 1
                    End While
                    rd.Close()
                    cmd.Dispose()

                    If conn2.State <> ConnectionState.Open Then
                        conn2.Open()
                    End If

                    For i = 0 To hitung_data - 1

                        Dim tot_kui As String
                        Dim nomor_installment As String
                        Dim tot_yg_dibayar As String
                        tot_kui = arr_total(i)
                        nomor_installment = arr_ins(i)
                        tot_yg_dibayar = arr_bayar_status(i)
                        For k = 0 To nomor_installment.Split("|").Length - 1
                            query = "select * from scheme_incentive_collector where incentive_number = @incentive and category = @category and (mulai_angsuran <= " + Split(arr_ins(i), "|")(k) + " and sampai_angsuran >= " + Split(arr_ins(i), "|")(k) + " )"
                            cmd2 = New MySqlCommand(query, conn2)
                            cmd2.Parameters.AddWithValue("@incentive", ComboBox5.Text)
                            cmd2.Parameters.AddWithValue("@category", arr_category(i))
                            rd3 = cmd2.ExecuteReader
                            Dim pos As Integer
                            While rd3.Read

                                pos = rd3.GetString("nomor")
                                Select Case rd3.GetString("operator_value_kuitansi")

                                    Case "<"
                                        If Split(tot_kui, "|")(k) >= rd3.GetDouble("value_kuitansi_bawah") And Split(tot_kui, "|")(k) < rd3.GetDouble("value_kuitansi_atas") Then
                                            Select Case Split(tot_yg_dibayar, "|")(k)
                                                Case "0"
                                                    If rd3.GetString("non_target_per") = "kwitansi" Then
                                                        sum_incentive -= rd3.GetDouble("incentive")
                                                    Else
                                                        per_kwitansi = False
                                                    End If
                                                    ketemu_switch = True
                                                    Exit While
                                                Case Else
                                                    If rd3.GetString("incentive_per") = "kwitansi" Then
                                                        sum_incentive += rd3.GetDouble("incentive")
                                                    Else
                                                        per_kwitansi = False
                                                    End If
                                                    ketemu_switch = True
                                                    Exit While
                                            End Select
                                        End If

                                    Case ">"
                                        If Split(tot_kui, "|")(k) > rd3.GetDouble("value_kuitansi_atas") Then
                                            Select Case Split(tot_yg_dibayar, "|")(k)
                                                Case "0"
                                                    If rd3.GetString("non_target_per") = "kwitansi" Then
                                                        sum_incentive -= rd3.GetDouble("incentive")
                                                    Else
                                                        per_kwitansi = False
                                                    End If
                                                    ketemu_switch = True
                                                    Exit While
                                                Case Else
                                                    If rd3.GetString("incentive_per") = "kwitansi" Then
                                                        sum_incentive += rd3.GetDouble("incentive")
                                                    Else
                                                        per_kwitansi = False
                                                    End If
                                                    ketemu_switch = True
                                                    Exit While
                                            End Select
                                        End If

                                    Case "<="
                                        If Split(tot_kui, "|")(k) >= rd3.GetDouble("value_kuitansi_bawah") And Split(tot_kui, "|")(k) <= rd3.GetDouble("value_kuitansi_atas") Then
                                            Select Case Split(tot_yg_dibayar, "|")(k)
                                                Case "0"
                                                    If rd3.GetString("non_target_per") = "kwitansi" Then
                                                        sum_incentive -= rd3.GetDouble("incentive")
                                                    Else
                                                        per_kwitansi = False
                                                    End If
                                                    ketemu_switch = True
                                                    Exit While
                                                Case Else
                                                    If rd3.GetString("incentive_per") = "kwitansi" Then
                                                        sum_incentive += rd3.GetDouble("incentive")
                                                    Else
                                                        per_kwitansi = False
                                                    End If
                                                    ketemu_switch = True
                                                    Exit While
                                            End Select
                                        End If

                                    Case ">="
                                        If Split(tot_kui, "|")(k) >= rd3.GetDouble("value_kuitansi_atas") Then
                                            Select Case Split(tot_yg_dibayar, "|")(k)
                                                Case "0"
                                                    If rd3.GetString("non_target_per") = "kwitansi" Then
                                                        sum_incentive -= rd3.GetDouble("incentive")
                                                    Else
                                                        per_kwitansi = False
                                                    End If
                                                    ketemu_switch = True
                                                    Exit While
                                                Case Else
                                                    If rd3.GetString("incentive_per") = "kwitansi" Then
                                                        sum_incentive += rd3.GetDouble("incentive")
                                                    Else
                                                        per_kwitansi = False
                                                    End If
                                                    ketemu_switch = True
                                                    Exit While
                                            End Select
                                        End If

                                    Case "="
                                        If Split(tot_kui, "|")(k) = rd3.GetDouble("value_kuitansi_bawah") Or Split(tot_kui, "|")(k) = rd3.GetDouble("value_kuitansi_atas") Then
                                            Select Case Split(tot_yg_dibayar, "|")(k)
                                                Case "0"
                                                    If rd3.GetString("non_target_per") = "kwitansi" Then
                                                        sum_incentive -= rd3.GetDouble("incentive")
                                                    Else
                                                        per_kwitansi = False
                                                    End If
                                                    ketemu_switch = True
                                                    Exit While
                                                Case Else
                                                    If rd3.GetString("incentive_per") = "kwitansi" Then
                                                        sum_incentive += rd3.GetDouble("incentive")
                                                    Else
                                                        per_kwitansi = False
                                                    End If
                                                    ketemu_switch = True
                                                    Exit While
                                            End Select
                                        End If

                                End Select
                            End While

                            If ketemu_switch = True Then
                                If arr_id1(i) = "" Then
                                    arr_id1(i) = pos
                                Else
                                    arr_id1(i) = arr_id1(i) & "|" & pos
                                End If
                            Else
                                If arr_id1(i) = "" Then
                                    arr_id1(i) = "0"
                                Else
                                    arr_id1(i) = arr_id1(i) & "|" & "0"
                                End If
                            End If
                            rd3.Close()
                            cmd2.Dispose()
                            ketemu_switch = False
                        Next
                    Next
                    conn2.Close()

                    query = "select * from scheme_incentive_collector where incentive_number = @incentive order by nomor"
                    cmd = New MySqlCommand(query, conn)
                    cmd.Parameters.AddWithValue("@incentive", ComboBox5.Text)
                    rd = cmd.ExecuteReader

                    While rd.Read
                        reward_nilai = 0
                        rownumber_2 = 0
                        item4 = ListView4.Items.Add(Split(ComboBox1.Text, " - ")(0))
                        item4.SubItems.Add(rd.GetString("category"))
                        item4.SubItems.Add(rd.GetString("value_kuitansi_bawah") + " " + rd.GetString("operator_value_kuitansi") + " " + rd.GetString("value_kuitansi_atas"))
                        item4.SubItems.Add(rd.GetString("mulai_angsuran") + " - " + rd.GetString("sampai_angsuran"))
                        item4.SubItems.Add(rd.GetString("incentive") + "/" + rd.GetString("incentive_per"))
                        item4.SubItems.Add(rd.GetString("non_target") + "/" + rd.GetString("non_target_per"))

                        For et = 0 To hitung_data - 1
                            For write1 = 0 To arr_id1(et).Split("|").Length - 1
                                If Split(arr_id1(et), "|")(write1) = rd.GetString("nomor") Then
                                    If Split(arr_bayar_status(et), "|")(write1) = "0" Then
                                        count_not_pay = count_not_pay + 1
                                    Else
                                        count_pay = count_pay + 1
                                    End If
                                End If
                            Next
                        Next

                        item4.SubItems.Add(count_pay)
                        item4.SubItems.Add(count_not_pay)
                        item4.SubItems.Add(count_pay * rd.GetString("incentive") - count_not_pay * rd.GetString("non_target"))

                        grand_total_pembayaran_1 = grand_total_pembayaran_1 + count_pay
                        grand_total_pembayaran_2 = grand_total_pembayaran_2 + count_not_pay
                        grand_total_1 = grand_total_1 + (count_pay * rd.GetString("incentive") - count_not_pay * rd.GetString("non_target"))

                        count_pay = 0
                        count_not_pay = 0
                        no_coll = no_coll + 1

                    End While
                    connect.conn.Close()
                    no_coll = no_coll + 1
                    item4 = ListView4.Items.Add("")
                    item4.SubItems.Add("")
                    item4.SubItems.Add("")
                    item4.SubItems.Add("Total All")
                    item4.SubItems.Add("")
                    item4.SubItems.Add("")
                    item4.SubItems.Add(grand_total_pembayaran_1)
                    item4.SubItems.Add(grand_total_pembayaran_2)
                    If sum_incentive = 0 Then
                        item4.SubItems.Add(format_currency(grand_total_1))
                    Else
                        item4.SubItems.Add(format_currency(grand_total_1))
                    End If
                    ListView4.Items(no_coll).BackColor = Color.FromArgb(223, 237, 254)
                    ListView4.Items(no_coll).Font = New Font(ListView4.Font, FontStyle.Bold)
                    item2 = ListView2.Items.Add(Split(ComboBox1.Text, " - ")(0))
                    item2.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                    item2.SubItems.Add(format_currency(grand_total_1))
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")

                End If
                no_coll = no_coll + 1
                item = ListView4.Items.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")

                no_coll = no_coll + 1
            End If
        End If

        If CheckBox2.Checked = True Then

            If ComboBox1.Text <> "" Then

                Dim jml_total_incentive As Double
                Dim nilai2 As Double

                jml_total_incentive = 0.0
                nilai2 = 0.0

                item = ListView4.Items.Add("Other Incentive [ " + ComboBox11.Text + " " + TextBox2.Text + " ] :")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                ListView4.Items(no_coll).Font = New Font(ListView4.Font, FontStyle.Bold)

                item = ListView4.Items.Add("Collector Code")
                item.SubItems.Add("Collector Name")
                item.SubItems.Add("Installment")
                item.SubItems.Add("Value Kwitansi")
                item.SubItems.Add("Count Of Kwitansi")
                item.SubItems.Add("Incentive @ Kwitansi")
                item.SubItems.Add("Total Incentive")
                item.SubItems.Add("")
                item.SubItems.Add("")
                no_coll += 1
                ListView4.Items(no_coll).BackColor = Color.BlueViolet
                ListView4.Items(no_coll).ForeColor = Color.White
                ListView4.Items(no_coll).Font = New Font(ListView4.Font, FontStyle.Bold)

                If ComboBox1.Text = "all" Then
                    If conn3.State <> ConnectionState.Open Then
                        conn3.Open()
                    End If
                    Dim readkol_query As String
                    readkol_query = "select * from operation_collector order by kode_collector"
                    Dim readkol_t As MySqlCommand
                    Dim readkol_r As MySqlDataReader
                    readkol_t = New MySqlCommand(readkol_query, conn3)
                    readkol_r = readkol_t.ExecuteReader
                    While readkol_r.Read
                        If conn.State <> ConnectionState.Open Then
                            conn.Open()
                        End If

                        query = "select * from scheme_incentive_collector_lain where incentive_number = @incentive"
                        cmd = New MySqlCommand(query, conn)
                        cmd.Parameters.AddWithValue("@incentive", ComboBox6.Text)
                        rd = cmd.ExecuteReader

                        While rd.Read
                            no_coll = no_coll + 1

                            item = ListView4.Items.Add(readkol_r.GetString("kode_collector"))
                            item.SubItems.Add(readkol_r.GetString("nama_collector"))
                            item.SubItems.Add(rd.GetString("mulai_angsuran") + " - " + rd.GetString("sampai_angsuran"))
                            If rd.GetString("operator") = ">=" Or rd.GetString("operator") = ">" Then
                                item.SubItems.Add(rd.GetString("operator") + " " + rd.GetString("kwitansi_value_up"))
                            Else
                                item.SubItems.Add(rd.GetString("kwitansi_value_botton") + " " + rd.GetString("operator") + " " + rd.GetString("kwitansi_value_up"))
                            End If

                            If conn2.State <> ConnectionState.Open Then
                                conn2.Open()
                            End If

                            lock_pay_2 = False
                            If rd.GetString("operator") = ">=" Or rd.GetString("operator") = ">" Then
                                sSQL2 = "select count(kwitansi_number) as jumlah_kwitansi " + _
                                         " from entry_collection a, entry_collection_item b" + _
                                         " where a.nomor = b.nomor and month(a.bank_date) = @bulan and year(a.bank_date) = @tahun" + _
                                         " and a.status_lhi = '1' and a.collector_code = @collector and b.installment <> 1 and (b.pay) " + rd.GetString("operator") + " " + rd.GetString("kwitansi_value_up") + " and (installment >= " + rd.GetString("mulai_angsuran") + " and installment <= " + rd.GetString("sampai_angsuran") + ") "
                            Else
                                sSQL2 = "select count(kwitansi_number) as jumlah_kwitansi " + _
                                         " from entry_collection a, entry_collection_item b" + _
                                         " where a.nomor = b.nomor and month(a.bank_date) = @bulan and year(a.bank_date) = @tahun" + _
                                         " and a.status_lhi = '1' and a.collector_code = @collector and b.installment <> 1 and (" + rd.GetString("kwitansi_value_botton") + " " + rd.GetString("operator") + " (b.pay) and (b.pay)  " + rd.GetString("operator") + " " + rd.GetString("kwitansi_value_up") + ")  and (installment >= " + rd.GetString("mulai_angsuran") + " and installment <= " + rd.GetString("sampai_angsuran") + ") "
                            End If

                            cmd2 = New MySqlCommand(sSQL2, conn2)
                            cmd2.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                            cmd2.Parameters.AddWithValue("@tahun", TextBox2.Text)
                            cmd2.Parameters.AddWithValue("@collector", readkol_r.GetString("kode_collector"))
                            rd3 = cmd2.ExecuteReader
                            While rd3.Read
                                lock_pay_2 = True

                                item.SubItems.Add(rd3.GetString("jumlah_kwitansi"))
                                item.SubItems.Add(rd.GetString("incentive"))
                                item.SubItems.Add(format_currency(rd.GetDouble("incentive") * rd3.GetString("jumlah_kwitansi")))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                jml_total_incentive = jml_total_incentive + (rd.GetDouble("incentive") * rd3.GetString("jumlah_kwitansi"))
                                lock_pay = True
                            End While
                            rd3.Close()
                            cmd2.Dispose()
                            conn2.Close()

                            If lock_pay_2 = False Then
                                item.SubItems.Add("0")
                                item.SubItems.Add(rd.GetString("incentive"))
                                item.SubItems.Add("0")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                            End If

                        End While
                        no_coll = no_coll + 1

                        item = ListView4.Items.Add(readkol_r.GetString("kode_collector"))
                        item.SubItems.Add(readkol_r.GetString("nama_collector"))
                        item.SubItems.Add("")
                        item.SubItems.Add("Total Other Incentive")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add(format_currency(jml_total_incentive))
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        ListView4.Items(no_coll).BackColor = Color.FromArgb(223, 237, 254)
                        ListView4.Items(no_coll).Font = New Font(ListView4.Font, FontStyle.Bold)

                        If ListView2.Items.Count <> 0 Then
                            If summary_filled_by = 2 Then
                                item2 = ListView2.Items.Add(readkol_r.GetString("kode_collector"))
                                item2.SubItems.Add(readkol_r.GetString("nama_collector"))
                                item2.SubItems.Add("")
                                item2.SubItems.Add(format_currency(jml_total_incentive))
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                            Else
                                For i = 0 To ListView2.Items.Count - 1
                                    If ListView2.Items(i).Text = readkol_r.GetString("kode_collector") Then
                                        ListView2.Items(i).SubItems(3).Text = format_currency(jml_total_incentive)
                                    End If
                                Next
                            End If
                        Else
                            item2 = ListView2.Items.Add(readkol_r.GetString("kode_collector"))
                            item2.SubItems.Add(readkol_r.GetString("nama_collector"))
                            item2.SubItems.Add("")
                            item2.SubItems.Add(format_currency(jml_total_incentive))
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            summary_filled_by = 2
                        End If

                        rd.Close()
                        cmd.Dispose()
                        connect.conn.Close()

                        jml_total_incentive = 0

                    End While
                    readkol_r.Close()
                    readkol_t.Dispose()
                    conn3.Close()

                Else

                    If conn.State <> ConnectionState.Open Then
                        conn.Open()
                    End If

                    query = "select * from scheme_incentive_collector_lain where incentive_number = @incentive"
                    cmd = New MySqlCommand(query, conn)
                    cmd.Parameters.AddWithValue("@incentive", ComboBox6.Text)
                    rd = cmd.ExecuteReader

                    While rd.Read
                        no_coll = no_coll + 1

                        item = ListView4.Items.Add(Split(ComboBox1.Text, " - ")(0))
                        item.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                        item.SubItems.Add(rd.GetString("mulai_angsuran") + " - " + rd.GetString("sampai_angsuran"))
                        If rd.GetString("operator") = ">=" Or rd.GetString("operator") = ">" Then
                            item.SubItems.Add(rd.GetString("operator") + " " + rd.GetString("kwitansi_value_up"))
                        Else
                            item.SubItems.Add(rd.GetString("kwitansi_value_botton") + " " + rd.GetString("operator") + " " + rd.GetString("kwitansi_value_up"))
                        End If
                        If conn2.State <> ConnectionState.Open Then
                            conn2.Open()
                        End If

                        lock_pay_2 = False
                        If rd.GetString("operator") = ">=" Or rd.GetString("operator") = ">" Then
                            sSQL2 = "select count(kwitansi_number) as jumlah_kwitansi " + _
                                     " from entry_collection a, entry_collection_item b" + _
                                     " where a.nomor = b.nomor and month(a.bank_date) = @bulan and year(a.bank_date) = @tahun" + _
                                     " and a.status_lhi = '1' and a.collector_code = @collector and b.installment <> 1 and (b.pay) " + rd.GetString("operator") + " " + rd.GetString("kwitansi_value_up") + " and (installment >= " + rd.GetString("mulai_angsuran") + " and installment <= " + rd.GetString("sampai_angsuran") + ") "
                        Else
                            sSQL2 = "select count(kwitansi_number) as jumlah_kwitansi " + _
                                     " from entry_collection a, entry_collection_item b" + _
                                     " where a.nomor = b.nomor and month(a.bank_date) = @bulan and year(a.bank_date) = @tahun" + _
                                     " and a.status_lhi = '1' and a.collector_code = @collector and b.installment <> 1 and (" + rd.GetString("kwitansi_value_botton") + " " + rd.GetString("operator") + " (b.pay) and (b.pay)  " + rd.GetString("operator") + " " + rd.GetString("kwitansi_value_up") + ")  and (installment >= " + rd.GetString("mulai_angsuran") + " and installment <= " + rd.GetString("sampai_angsuran") + ") "
                        End If

                        cmd2 = New MySqlCommand(sSQL2, conn2)
                        cmd2.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                        cmd2.Parameters.AddWithValue("@tahun", TextBox2.Text)
                        cmd2.Parameters.AddWithValue("@collector", Split(ComboBox1.Text, " - ")(0))
                        rd3 = cmd2.ExecuteReader
                        While rd3.Read
                            lock_pay_2 = True

                            item.SubItems.Add(rd3.GetString("jumlah_kwitansi"))
                            item.SubItems.Add(rd.GetString("incentive"))
                            item.SubItems.Add(format_currency(rd.GetDouble("incentive") * rd3.GetString("jumlah_kwitansi")))
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            jml_total_incentive = jml_total_incentive + (rd.GetDouble("incentive") * rd3.GetString("jumlah_kwitansi"))
                            lock_pay = True
                        End While
                        rd3.Close()
                        cmd2.Dispose()
                        conn2.Close()

                        If lock_pay_2 = False Then
                            item.SubItems.Add("0")
                            item.SubItems.Add(rd.GetString("incentive"))
                            item.SubItems.Add("0")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                        End If

                    End While
                    no_coll = no_coll + 1

                    item = ListView4.Items.Add(Split(ComboBox1.Text, " - ")(0))
                    item.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                    item.SubItems.Add("")
                    item.SubItems.Add("Total Other Incentive")
                    item.SubItems.Add("")
                    item.SubItems.Add("")
                    item.SubItems.Add(format_currency(jml_total_incentive))
                    item.SubItems.Add("")
                    item.SubItems.Add("")
                    ListView4.Items(no_coll).BackColor = Color.FromArgb(223, 237, 254)
                    ListView4.Items(no_coll).Font = New Font(ListView4.Font, FontStyle.Bold)

                    If ListView2.Items.Count <> 0 Then
                        If summary_filled_by = 2 Then
                            item2 = ListView2.Items.Add(Split(ComboBox1.Text, " - ")(0))
                            item2.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                            item2.SubItems.Add("")
                            item2.SubItems.Add(format_currency(jml_total_incentive))
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                        Else
                            For i = 0 To ListView2.Items.Count - 1
                                If ListView2.Items(i).Text = Split(ComboBox1.Text, " - ")(0) Then
                                    ListView2.Items(i).SubItems(3).Text = format_currency(jml_total_incentive)
                                End If
                            Next
                        End If
                    Else
                        item2 = ListView2.Items.Add(Split(ComboBox1.Text, " - ")(0))
                        item2.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                        item2.SubItems.Add("")
                        item2.SubItems.Add(format_currency(jml_total_incentive))
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        summary_filled_by = 2
                    End If

                    rd.Close()
                    cmd.Dispose()
                    connect.conn.Close()
                    jml_total_incentive = 0
                End If

                no_coll = no_coll + 1
                item = ListView4.Items.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")

                no_coll = no_coll + 1
            End If
        End If

        If CheckBox3.Checked = True Then

            If ComboBox1.Text <> "" Then

                Dim jml_total_bonus As Double
                Dim nilai As Double
                Dim total_ach As Double

                jml_total_bonus = 0.0
                nilai = 0.0
                total_ach = 0.0
                Dim month_temp As String
                month_temp = bulan(ComboBox11.Text, "huruf")

                If Len(month_temp) = 1 Then
                    month_temp = "0" + month_temp
                End If

                item = ListView4.Items.Add("Bonus Of Month [ " + ComboBox11.Text + " " + TextBox2.Text + " ] :")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                ListView4.Items(no_coll).Font = New Font(ListView4.Font, FontStyle.Bold)

                item = ListView4.Items.Add("Collector Code")
                item.SubItems.Add("Collector Name")
                item.SubItems.Add("Total Of Achievement")
                item.SubItems.Add("Bonus")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                no_coll += 1
                ListView4.Items(no_coll).BackColor = Color.BlueViolet
                ListView4.Items(no_coll).ForeColor = Color.White
                ListView4.Items(no_coll).Font = New Font(ListView4.Font, FontStyle.Bold)
                If conn3.State <> ConnectionState.Open Then
                    conn3.Open()
                End If
                query = "select collector_code, sum(if(category = 'CA',total,0)) as CA " & _
                        ",sum((case when (category = 'CL' and jml_kwt = 1) then total" & _
                        " when (category = 'CL' and jml_kwt = 2) then (select sum(balance)+sum(pay) as total from billing_detail where customer_code = temp_tbl.customer_code and kuitansi_number <> '' and debet <> kredit and installment <> 1 and DATE_FORMAT(due_date,'%Y%m') <= '" + TextBox2.Text + month_temp + "' order by debet desc limit 1) " & _
                        " when (category = 'CL' and jml_kwt > 2) then (select sum(balance)+sum(pay) as total from billing_detail where customer_code = temp_tbl.customer_code and kuitansi_number <> '' and debet <> kredit and installment <> 1 and DATE_FORMAT(due_date,'%Y%m') <= '" + TextBox2.Text + month_temp + "' and kuitansi_number <> (select kuitansi_number from billing_detail where customer_code = temp_tbl.customer_code and kuitansi_number <> '' and debet <> kredit and installment <> 1 and DATE_FORMAT(due_date,'%Y%m') <= '" + TextBox2.Text + month_temp + "' order by due_date asc limit 1) order by due_date desc ) else 0 end)) as CL " & _
                        ",sum(if(category = 'TF',(select sum(balance)+sum(pay) as total from billing_detail where customer_code = temp_tbl.customer_code and kuitansi_number <> '' and debet <> kredit and installment <> 1 and DATE_FORMAT(due_date,'%Y%m') <= '" + TextBox2.Text + month_temp + "' order by due_date desc limit 1 ),0)) as TF" & _
                        ",sum(if(category = 'CC',(total-((10/100)*total)),0)) as CC  from (select b.collector_code" & _
                        ",min(b.due_date) as duedatemin" & _
                        " ,max(b.due_date) as duedatemax" & _
                        " ,sum(b.balance)+sum(b.pay) as total" & _
                        ",(case when (b.installment = 1 ) then 'DP'" & _
                        " when (PERIOD_DIFF(DATE_FORMAT(min(b.due_date),'%Y%m'),DATE_FORMAT(max(b.due_date),'%Y%m')) > 0 ) then ''" & _
                        " when (PERIOD_DIFF(DATE_FORMAT(min(b.due_date),'%Y%m'),DATE_FORMAT(max(b.due_date),'%Y%m')) = 0) then 'CA'" & _
                        " when (PERIOD_DIFF(DATE_FORMAT(min(b.due_date),'%Y%m'),DATE_FORMAT(max(b.due_date),'%Y%m')) = -1 ) then 'CL'" & _
                        " when (PERIOD_DIFF(DATE_FORMAT(min(b.due_date),'%Y%m'),DATE_FORMAT(max(b.due_date),'%Y%m')) = -2 ) then 'TF'" & _
                        " when (PERIOD_DIFF(DATE_FORMAT(min(b.due_date),'%Y%m'),DATE_FORMAT(max(b.due_date),'%Y%m')) <= -3 ) then 'CC' end) as category" & _
                        ",count(b.kuitansi_number) as jml_kwt,b.customer_code from billing a" & _
                        " , billing_detail b" & _
                        " where a.nomor_sales_order = b.nomor_sales_order" & _
                        " and kuitansi_number <> ''" & _
                        " and (debet <> kredit or DATE_FORMAT(b.bank_date,'%Y%m') = '" + TextBox2.Text + month_temp + "')" & _
                        " and installment <> 1" & _
                        " and DATE_FORMAT(b.due_date,'%Y%m') <= '" + TextBox2.Text + month_temp + "'" & _
                        " group by  a.customer_code" & _
                        " ) as temp_tbl" & _
                        " group by collector_code"
                query = "select collector_code,sum(if(category = 'CA',total,0)) as CA , sum(if(category = 'CL',total,0)) as CL , sum(if(category = 'TF',total,0)) as TF , sum(if(category = 'CC',total,0)) as CC from ( select *from collection_target_key where  month = @bulan and  year = @tahun and  cabang like CONCAT('%', @cabang, '%')) as tabel1 group by collector_code"

                Dim readlock As MySqlCommand
                Dim readreader_lock As MySqlDataReader

                readlock = New MySqlCommand(query, conn3)
                readlock.Parameters.AddWithValue("@bulan", ComboBox11.Text)
                readlock.Parameters.AddWithValue("@tahun", TextBox2.Text)
                readlock.Parameters.AddWithValue("@cabang", kode_branc)
                readreader_lock = readlock.ExecuteReader
                ListView3.Items.Clear()
                While readreader_lock.Read

                    item = ListView3.Items.Add(readreader_lock.GetString("collector_code"))
                    item.SubItems.Add(readreader_lock.GetString("CA"))
                    item.SubItems.Add(readreader_lock.GetString("CL"))
                    item.SubItems.Add(readreader_lock.GetString("TF"))
                    item.SubItems.Add(readreader_lock.GetString("CC"))
                    item.SubItems.Add(readreader_lock.GetDouble("CA") + readreader_lock.GetDouble("CL") + readreader_lock.GetDouble("TF") + readreader_lock.GetDouble("CC"))

                End While
                readreader_lock.Close()
                readlock.Dispose()

                If ComboBox1.Text = "all" Then
                    If conn3.State <> ConnectionState.Open Then
                        conn3.Open()
                    End If
                    Dim readkol_query As String
                    readkol_query = "select * from operation_collector order by kode_collector"
                    Dim readkol_t As MySqlCommand
                    Dim readkol_r As MySqlDataReader
                    readkol_t = New MySqlCommand(readkol_query, conn3)
                    readkol_r = readkol_t.ExecuteReader
                    While readkol_r.Read
                        Dim data_ada As Boolean
                        data_ada = False
                        If conn.State <> ConnectionState.Open Then
                            conn.Open()
                        End If

                        query = "select collector_code, sum(pay) as total_achievement from entry_collection a, entry_collection_item b where a.nomor = b.nomor and month(a.bank_date) = @bulan and year(a.bank_date) = @tahun" + _
                        " and a.status_lhi = '1' and a.collector_code = @collector" + _
                        " and b.installment <> 1 and b.nomor like CONCAT(@cabang, '%') group by collector_code "

                        cmd = New MySqlCommand(query, conn)
                        cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                        cmd.Parameters.AddWithValue("@tahun", TextBox2.Text)
                        cmd.Parameters.AddWithValue("@collector", readkol_r.GetString("kode_collector"))
                        cmd.Parameters.AddWithValue("@cabang", kode_branc)
                        rd = cmd.ExecuteReader

                        While rd.Read

                            data_ada = True

                            no_coll = no_coll + 1

                            item = ListView4.Items.Add(readkol_r.GetString("kode_collector"))
                            item.SubItems.Add(readkol_r.GetString("nama_collector"))
                            item.SubItems.Add(format_currency(rd.GetString("total_achievement")))
                            total_ach = 0
                            For i = 0 To ListView3.Items.Count - 1
                                If ListView3.Items(i).Text = readkol_r.GetString("kode_collector") Then
                                    total_ach = rd.GetDouble("total_achievement") / ListView3.Items(i).SubItems(5).Text * 100
                                    Exit For
                                End If
                            Next

                            If conn2.State <> ConnectionState.Open Then
                                conn2.Open()
                            End If

                            lock_pay = False
                            lock_pay_2 = False
                            sSQL2 = "select * from scheme_bonus_collector where bonus_number = @bonus "
                            cmd2 = New MySqlCommand(sSQL2, conn2)
                            cmd2.Parameters.AddWithValue("@bonus", ComboBox7.Text)
                            rd3 = cmd2.ExecuteReader
                            While rd3.Read
                                lock_pay = True
                                lock_pay_2 = False

                                Select Case rd3.GetString("operator_range")
                                    Case "<"
                                        If rd.GetDouble("total_achievement") > rd3.GetDouble("mulai_range_achievement") And rd.GetDouble("total_achievement") < rd3.GetDouble("sampai_range_achievement") Then
                                            Select Case rd3.GetString("operator")
                                                Case "<"
                                                    If total_ach > rd3.GetDouble("mulai_achievement") And total_ach < rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">"
                                                    If total_ach > rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "<="
                                                    If total_ach >= rd3.GetDouble("mulai_achievement") And total_ach <= rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">="
                                                    If total_ach >= rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "="
                                                    If total_ach = rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                            End Select
                                        End If

                                    Case ">"
                                        If rd.GetDouble("total_achievement") > rd3.GetDouble("sampai_range_achievement") Then
                                            Select Case rd3.GetString("operator")
                                                Case "<"
                                                    If total_ach > rd3.GetDouble("mulai_achievement") And total_ach < rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">"
                                                    If total_ach > rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "<="
                                                    If total_ach >= rd3.GetDouble("mulai_achievement") And total_ach <= rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">="
                                                    If total_ach >= rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "="
                                                    If total_ach = rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                            End Select
                                        End If

                                    Case "<="
                                        If rd.GetDouble("total_achievement") >= rd3.GetDouble("mulai_range_achievement") And rd.GetDouble("total_achievement") <= rd3.GetDouble("sampai_range_achievement") Then
                                            Select Case rd3.GetString("operator")
                                                Case "<"
                                                    If total_ach > rd3.GetDouble("mulai_achievement") And total_ach < rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">"
                                                    If total_ach > rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "<="
                                                    If total_ach >= rd3.GetDouble("mulai_achievement") And total_ach <= rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">="
                                                    If total_ach >= rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "="
                                                    If total_ach = rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                            End Select
                                        End If

                                    Case ">="
                                        If rd.GetDouble("total_achievement") >= rd3.GetDouble("sampai_range_achievement") Then
                                            Select Case rd3.GetString("operator")
                                                Case "<"
                                                    If total_ach > rd3.GetDouble("mulai_achievement") And total_ach < rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">"
                                                    If total_ach > rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "<="
                                                    If total_ach >= rd3.GetDouble("mulai_achievement") And total_ach <= rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">="
                                                    If total_ach >= rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "="
                                                    If total_ach = rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                            End Select
                                        End If

                                    Case "="
                                        If rd.GetDouble("total_achievement") = rd3.GetDouble("mulai_range_achievement") Or rd.GetDouble("total_achievement") = rd3.GetDouble("sampai_range_achievement") Then
                                            Select Case rd3.GetString("operator")
                                                Case "<"
                                                    If total_ach > rd3.GetDouble("mulai_achievement") And total_ach < rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">"
                                                    If total_ach > rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "<="
                                                    If total_ach >= rd3.GetDouble("mulai_achievement") And total_ach <= rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case ">="
                                                    If total_ach >= rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                                Case "="
                                                    If total_ach = rd3.GetDouble("sampai_achievement") Then
                                                        item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        item.SubItems.Add("")
                                                        jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                    End If
                                                    lock_pay_2 = True
                                                    If item.SubItems.Count > 3 Then Exit While
                                            End Select
                                        End If

                                End Select
                            End While
                            If item.SubItems.Count = 3 Then
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                            End If

                            If lock_pay = False Then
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

                        End While

                        If data_ada = False Then
                            no_coll = no_coll + 1

                            item = ListView4.Items.Add(readkol_r.GetString("kode_collector"))
                            item.SubItems.Add(readkol_r.GetString("nama_collector"))
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")

                        End If

                        If ListView2.Items.Count <> 0 Then
                            If summary_filled_by = 3 Then

                                item2 = ListView2.Items.Add(readkol_r.GetString("kode_collector"))
                                item2.SubItems.Add(readkol_r.GetString("nama_collector"))
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                If ListView4.Items(no_coll).SubItems.Count <= 3 Then
                                    item2.SubItems.Add("")
                                Else
                                    item2.SubItems.Add(ListView4.Items(no_coll).SubItems(3).Text)
                                End If

                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                            Else
                                For i = 0 To ListView2.Items.Count - 1
                                    If ListView2.Items(i).Text = readkol_r.GetString("kode_collector") Then

                                        If ListView4.Items(no_coll).SubItems.Count > 3 Then
                                            ListView2.Items(i).SubItems(4).Text = ListView4.Items(no_coll).SubItems(3).Text
                                            ListView2.Items(i).SubItems(5).Text = ListView4.Items(no_coll).SubItems(4).Text
                                        End If

                                    End If

                                Next
                            End If
                        Else
                            item2 = ListView2.Items.Add(readkol_r.GetString("kode_collector"))
                            item2.SubItems.Add(readkol_r.GetString("nama_collector"))
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            If ListView4.Items(no_coll).SubItems.Count <= 3 Then
                                item2.SubItems.Add("")
                            Else
                                item2.SubItems.Add(ListView4.Items(no_coll).SubItems(3).Text)
                            End If

                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            summary_filled_by = 3
                        End If

                        rd.Close()
                        cmd.Dispose()
                        connect.conn.Close()
                        jml_total_bonus = 0
                        nilai = 0

                    End While
                    readkol_r.Close()
                    readkol_t.Dispose()
                    conn3.Close()
                Else
                    Dim data_ada As Boolean
                    data_ada = False
                    If conn.State <> ConnectionState.Open Then
                        conn.Open()
                    End If

                    query = "select collector_code, sum(pay) as total_achievement from entry_collection a, entry_collection_item b where a.nomor = b.nomor and month(a.bank_date) = @bulan and year(a.bank_date) = @tahun" + _
                    " and a.status_lhi = '1' and a.collector_code = @collector" + _
                    " and b.installment <> 1 and b.nomor like CONCAT(@cabang, '%') group by collector_code "

                    cmd = New MySqlCommand(query, conn)
                    cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                    cmd.Parameters.AddWithValue("@tahun", TextBox2.Text)
                    cmd.Parameters.AddWithValue("@collector", Split(ComboBox1.Text, " - ")(0))
                    cmd.Parameters.AddWithValue("@cabang", kode_branc)
                    rd = cmd.ExecuteReader

                    While rd.Read

                        data_ada = True

                        no_coll = no_coll + 1

                        item = ListView4.Items.Add(Split(ComboBox1.Text, " - ")(0))
                        item.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                        item.SubItems.Add(format_currency(rd.GetString("total_achievement")))

                        total_ach = 0
                        For i = 0 To ListView3.Items.Count - 1
                            If ListView3.Items(i).Text = Split(ComboBox1.Text, " - ")(0) Then
                                total_ach = rd.GetDouble("total_achievement") / ListView3.Items(i).SubItems(5).Text * 100
                                Exit For
                            End If
                        Next

                        If conn2.State <> ConnectionState.Open Then
                            conn2.Open()
                        End If

                        lock_pay = False
                        sSQL2 = "select * from scheme_bonus_collector where bonus_number = @bonus "
                        cmd2 = New MySqlCommand(sSQL2, conn2)
                        cmd2.Parameters.AddWithValue("@bonus", ComboBox7.Text)
                        rd3 = cmd2.ExecuteReader
                        While rd3.Read
                            lock_pay = True
                            lock_pay_2 = False

                            Select Case rd3.GetString("operator_range")
                                Case "<"
                                    If rd.GetDouble("total_achievement") > rd3.GetDouble("mulai_range_achievement") And rd.GetDouble("total_achievement") < rd3.GetDouble("sampai_range_achievement") Then
                                        Select Case rd3.GetString("operator")
                                            Case "<"
                                                If total_ach > rd3.GetDouble("mulai_achievement") And total_ach < rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">"
                                                If total_ach > rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "<="
                                                If total_ach >= rd3.GetDouble("mulai_achievement") And total_ach <= rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">="
                                                If total_ach >= rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "="
                                                If total_ach = rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                        End Select
                                    End If

                                Case ">"
                                    If rd.GetDouble("total_achievement") > rd3.GetDouble("sampai_range_achievement") Then
                                        Select Case rd3.GetString("operator")
                                            Case "<"
                                                If total_ach > rd3.GetDouble("mulai_achievement") And total_ach < rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">"
                                                If total_ach > rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "<="
                                                If total_ach >= rd3.GetDouble("mulai_achievement") And total_ach <= rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">="
                                                If total_ach >= rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "="
                                                If total_ach = rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                        End Select
                                    End If

                                Case "<="
                                    If rd.GetDouble("total_achievement") >= rd3.GetDouble("mulai_range_achievement") And rd.GetDouble("total_achievement") <= rd3.GetDouble("sampai_range_achievement") Then
                                        Select Case rd3.GetString("operator")
                                            Case "<"
                                                If total_ach > rd3.GetDouble("mulai_achievement") And total_ach < rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">"
                                                If total_ach > rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "<="
                                                If total_ach >= rd3.GetDouble("mulai_achievement") And total_ach <= rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">="
                                                If total_ach >= rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "="
                                                If total_ach = rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                        End Select
                                    End If

                                Case ">="
                                    If rd.GetDouble("total_achievement") >= rd3.GetDouble("sampai_range_achievement") Then
                                        Select Case rd3.GetString("operator")
                                            Case "<"
                                                If total_ach > rd3.GetDouble("mulai_achievement") And total_ach < rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">"
                                                If total_ach > rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "<="
                                                If total_ach >= rd3.GetDouble("mulai_achievement") And total_ach <= rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">="
                                                If total_ach >= rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "="
                                                If total_ach = rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                        End Select
                                    End If

                                Case "="
                                    If rd.GetDouble("total_achievement") = rd3.GetDouble("mulai_range_achievement") Or rd.GetDouble("total_achievement") = rd3.GetDouble("sampai_range_achievement") Then
                                        Select Case rd3.GetString("operator")
                                            Case "<"
                                                If total_ach > rd3.GetDouble("mulai_achievement") And total_ach < rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">"
                                                If total_ach > rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "<="
                                                If total_ach >= rd3.GetDouble("mulai_achievement") And total_ach <= rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case ">="
                                                If total_ach >= rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                            Case "="
                                                If total_ach = rd3.GetDouble("sampai_achievement") Then
                                                    item.SubItems.Add(format_currency(rd3.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    jml_total_bonus = jml_total_bonus + rd3.GetDouble("bonus")
                                                End If
                                                lock_pay_2 = True
                                                If item.SubItems.Count > 3 Then Exit While
                                        End Select
                                    End If

                            End Select
                        End While
                        If item.SubItems.Count = 3 Then
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                        End If

                        If lock_pay = False Then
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

                    End While

                    If data_ada = False Then
                        no_coll = no_coll + 1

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

                    If ListView2.Items.Count <> 0 Then
                        If summary_filled_by = 3 Then

                            item2 = ListView2.Items.Add(Split(ComboBox1.Text, " - ")(0))
                            item2.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            If ListView4.Items(no_coll).SubItems.Count <= 3 Then
                                item2.SubItems.Add("")
                            Else
                                item2.SubItems.Add(ListView4.Items(no_coll).SubItems(3).Text)
                            End If

                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                        Else
                            For i = 0 To ListView2.Items.Count - 1
                                If ListView2.Items(i).Text = Split(ComboBox1.Text, " - ")(0) Then
                                    If ListView4.Items(no_coll).SubItems.Count > 3 Then
                                        ListView2.Items(i).SubItems(4).Text = ListView4.Items(no_coll).SubItems(3).Text
                                        ListView2.Items(i).SubItems(5).Text = ListView4.Items(no_coll).SubItems(4).Text
                                    End If

                                End If

                            Next
                        End If
                    Else
                        item2 = ListView2.Items.Add(Split(ComboBox1.Text, " - ")(0))
                        item2.SubItems.Add(Split(ComboBox1.Text, " - ")(1))
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        If ListView4.Items(no_coll).SubItems.Count <= 3 Then
                            item2.SubItems.Add("")
                        Else
                            item2.SubItems.Add(ListView4.Items(no_coll).SubItems(3).Text)
                        End If

                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        summary_filled_by = 3
                    End If
                    rd.Close()
                    cmd.Dispose()
                    connect.conn.Close()
                    jml_total_bonus = 0
                    nilai = 0
                End If

                no_coll = no_coll + 1
                item = ListView4.Items.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")

                no_coll = no_coll + 1
            End If
        End If

        If ListView2.Items.Count <> 0 Then
            For i = 0 To ListView2.Items.Count - 1
                Dim total_kolom_colom As Double
                total_kolom_colom = 0
                If ListView2.Items(i).SubItems(2).Text = "" Then
                    ListView2.Items(i).SubItems(2).Text = "0"
                End If

                If ListView2.Items(i).SubItems(3).Text = "" Then
                    ListView2.Items(i).SubItems(3).Text = "0"
                End If

                If ListView2.Items(i).SubItems(4).Text = "" Then
                    ListView2.Items(i).SubItems(4).Text = "0"
                End If

                If ListView2.Items(i).SubItems(5).Text = "" Then
                    ListView2.Items(i).SubItems(5).Text = "0"
                End If

                If ListView2.Items(i).SubItems(6).Text = "" Then
                    ListView2.Items(i).SubItems(6).Text = "0"
                End If

                If ListView2.Items(i).SubItems(7).Text = "" Then
                    ListView2.Items(i).SubItems(7).Text = "0"
                End If

                If ListView2.Items(i).SubItems(8).Text = "" Then
                    ListView2.Items(i).SubItems(8).Text = "0"
                End If

                total_kolom_colom = Int(Replace(ListView2.Items(i).SubItems(2).Text, ".", "")) + Int(Replace(ListView2.Items(i).SubItems(3).Text, ".", "")) + Int(Replace(ListView2.Items(i).SubItems(4).Text, ".", "")) + Int(Replace(ListView2.Items(i).SubItems(5).Text, ".", "")) + Int(Replace(ListView2.Items(i).SubItems(6).Text, ".", "")) + Int(Replace(ListView2.Items(i).SubItems(7).Text, ".", "")) + Int(Replace(ListView2.Items(i).SubItems(8).Text, ".", ""))
                ListView2.Items(i).SubItems(9).Text = format_currency(total_kolom_colom)
            Next
        End If

        logging("process incentive bonus collection ")
        Finally
            splash.CloseWaitScreen()
            splash = Nothing
            conn.Close()
            conn2.Close()
            conn3.Close()
        End Try
    End Sub

End Class
