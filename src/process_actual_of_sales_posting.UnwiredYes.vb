Imports MySql.Data.MySqlClient

Partial Public Class process_actual_of_sales_posting
    Inherits Form

    Private Sub yes2_Click(sender As Object, e As EventArgs)
        Dim query As String
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        Dim couter As String
        Dim couter_inv As Integer
        Dim couter_kwi As Integer
        Dim cmd As MySqlCommand
        Dim rd As MySqlDataReader

        Dim nomor_inv_total As String
        Dim nomor_kwitansi_total As String

        Dim cicilan As Integer
        Dim cek_data As Boolean = False

        Dim tgl_due As Date
        Dim tgl_doc As Date
        Dim kab As String
        Dim pro As String
        Dim cabang_old As String
        Dim logs As String = ""
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        End If


        cek_warehouse = False

        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then 'jika admin posting
            cabang_old = ""
            Dim FormWait As New Class_splash
            FormWait.ShowWaitScreen("Please Wait ")
            For x As Integer = 0 To ListView1.Items.Count - 1
                If ListView1.Items(x).Checked = True Then
                    If Split(ListView1.Items(x).SubItems(ListView1.Columns.Count - 1).Text, "-")(0) <> cabang_old Then
                        couter = couter_inv_kui2(Split(ListView1.Items(x).SubItems(ListView1.Columns.Count - 1).Text, "-")(0))
                        couter_inv = Int(Split(couter, "|")(1))
                        couter_kwi = Int(Split(couter, "|")(0))
                        cabang_old = Split(ListView1.Items(x).SubItems(ListView1.Columns.Count - 1).Text, "-")(0)
                    End If
                    pengecekan_warehouse(x)
                    If cek_valid = True Then 'jika tidak ada kesalahan kode warehouse
                        If ListView1.Items(x).SubItems(7).Text = "" Or ListView1.Items(x).SubItems(7).Text = "00/00/0000" Then
                            If ListView1.Items(x).SubItems(8).Text = "" Or ListView1.Items(x).SubItems(8).Text = "00/00/0000" Then
                                cek_data = True
                            Else
                                tgl_due = Date.Parse(ListView1.Items(x).SubItems(8).Text).AddMonths(1)


                                query = "update entry_actual_of_sales set status_actual_of_sales = '1' where nomor_sales_order = @p0"
                                execute_commandsql(query, "update", "", ListView1.Items(x).SubItems(ListView1.Columns.Count - 1).Text)
                                If ListView1.Items(x).SubItems(6).Text = "00/00/0000" Then
                                    tgl_doc = Date.Parse("9998-12-31")
                                Else
                                    tgl_doc = Date.Parse(ListView1.Items(x).SubItems(6).Text)
                                End If


                                couter_inv = couter_inv + 1
                                couter_kwi = couter_kwi + 1

                                pro = ListView1.Items(x).SubItems(16).Text
                                kab = ListView1.Items(x).SubItems(17).Text

                                nomor_inv_total = cabang_old & pro & kab & Format(tgl_doc, "MM") & Format(tgl_doc, "yy") & format_nomor_urut(couter_inv)
                                nomor_kwitansi_total = "DP" & pro & kab & Format(tgl_doc, "MM") & Format(tgl_doc, "yy") & "/01/" & format_nomor_urut(couter_kwi)

                                If conn.State = ConnectionState.Open Then
                                Else
                                    conn.Open()
                                End If
                                query = "select *from entry_actual_of_sales_item a, term b where a.nomor = @nomor and a.code_term = b.term_code order by CAST(installment as UNSIGNED) desc limit 1"

                                cmd = New MySqlCommand(query, conn)
                                cmd.Parameters.AddWithValue("@nomor", ListView1.Items(x).SubItems(ListView1.Columns.Count - 1).Text)
                                rd = cmd.ExecuteReader
                                While rd.Read
                                    cicilan = rd.GetString("installment")
                                End While
                                query = "insert into billing_pra (nomor_sales_order,no_order,deliveryman_code,helper_code,warehouse_code,deli_date,due_date,truck_number,no_spb,no_ro,no_rpf,status_billing,note,invoice_number,dp_receipt,diskon,total,total_installment,customer_code,veri_date,sp_date,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,dp) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,'0','',@p11,@p12,@p13,@p14,@p15,@p16,@p17,@p18,@p19,@p20,@p21,@p22,@p23,@p24,@p25,@p26,@p27,@p28,@p29,@p30,@p31,@p32,@p33)"
                                execute_commandsql(query, "insert", "", ListView1.Items(x).SubItems(ListView1.Columns.Count - 1).Text, ListView1.Items(x).Text, ListView1.Items(x).SubItems(2).Text, ListView1.Items(x).SubItems(3).Text, ListView1.Items(x).SubItems(4).Text, toSQLDate(tgl_doc), toSQLDate(tgl_due), ListView1.Items(x).SubItems(5).Text, ListView1.Items(x).SubItems(9).Text, ListView1.Items(x).SubItems(10).Text, ListView1.Items(x).SubItems(11).Text, nomor_inv_total, nomor_kwitansi_total, CDbl(ListView1.Items(x).SubItems(13).Text), CDbl(Replace(ListView1.Items(x).SubItems(14).Text, ".", "")), cicilan, ListView1.Items(x).SubItems(1).Text, toSQLDate(Date.Parse(ListView1.Items(x).SubItems(8).Text)), toSQLDate(Date.Parse(ListView1.Items(x).SubItems(30).Text)), ListView1.Items(x).SubItems(16).Text, ListView1.Items(x).SubItems(17).Text, ListView1.Items(x).SubItems(18).Text, ListView1.Items(x).SubItems(19).Text, ListView1.Items(x).SubItems(26).Text, ListView1.Items(x).SubItems(27).Text, ListView1.Items(x).SubItems(28).Text, ListView1.Items(x).SubItems(29).Text, ListView1.Items(x).SubItems(20).Text, ListView1.Items(x).SubItems(21).Text, ListView1.Items(x).SubItems(22).Text, ListView1.Items(x).SubItems(23).Text, ListView1.Items(x).SubItems(24).Text, ListView1.Items(x).SubItems(25).Text, CDbl(ListView1.Items(x).SubItems(31).Text))
                                logs = logs & " " & ListView1.Items(x).Text
                            End If
                        Else
                            query = "update entry_actual_of_sales set status_actual_of_sales = '1' where nomor_sales_order = @p0"
                            execute_commandsql(query, "update", "", ListView1.Items(x).SubItems(ListView1.Columns.Count - 1).Text)
                            If ListView1.Items(x).SubItems(6).Text = "00/00/0000" Then
                                tgl_doc = Date.Parse("9998-12-31")
                            Else
                                tgl_doc = Date.Parse(ListView1.Items(x).SubItems(6).Text)
                            End If
                            tgl_due = Date.Parse(ListView1.Items(x).SubItems(7).Text)

                            couter_inv = couter_inv + 1
                            couter_kwi = couter_kwi + 1

                            pro = ListView1.Items(x).SubItems(16).Text
                            kab = ListView1.Items(x).SubItems(17).Text

                            nomor_inv_total = cabang_old & pro & kab & Format(tgl_doc, "MM") & Format(tgl_doc, "yy") & format_nomor_urut(couter_inv)
                            nomor_kwitansi_total = "DP" & pro & kab & Format(tgl_doc, "MM") & Format(tgl_doc, "yy") & "/01/" & format_nomor_urut(couter_kwi)

                            If conn.State = ConnectionState.Open Then
                            Else
                                conn.Open()
                            End If
                            query = "select *from entry_actual_of_sales_item a, term b where a.nomor = @nomor and a.code_term = b.term_code order by CAST(installment as UNSIGNED) desc limit 1"

                            cmd = New MySqlCommand(query, conn)
                            cmd.Parameters.AddWithValue("@nomor", ListView1.Items(x).SubItems(ListView1.Columns.Count - 1).Text)
                            rd = cmd.ExecuteReader
                            While rd.Read
                                cicilan = rd.GetString("installment")
                            End While
                            query = "insert into billing_pra (nomor_sales_order,no_order,deliveryman_code,helper_code,warehouse_code,deli_date,due_date,truck_number,no_spb,no_ro,no_rpf,status_billing,note,invoice_number,dp_receipt,diskon,total,total_installment,customer_code,veri_date,sp_date,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,dp) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,'0','',@p11,@p12,@p13,@p14,@p15,@p16,@p17,@p18,@p19,@p20,@p21,@p22,@p23,@p24,@p25,@p26,@p27,@p28,@p29,@p30,@p31,@p32,@p33)"
                            execute_commandsql(query, "insert", "", ListView1.Items(x).SubItems(ListView1.Columns.Count - 1).Text, ListView1.Items(x).Text, ListView1.Items(x).SubItems(2).Text, ListView1.Items(x).SubItems(3).Text, ListView1.Items(x).SubItems(4).Text, toSQLDate(tgl_doc), toSQLDate(tgl_due), ListView1.Items(x).SubItems(5).Text, ListView1.Items(x).SubItems(9).Text, ListView1.Items(x).SubItems(10).Text, ListView1.Items(x).SubItems(11).Text, nomor_inv_total, nomor_kwitansi_total, CDbl(ListView1.Items(x).SubItems(13).Text), CDbl(Replace(ListView1.Items(x).SubItems(14).Text, ".", "")), cicilan, ListView1.Items(x).SubItems(1).Text, toSQLDate(Date.Parse(ListView1.Items(x).SubItems(8).Text)), toSQLDate(Date.Parse(ListView1.Items(x).SubItems(30).Text)), ListView1.Items(x).SubItems(16).Text, ListView1.Items(x).SubItems(17).Text, ListView1.Items(x).SubItems(18).Text, ListView1.Items(x).SubItems(19).Text, ListView1.Items(x).SubItems(26).Text, ListView1.Items(x).SubItems(27).Text, ListView1.Items(x).SubItems(28).Text, ListView1.Items(x).SubItems(29).Text, ListView1.Items(x).SubItems(20).Text, ListView1.Items(x).SubItems(21).Text, ListView1.Items(x).SubItems(22).Text, ListView1.Items(x).SubItems(23).Text, ListView1.Items(x).SubItems(24).Text, ListView1.Items(x).SubItems(25).Text, CDbl(ListView1.Items(x).SubItems(31).Text))
                            logs = logs & " " & ListView1.Items(x).Text
                        End If
                    Else
                        cek_warehouse = True
                    End If

                    query = "update customer set last_sales_date = '" & toSQLDate(tgl_doc) & "' where customer_code = @p0"
                    execute_commandsql(query, "update", "", ListView1.Items(x).SubItems(1).Text)
                    query = "update master_cabang set kuitansi = '" & couter_kwi & "',invoice  = '" & couter_inv & "' where kode_cabang = @p0"
                    execute_commandsql(query, "update", "", cabang_old)

                End If
            Next
            query = "update master_cabang set kuitansi = '" & couter_kwi & "',invoice  = '" & couter_inv & "' where kode_cabang = @p0"
            execute_commandsql(query, "update", "", cabang_old)

            If cek_warehouse = True Or cek_data = True Then
                MsgBox("Please check warehouse code, delidate, duedate, veridate", vbInformation, "Information")
            End If
            logging("approve yes for data process actual of sales posting [" & logs & "]")

            refreshall()

            FormWait.CloseWaitScreen()

            FormWait = Nothing
        Else 'jika yg posting supervisor
            couter = couter_inv_kui2(Menu_Utama.ToolStripStatusLabel5.Tag)
            couter_inv = Int(Split(couter, "|")(1))
            couter_kwi = Int(Split(couter, "|")(0))

            Dim FormWait As New Class_splash
            FormWait.ShowWaitScreen("Please Wait ")
            For x As Integer = 0 To ListView1.Items.Count - 1
                If ListView1.Items(x).Checked = True Then
                    pengecekan_warehouse(x)
                    If cek_valid = True Then 'jika tidak ada kesalahan kode warehouse
                        If ListView1.Items(x).SubItems(7).Text = "" Or ListView1.Items(x).SubItems(7).Text = "00/00/0000" Then
                            If ListView1.Items(x).SubItems(8).Text = "" Or ListView1.Items(x).SubItems(8).Text = "00/00/0000" Then
                                cek_data = True
                            Else
                                tgl_due = Date.Parse(ListView1.Items(x).SubItems(8).Text).AddMonths(1)
                                query = "update entry_actual_of_sales set status_actual_of_sales = '1' where nomor_sales_order = @p0"
                                execute_commandsql(query, "update", "", ListView1.Items(x).SubItems(ListView1.Columns.Count - 1).Text)
                                If ListView1.Items(x).SubItems(6).Text = "00/00/0000" Then
                                    tgl_doc = Date.Parse("9998-12-31")
                                Else
                                    tgl_doc = Date.Parse(ListView1.Items(x).SubItems(6).Text)
                                End If

                                couter_inv = couter_inv + 1
                                couter_kwi = couter_kwi + 1

                                pro = ListView1.Items(x).SubItems(16).Text
                                kab = ListView1.Items(x).SubItems(17).Text

                                nomor_inv_total = kode_branc & pro & kab & Format(tgl_doc, "MM") & Format(tgl_doc, "yy") & format_nomor_urut(couter_inv)
                                nomor_kwitansi_total = "DP" & pro & kab & Format(tgl_doc, "MM") & Format(tgl_doc, "yy") & "/01/" & format_nomor_urut(couter_kwi)

                                If conn.State = ConnectionState.Open Then
                                Else
                                    conn.Open()
                                End If
                                query = "select *from entry_actual_of_sales_item a, term b where a.nomor = @nomor and a.code_term = b.term_code order by CAST(installment as UNSIGNED) desc limit 1"
                                cmd = New MySqlCommand(query, conn)
                                cmd.Parameters.AddWithValue("@nomor", ListView1.Items(x).SubItems(ListView1.Columns.Count - 1).Text)
                                rd = cmd.ExecuteReader
                                While rd.Read
                                    cicilan = rd.GetString("installment")
                                End While
                                query = "insert into billing_pra (nomor_sales_order,no_order,deliveryman_code,helper_code,warehouse_code,deli_date,due_date,truck_number,no_spb,no_ro,no_rpf,status_billing,note,invoice_number,dp_receipt,diskon,total,total_installment,customer_code,veri_date,sp_date,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,dp) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,'0','',@p11,@p12,@p13,@p14,@p15,@p16,@p17,@p18,@p19,@p20,@p21,@p22,@p23,@p24,@p25,@p26,@p27,@p28,@p29,@p30,@p31,@p32,@p33)"
                                execute_commandsql(query, "insert", "", ListView1.Items(x).SubItems(ListView1.Columns.Count - 1).Text, ListView1.Items(x).Text, ListView1.Items(x).SubItems(2).Text, ListView1.Items(x).SubItems(3).Text, ListView1.Items(x).SubItems(4).Text, toSQLDate(tgl_doc), toSQLDate(tgl_due), ListView1.Items(x).SubItems(5).Text, ListView1.Items(x).SubItems(9).Text, ListView1.Items(x).SubItems(10).Text, ListView1.Items(x).SubItems(11).Text, nomor_inv_total, nomor_kwitansi_total, CDbl(ListView1.Items(x).SubItems(13).Text), CDbl(Replace(ListView1.Items(x).SubItems(14).Text, ".", "")), cicilan, ListView1.Items(x).SubItems(1).Text, toSQLDate(Date.Parse(ListView1.Items(x).SubItems(8).Text)), toSQLDate(Date.Parse(ListView1.Items(x).SubItems(30).Text)), ListView1.Items(x).SubItems(16).Text, ListView1.Items(x).SubItems(17).Text, ListView1.Items(x).SubItems(18).Text, ListView1.Items(x).SubItems(19).Text, ListView1.Items(x).SubItems(26).Text, ListView1.Items(x).SubItems(27).Text, ListView1.Items(x).SubItems(28).Text, ListView1.Items(x).SubItems(29).Text, ListView1.Items(x).SubItems(20).Text, ListView1.Items(x).SubItems(21).Text, ListView1.Items(x).SubItems(22).Text, ListView1.Items(x).SubItems(23).Text, ListView1.Items(x).SubItems(24).Text, ListView1.Items(x).SubItems(25).Text, CDbl(ListView1.Items(x).SubItems(31).Text))
                                logs = logs & " " & ListView1.Items(x).Text
                            End If
                        Else
                            query = "update entry_actual_of_sales set status_actual_of_sales = '1' where nomor_sales_order = @p0"
                            execute_commandsql(query, "update", "", ListView1.Items(x).SubItems(ListView1.Columns.Count - 1).Text)
                            If ListView1.Items(x).SubItems(6).Text = "00/00/0000" Then
                                tgl_doc = Date.Parse("9998-12-31")
                            Else
                                tgl_doc = Date.Parse(ListView1.Items(x).SubItems(6).Text)
                            End If
                            tgl_due = Date.Parse(ListView1.Items(x).SubItems(7).Text)


                            couter_inv = couter_inv + 1
                            couter_kwi = couter_kwi + 1

                            pro = ListView1.Items(x).SubItems(16).Text
                            kab = ListView1.Items(x).SubItems(17).Text

                            nomor_inv_total = kode_branc & pro & kab & Format(tgl_doc, "MM") & Format(tgl_doc, "yy") & format_nomor_urut(couter_inv)
                            nomor_kwitansi_total = "DP" & pro & kab & Format(tgl_doc, "MM") & Format(tgl_doc, "yy") & "/01/" & format_nomor_urut(couter_kwi)

                            If conn.State = ConnectionState.Open Then
                            Else
                                conn.Open()
                            End If
                            query = "select *from entry_actual_of_sales_item a, term b where a.nomor = @nomor and a.code_term = b.term_code order by CAST(installment as UNSIGNED) desc limit 1"
                            cmd = New MySqlCommand(query, conn)
                            cmd.Parameters.AddWithValue("@nomor", ListView1.Items(x).SubItems(ListView1.Columns.Count - 1).Text)
                            rd = cmd.ExecuteReader
                            While rd.Read
                                cicilan = rd.GetString("installment")
                            End While
                            query = "insert into billing_pra (nomor_sales_order,no_order,deliveryman_code,helper_code,warehouse_code,deli_date,due_date,truck_number,no_spb,no_ro,no_rpf,status_billing,note,invoice_number,dp_receipt,diskon,total,total_installment,customer_code,veri_date,sp_date,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,dp) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,'0','',@p11,@p12,@p13,@p14,@p15,@p16,@p17,@p18,@p19,@p20,@p21,@p22,@p23,@p24,@p25,@p26,@p27,@p28,@p29,@p30,@p31,@p32,@p33)"
                            execute_commandsql(query, "insert", "", ListView1.Items(x).SubItems(ListView1.Columns.Count - 1).Text, ListView1.Items(x).Text, ListView1.Items(x).SubItems(2).Text, ListView1.Items(x).SubItems(3).Text, ListView1.Items(x).SubItems(4).Text, toSQLDate(tgl_doc), toSQLDate(tgl_due), ListView1.Items(x).SubItems(5).Text, ListView1.Items(x).SubItems(9).Text, ListView1.Items(x).SubItems(10).Text, ListView1.Items(x).SubItems(11).Text, nomor_inv_total, nomor_kwitansi_total, CDbl(ListView1.Items(x).SubItems(13).Text), CDbl(Replace(ListView1.Items(x).SubItems(14).Text, ".", "")), cicilan, ListView1.Items(x).SubItems(1).Text, toSQLDate(Date.Parse(ListView1.Items(x).SubItems(8).Text)), toSQLDate(Date.Parse(ListView1.Items(x).SubItems(30).Text)), ListView1.Items(x).SubItems(16).Text, ListView1.Items(x).SubItems(17).Text, ListView1.Items(x).SubItems(18).Text, ListView1.Items(x).SubItems(19).Text, ListView1.Items(x).SubItems(26).Text, ListView1.Items(x).SubItems(27).Text, ListView1.Items(x).SubItems(28).Text, ListView1.Items(x).SubItems(29).Text, ListView1.Items(x).SubItems(20).Text, ListView1.Items(x).SubItems(21).Text, ListView1.Items(x).SubItems(22).Text, ListView1.Items(x).SubItems(23).Text, ListView1.Items(x).SubItems(24).Text, ListView1.Items(x).SubItems(25).Text, CDbl(ListView1.Items(x).SubItems(31).Text))
                            logs = logs & " " & ListView1.Items(x).Text
                        End If
                    Else
                        cek_warehouse = True
                    End If

                    query = "update customer set last_sales_date = '" & toSQLDate(tgl_doc) & "' where customer_code = @p0"
                    execute_commandsql(query, "update", "", ListView1.Items(x).SubItems(1).Text)

                End If
            Next


            query = "update master_cabang set kuitansi = '" & couter_kwi & "',invoice  = '" & couter_inv & "' where kode_cabang = @p0"
            execute_commandsql(query, "update", "", kode_branc)

            If cek_warehouse = True Or cek_data = True Then
                MsgBox("Please check warehouse code, delidate, duedate, veridate", vbInformation, "Information")
            End If
            logging("approve yes for data process actual of sales posting [" & logs & "]")
            refreshall()

            FormWait.CloseWaitScreen()

            FormWait = Nothing

        End If

    End Sub

End Class
