Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Windows.Forms
Imports System.Data
Imports System.Text
Partial Public Class process_actual_of_sales_posting
    Inherits System.Windows.Forms.Form

    Private Sub yestoall1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yestoall1.Click
        ' kalau list item kosong
        If ListView1.Items.Count = 0 Then Exit Sub
        refreshall()

        Dim couter_inv_kui As String
        Dim invoice_awal As Integer
        Dim kuitansi_awal As Integer

        Dim splash As Class_splash
        Dim spash As Class_splash

        Dim i, a3 As Integer
        Dim cmd As MySqlCommand
        Dim dr As MySqlDataReader
        Dim sql, kab, pro As String
        Dim d1, due, veri As Date

        Dim cicilan As Integer
        Dim invoiceduluakhir As Boolean = False
        Dim cabang_old As String
        Dim invoice, kuitansi As String

        Dim kodeapproveyes As String
        kodeapproveyes = ""

        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            cabang_old = ""
            splash = New Class_splash
            splash.ShowWaitScreen("Please Wait ")
            ' looping inputan
            For i = 0 To ListView1.Items.Count - 1
                If Split(ListView1.Items.Item(i).SubItems(ListView1.Columns.Count - 1).Text, "-")(0) <> cabang_old Then
                    couter_inv_kui = global1.couter_inv_kui2(Split(ListView1.Items.Item(i).SubItems(ListView1.Columns.Count - 1).Text, "-")(0))
                    invoice_awal = Int(Split(couter_inv_kui, "|")(1))
                    kuitansi_awal = Int(Split(couter_inv_kui, "|")(0))

                    cabang_old = Split(ListView1.Items.Item(i).SubItems(ListView1.Columns.Count - 1).Text, "-")(0)
                    invoice_awal = invoice_awal + 1
                    kuitansi_awal = kuitansi_awal + 1


                    invoice_awal = cek_invoice(format_nomor_urut(invoice_awal), cabang_old)
                    kuitansi_awal = cek_kwitansi(format_nomor_urut(kuitansi_awal), cabang_old)

                End If

                pengecekan_warehouse(i)

                If cek_valid = True Then
                    If ListView1.Items.Item(i).SubItems(7).Text = "" Or ListView1.Items.Item(i).SubItems(7).Text = "00/00/0000" Then
                        If ListView1.Items.Item(i).SubItems(8).Text = "" Or ListView1.Items.Item(i).SubItems(8).Text = "00/00/0000" Then
                            invoiceduluakhir = True
                            Continue For
                        Else
                            veri = Date.Parse(ListView1.Items.Item(i).SubItems(8).Text)
                            due = veri.AddMonths(1)
                            sql = "update entry_actual_of_sales set status_actual_of_sales = '1' where nomor_sales_order = @p0"
                            execute_commandsql(sql, "update", "", ListView1.Items.Item(i).SubItems(ListView1.Columns.Count - 1).Text)
                            ' nmr inv dan kwitansi terbaru
                            If ListView1.Items.Item(i).SubItems(6).Text = "00/00/0000" Then
                                d1 = DateTime.Parse("9998-12-31")
                            Else
                                d1 = DateTime.Parse(ListView1.Items.Item(i).SubItems(6).Text)
                            End If
                            pro = ListView1.Items.Item(i).SubItems(16).Text
                            kab = ListView1.Items.Item(i).SubItems(17).Text
                            invoice = cabang_old & pro & kab & Format(d1, "MM") & Format(d1, "yy") & format_nomor_urut(invoice_awal)
                            kuitansi = "DP" & pro & kab & Format(d1, "MM") & Format(d1, "yy") & "/01/" & format_nomor_urut(kuitansi_awal)
                            If conn.State <> ConnectionState.Open Then
                                conn.Open()
                            End If
                            sql = "select *from entry_actual_of_sales_item a, term b where a.nomor = @nomor and a.code_term = b.term_code order by CAST(installment as UNSIGNED) desc limit 1"
                            cmd = New MySqlCommand(sql, conn)
                            cmd.Parameters.AddWithValue("@nomor", ListView1.Items.Item(i).SubItems(ListView1.Columns.Count - 1).Text)
                            dr = cmd.ExecuteReader
                            Do While dr.Read
                                cicilan = dr.GetString("installment")
                            Loop
                            sql = "insert into billing_pra (nomor_sales_order,no_order,deliveryman_code,helper_code,warehouse_code,deli_date,due_date,truck_number,no_spb,no_ro,no_rpf,status_billing,note,invoice_number,dp_receipt,diskon,total,total_installment,customer_code,veri_date,sp_date,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,dp) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,'0','',@p11,@p12,@p13,@p14,@p15,@p16,@p17,@p18,@p19,@p20,@p21,@p22,@p23,@p24,@p25,@p26,@p27,@p28,@p29,@p30,@p31,@p32,@p33)"
                            execute_commandsql(sql, "insert", "", ListView1.Items.Item(i).SubItems(ListView1.Columns.Count - 1).Text, ListView1.Items.Item(i).Text, ListView1.Items.Item(i).SubItems(2).Text, ListView1.Items.Item(i).SubItems(3).Text, ListView1.Items.Item(i).SubItems(4).Text, toSQLDate(d1), toSQLDate(due), ListView1.Items.Item(i).SubItems(5).Text, ListView1.Items.Item(i).SubItems(9).Text, ListView1.Items.Item(i).SubItems(10).Text, ListView1.Items.Item(i).SubItems(11).Text, invoice, kuitansi, CDbl(ListView1.Items.Item(i).SubItems(13).Text), CDbl(Replace(ListView1.Items.Item(i).SubItems(14).Text, ".", "")), cicilan, ListView1.Items.Item(i).SubItems(1).Text, toSQLDate(DateTime.Parse(ListView1.Items.Item(i).SubItems(8).Text)), toSQLDate(DateTime.Parse(ListView1.Items.Item(i).SubItems(30).Text)), ListView1.Items.Item(i).SubItems(16).Text, ListView1.Items.Item(i).SubItems(17).Text, ListView1.Items.Item(i).SubItems(18).Text, ListView1.Items.Item(i).SubItems(19).Text, ListView1.Items.Item(i).SubItems(26).Text, ListView1.Items.Item(i).SubItems(27).Text, ListView1.Items.Item(i).SubItems(28).Text, ListView1.Items.Item(i).SubItems(29).Text, ListView1.Items.Item(i).SubItems(20).Text, ListView1.Items.Item(i).SubItems(21).Text, ListView1.Items.Item(i).SubItems(22).Text, ListView1.Items.Item(i).SubItems(23).Text, ListView1.Items.Item(i).SubItems(24).Text, ListView1.Items.Item(i).SubItems(25).Text, CDbl(ListView1.Items.Item(i).SubItems(31).Text))
                            kodeapproveyes = kodeapproveyes & " " & ListView1.Items.Item(i).Text
                            sql = "update customer set last_sales_date = '" & toSQLDate(d1) & "' where customer_code = @p0"
                            execute_commandsql(sql, "update", "", ListView1.Items.Item(i).SubItems(1).Text)
                        End If

                    Else
                        sql = "update entry_actual_of_sales set status_actual_of_sales = '1' where nomor_sales_order = @p0"
                        execute_commandsql(sql, "update", "", ListView1.Items.Item(i).SubItems(ListView1.Columns.Count - 1).Text)

                        ' nmr inv dan kwitansi terbaru
                        If ListView1.Items.Item(i).SubItems(6).Text = "00/00/0000" Then
                            d1 = DateTime.Parse("9998-12-31")
                        Else
                            d1 = DateTime.Parse(ListView1.Items.Item(i).SubItems(6).Text)
                        End If
                        due = Date.Parse(ListView1.Items.Item(i).SubItems(7).Text)
                        pro = ListView1.Items.Item(i).SubItems(16).Text
                        kab = ListView1.Items.Item(i).SubItems(17).Text
                        invoice = cabang_old & pro & kab & Format(d1, "MM") & Format(d1, "yy") & format_nomor_urut(invoice_awal)
                        kuitansi = "DP" & pro & kab & Format(d1, "MM") & Format(d1, "yy") & "/01/" & format_nomor_urut(kuitansi_awal)
                        If conn.State <> ConnectionState.Open Then
                            conn.Open()
                        End If
                        sql = "select *from entry_actual_of_sales_item a, term b where a.nomor = @nomor and a.code_term = b.term_code order by CAST(installment as UNSIGNED) desc limit 1"
                        cmd = New MySqlCommand(sql, conn)
                        cmd.Parameters.AddWithValue("@nomor", ListView1.Items.Item(i).SubItems(ListView1.Columns.Count - 1).Text)
                        dr = cmd.ExecuteReader
                        Do While dr.Read
                            cicilan = dr.GetString("installment")
                        Loop
                        sql = "insert into billing_pra (nomor_sales_order,no_order,deliveryman_code,helper_code,warehouse_code,deli_date,due_date,truck_number,no_spb,no_ro,no_rpf,status_billing,note,invoice_number,dp_receipt,diskon,total,total_installment,customer_code,veri_date,sp_date,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,dp) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,'0','',@p11,@p12,@p13,@p14,@p15,@p16,@p17,@p18,@p19,@p20,@p21,@p22,@p23,@p24,@p25,@p26,@p27,@p28,@p29,@p30,@p31,@p32,@p33)"
                        execute_commandsql(sql, "insert", "", ListView1.Items.Item(i).SubItems(ListView1.Columns.Count - 1).Text, ListView1.Items.Item(i).Text, ListView1.Items.Item(i).SubItems(2).Text, ListView1.Items.Item(i).SubItems(3).Text, ListView1.Items.Item(i).SubItems(4).Text, toSQLDate(d1), toSQLDate(due), ListView1.Items.Item(i).SubItems(5).Text, ListView1.Items.Item(i).SubItems(9).Text, ListView1.Items.Item(i).SubItems(10).Text, ListView1.Items.Item(i).SubItems(11).Text, invoice, kuitansi, CDbl(ListView1.Items.Item(i).SubItems(13).Text), CDbl(Replace(ListView1.Items.Item(i).SubItems(14).Text, ".", "")), cicilan, ListView1.Items.Item(i).SubItems(1).Text, toSQLDate(DateTime.Parse(ListView1.Items.Item(i).SubItems(8).Text)), toSQLDate(DateTime.Parse(ListView1.Items.Item(i).SubItems(30).Text)), ListView1.Items.Item(i).SubItems(16).Text, ListView1.Items.Item(i).SubItems(17).Text, ListView1.Items.Item(i).SubItems(18).Text, ListView1.Items.Item(i).SubItems(19).Text, ListView1.Items.Item(i).SubItems(26).Text, ListView1.Items.Item(i).SubItems(27).Text, ListView1.Items.Item(i).SubItems(28).Text, ListView1.Items.Item(i).SubItems(29).Text, ListView1.Items.Item(i).SubItems(20).Text, ListView1.Items.Item(i).SubItems(21).Text, ListView1.Items.Item(i).SubItems(22).Text, ListView1.Items.Item(i).SubItems(23).Text, ListView1.Items.Item(i).SubItems(24).Text, ListView1.Items.Item(i).SubItems(25).Text, CDbl(ListView1.Items.Item(i).SubItems(31).Text))
                        kodeapproveyes = kodeapproveyes & " " & ListView1.Items.Item(i).Text
                        sql = "update customer set last_sales_date = '" & toSQLDate(d1) & "' where customer_code = @p0"
                        execute_commandsql(sql, "update", "", ListView1.Items.Item(i).SubItems(1).Text)

                    End If
                Else
                    cek_warehouse = True
                    Continue For
                End If

                ' update kuitansi n invoice terbaru
                sql = "update master_cabang set kuitansi = '" & kuitansi_awal & "',invoice  = '" & invoice_awal & "' where kode_cabang = @p0"
                execute_commandsql(sql, "update", "", cabang_old)

                invoice_awal = invoice_awal + 1
                kuitansi_awal = kuitansi_awal + 1
            Next
            If cek_warehouse = True Or invoiceduluakhir = True Then
                MsgBox("Please check warehouse code, delidate, duedate, veridate", MsgBoxStyle.Information, "Information")
            End If
            logging("approve yes for data process actual of sales posting [" & kodeapproveyes & "]")
            refreshall()
            splash.CloseWaitScreen()
            splash = Nothing
        Else
            couter_inv_kui = global1.couter_inv_kui2(CType(Menu_Utama.ToolStripStatusLabel5.Tag, String))
            invoice_awal = Int(Split(couter_inv_kui, "|")(1))
            kuitansi_awal = Int(Split(couter_inv_kui, "|")(0))

            invoice_awal = invoice_awal + 1
            kuitansi_awal = kuitansi_awal + 1

            '*******cek invoice dan kuitansi gk samo ******
            invoice_awal = cek_invoice(format_nomor_urut(invoice_awal), kode_branc)
            kuitansi_awal = cek_kwitansi(format_nomor_urut(kuitansi_awal), kode_branc)

            spash = New Class_splash
            spash.ShowWaitScreen("Please Wait ")

            ' looping inputan
            For a3 = 0 To ListView1.Items.Count - 1
                pengecekan_warehouse(a3)
                If cek_valid = True Then
                    If ListView1.Items.Item(a3).SubItems(7).Text = "" Or ListView1.Items.Item(a3).SubItems(7).Text = "00/00/0000" Then
                        If ListView1.Items.Item(a3).SubItems(8).Text = "" Or ListView1.Items.Item(a3).SubItems(8).Text = "00/00/0000" Then
                            invoiceduluakhir = True
                            Continue For
                        Else
                            veri = Date.Parse(ListView1.Items.Item(a3).SubItems(8).Text)
                            due = veri.AddMonths(1)
                            sql = "update entry_actual_of_sales set status_actual_of_sales = '1' where nomor_sales_order = @p0"
                            execute_commandsql(sql, "update", "", ListView1.Items.Item(a3).SubItems(ListView1.Columns.Count - 1).Text)
                            ' nmr inv dan kwitansi terbaru
                            If ListView1.Items.Item(a3).SubItems(6).Text = "00/00/0000" Then
                                d1 = DateTime.Parse("9998-12-31")
                            Else
                                d1 = DateTime.Parse(ListView1.Items.Item(a3).SubItems(6).Text)
                            End If
                            pro = ListView1.Items.Item(a3).SubItems(16).Text
                            kab = ListView1.Items.Item(a3).SubItems(17).Text
                            invoice = kode_branc & pro & kab & Format(d1, "MM") & Format(d1, "yy") & format_nomor_urut(invoice_awal)
                            kuitansi = "DP" & pro & kab & Format(d1, "MM") & Format(d1, "yy") & "/01/" & format_nomor_urut(kuitansi_awal)
                            If conn.State <> ConnectionState.Open Then
                                conn.Open()
                            End If
                            sql = "select *from entry_actual_of_sales_item a, term b where a.nomor = @nomor and a.code_term = b.term_code order by CAST(installment as UNSIGNED) desc limit 1"
                            cmd = New MySqlCommand(sql, conn)
                            cmd.Parameters.AddWithValue("@nomor", ListView1.Items.Item(a3).SubItems(ListView1.Columns.Count - 1).Text)
                            dr = cmd.ExecuteReader
                            Do While dr.Read
                                cicilan = dr.GetString("installment")
                            Loop
                            sql = "insert into billing_pra (nomor_sales_order,no_order,deliveryman_code,helper_code,warehouse_code,deli_date,due_date,truck_number,no_spb,no_ro,no_rpf,status_billing,note,invoice_number,dp_receipt,diskon,total,total_installment,customer_code,veri_date,sp_date,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,dp) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,'0','',@p11,@p12,@p13,@p14,@p15,@p16,@p17,@p18,@p19,@p20,@p21,@p22,@p23,@p24,@p25,@p26,@p27,@p28,@p29,@p30,@p31,@p32,@p33)"

                            execute_commandsql(sql, "insert", "", ListView1.Items.Item(a3).SubItems(ListView1.Columns.Count - 1).Text, ListView1.Items.Item(a3).Text, ListView1.Items.Item(a3).SubItems(2).Text, ListView1.Items.Item(a3).SubItems(3).Text, ListView1.Items.Item(a3).SubItems(4).Text, toSQLDate(d1), toSQLDate(due), ListView1.Items.Item(a3).SubItems(5).Text, ListView1.Items.Item(a3).SubItems(9).Text, ListView1.Items.Item(a3).SubItems(10).Text, ListView1.Items.Item(a3).SubItems(11).Text, invoice, kuitansi, CDbl(ListView1.Items.Item(a3).SubItems(13).Text), CDbl(Replace(ListView1.Items.Item(a3).SubItems(14).Text, ".", "")), cicilan, ListView1.Items.Item(a3).SubItems(1).Text, toSQLDate(DateTime.Parse(ListView1.Items.Item(a3).SubItems(8).Text)), toSQLDate(DateTime.Parse(ListView1.Items.Item(a3).SubItems(30).Text)), ListView1.Items.Item(a3).SubItems(16).Text, ListView1.Items.Item(a3).SubItems(17).Text, ListView1.Items.Item(a3).SubItems(18).Text, ListView1.Items.Item(a3).SubItems(19).Text, ListView1.Items.Item(a3).SubItems(26).Text, ListView1.Items.Item(a3).SubItems(27).Text, ListView1.Items.Item(a3).SubItems(28).Text, ListView1.Items.Item(a3).SubItems(29).Text, ListView1.Items.Item(a3).SubItems(20).Text, ListView1.Items.Item(a3).SubItems(21).Text, ListView1.Items.Item(a3).SubItems(22).Text, ListView1.Items.Item(a3).SubItems(23).Text, ListView1.Items.Item(a3).SubItems(24).Text, ListView1.Items.Item(a3).SubItems(25).Text, CDbl(ListView1.Items.Item(a3).SubItems(31).Text))
                            kodeapproveyes = kodeapproveyes & " " & ListView1.Items.Item(a3).Text
                            sql = "update customer set last_sales_date = '" & toSQLDate(d1) & "' where customer_code = @p0"
                            execute_commandsql(sql, "update", "", ListView1.Items.Item(a3).SubItems(1).Text)
                        End If

                    Else
                        sql = "update entry_actual_of_sales set status_actual_of_sales = '1' where nomor_sales_order = @p0"
                        execute_commandsql(sql, "update", "", ListView1.Items.Item(a3).SubItems(ListView1.Columns.Count - 1).Text)

                        ' nmr inv dan kwitansi terbaru
                        If ListView1.Items.Item(a3).SubItems(6).Text = "00/00/0000" Then
                            d1 = DateTime.Parse("9998-12-31")
                        Else
                            d1 = DateTime.Parse(ListView1.Items.Item(a3).SubItems(6).Text)
                        End If
                        due = Date.Parse(ListView1.Items.Item(a3).SubItems(7).Text)
                        pro = ListView1.Items.Item(a3).SubItems(16).Text
                        kab = ListView1.Items.Item(a3).SubItems(17).Text
                        invoice = kode_branc & pro & kab & Format(d1, "MM") & Format(d1, "yy") & format_nomor_urut(invoice_awal)
                        kuitansi = "DP" & pro & kab & Format(d1, "MM") & Format(d1, "yy") & "/01/" & format_nomor_urut(kuitansi_awal)
                        If conn.State <> ConnectionState.Open Then
                            conn.Open()
                        End If
                        sql = "select *from entry_actual_of_sales_item a, term b where a.nomor = @nomor and a.code_term = b.term_code order by CAST(installment as UNSIGNED) desc limit 1"
                        cmd = New MySqlCommand(sql, conn)
                        cmd.Parameters.AddWithValue("@nomor", ListView1.Items.Item(a3).SubItems(ListView1.Columns.Count - 1).Text)
                        dr = cmd.ExecuteReader
                        Do While dr.Read
                            cicilan = dr.GetString("installment")
                        Loop
                        sql = "insert into billing_pra (nomor_sales_order,no_order,deliveryman_code,helper_code,warehouse_code,deli_date,due_date,truck_number,no_spb,no_ro,no_rpf,status_billing,note,invoice_number,dp_receipt,diskon,total,total_installment,customer_code,veri_date,sp_date,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,dp) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,'0','',@p11,@p12,@p13,@p14,@p15,@p16,@p17,@p18,@p19,@p20,@p21,@p22,@p23,@p24,@p25,@p26,@p27,@p28,@p29,@p30,@p31,@p32,@p33)"

                        execute_commandsql(sql, "insert", "", ListView1.Items.Item(a3).SubItems(ListView1.Columns.Count - 1).Text, ListView1.Items.Item(a3).Text, ListView1.Items.Item(a3).SubItems(2).Text, ListView1.Items.Item(a3).SubItems(3).Text, ListView1.Items.Item(a3).SubItems(4).Text, toSQLDate(d1), toSQLDate(due), ListView1.Items.Item(a3).SubItems(5).Text, ListView1.Items.Item(a3).SubItems(9).Text, ListView1.Items.Item(a3).SubItems(10).Text, ListView1.Items.Item(a3).SubItems(11).Text, invoice, kuitansi, CDbl(ListView1.Items.Item(a3).SubItems(13).Text), CDbl(Replace(ListView1.Items.Item(a3).SubItems(14).Text, ".", "")), cicilan, ListView1.Items.Item(a3).SubItems(1).Text, toSQLDate(DateTime.Parse(ListView1.Items.Item(a3).SubItems(8).Text)), toSQLDate(DateTime.Parse(ListView1.Items.Item(a3).SubItems(30).Text)), ListView1.Items.Item(a3).SubItems(16).Text, ListView1.Items.Item(a3).SubItems(17).Text, ListView1.Items.Item(a3).SubItems(18).Text, ListView1.Items.Item(a3).SubItems(19).Text, ListView1.Items.Item(a3).SubItems(26).Text, ListView1.Items.Item(a3).SubItems(27).Text, ListView1.Items.Item(a3).SubItems(28).Text, ListView1.Items.Item(a3).SubItems(29).Text, ListView1.Items.Item(a3).SubItems(20).Text, ListView1.Items.Item(a3).SubItems(21).Text, ListView1.Items.Item(a3).SubItems(22).Text, ListView1.Items.Item(a3).SubItems(23).Text, ListView1.Items.Item(a3).SubItems(24).Text, ListView1.Items.Item(a3).SubItems(25).Text, CDbl(ListView1.Items.Item(a3).SubItems(31).Text))
                        kodeapproveyes = kodeapproveyes & " " & ListView1.Items.Item(a3).Text
                        sql = "update customer set last_sales_date = '" & toSQLDate(d1) & "' where customer_code = @p0"
                        execute_commandsql(sql, "update", "", ListView1.Items.Item(a3).SubItems(1).Text)

                    End If
                Else
                    cek_warehouse = True
                    Continue For
                End If

                sql = "update master_cabang set kuitansi = '" & kuitansi_awal & "',invoice  = '" & invoice_awal & "' where kode_cabang = @p0"
                execute_commandsql(sql, "update", "", kode_branc)

                invoice_awal = invoice_awal + 1
                kuitansi_awal = kuitansi_awal + 1
            Next
            If cek_warehouse = True Or invoiceduluakhir = True Then
                MsgBox("Please check warehouse code, delidate, duedate, veridate", MsgBoxStyle.Information, "Information")
            End If
            logging("approve yes for data process actual of sales posting [" & kodeapproveyes & "]")
            refreshall()
            spash.CloseWaitScreen()
            spash = Nothing
        End If

    End Sub


End Class
