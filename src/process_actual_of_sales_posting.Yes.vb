Imports MySql.Data.MySqlClient
Partial Public Class process_actual_of_sales_posting
    Inherits System.Windows.Forms.Form

    Private Sub yes1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yes1.Click
        If ListView1.Items.Count = 0 Then Exit Sub
        Dim query, nomor, nomor_inv, nomor_kui As String
        Dim tgl_veri As Boolean
        Dim tgl_pra As Date
        tgl_veri = False
        nomor = ""
        Dim cicilan As Integer
        Dim rd As MySqlDataReader
        Dim Get_cmd As MySqlCommand
        If ListView1.CheckedItems.Count = 0 Then
            Exit Sub
        Else
            cek_warehouse = False
            If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
                Dim cabang_old As String = ""
                Dim splash As New Class_splash
                splash.ShowWaitScreen("Please Wait ")
                Dim no_inv, no_kui As Integer
                Dim couter As String
                For i As Integer = 0 To ListView1.Items.Count - 1
                    If ListView1.Items(i).Checked = True Then
                        If Split(ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text, "-")(0) <> cabang_old Then
                            couter = couter_inv_kui2(Split(ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text, "-")(0))
                            no_inv = Int(Split(couter, "|")(1))
                            no_kui = Int(Split(couter, "|")(0))
                            cabang_old = Split(ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text, "-")(0)
                            no_inv = no_inv + 1
                            no_kui = no_kui + 1
                            no_inv = cek_invoice(format_nomor_urut(no_inv), cabang_old)
                            no_kui = cek_kwitansi(format_nomor_urut(no_kui), cabang_old)
                        End If
                        Call pengecekan_warehouse(i)
                        If cek_valid = True Then
                            If ListView1.Items(i).SubItems(7).Text = "" Or ListView1.Items(i).SubItems(7).Text = "00/00/0000" Then
                                If ListView1.Items(i).SubItems(8).Text = "" Or ListView1.Items(i).SubItems(8).Text = "00/00/0000" Then
                                    tgl_veri = True
                                Else
                                    Dim date2 As DateTime = DateTime.Parse(ListView1.Items(i).SubItems(8).Text)
                                    Dim sp_date As Date = date2.AddMonths(1)
                                    query = "update entry_actual_of_sales set status_actual_of_sales = '1' where nomor_sales_order = @p0"
                                    execute_commandsql(query, "update", "", ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text)
                                    If ListView1.Items(i).SubItems(6).Text = "00/00/0000" Then
                                        tgl_pra = DateTime.Parse("9998-12-31")
                                    Else
                                        tgl_pra = DateTime.Parse(ListView1.Items(i).SubItems(6).Text)
                                    End If
                                    Dim pro As String = ListView1.Items(i).SubItems(16).Text
                                    Dim kab As String = ListView1.Items(i).SubItems(17).Text
                                    no_inv = cek_invoice(format_nomor_urut(no_inv), cabang_old)
                                    nomor_inv = cabang_old + pro + kab + Format(tgl_pra, "MM") + Format(tgl_pra, "yy") & format_nomor_urut(no_inv)
                                    no_kui = cek_kwitansi(format_nomor_urut(no_kui), cabang_old)
                                    nomor_kui = "DP" + pro + kab + Format(tgl_pra, "MM") + Format(tgl_pra, "yy") + "/01/" & format_nomor_urut(no_kui)
                                    If conn.State <> ConnectionState.Open Then
                                        conn.Open()
                                    End If

                                    query = "select *from entry_actual_of_sales_item a, term b where a.nomor = @nomor and a.code_term = b.term_code order by CAST(installment as UNSIGNED) desc limit 1"
                                    Get_cmd = New MySqlCommand(query, conn)
                                    Get_cmd.Parameters.AddWithValue("@nomor", ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text)
                                    rd = Get_cmd.ExecuteReader()
                                    While rd.Read()
                                        cicilan = rd.GetString("installment")
                                    End While
                                    rd.Close()
                                    query = "insert into billing_pra (nomor_sales_order,no_order,deliveryman_code,helper_code,warehouse_code,deli_date,due_date,truck_number,no_spb,no_ro,no_rpf,status_billing,note,invoice_number,dp_receipt,diskon,total,total_installment,customer_code,veri_date,sp_date,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,dp) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,'0','',@p11,@p12,@p13,@p14,@p15,@p16,@p17,@p18,@p19,@p20,@p21,@p22,@p23,@p24,@p25,@p26,@p27,@p28,@p29,@p30,@p31,@p32,@p33)"
                                    execute_commandsql(query, "insert", "", _
                                    ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text, _
                                    ListView1.Items(i).Text, _
                                    ListView1.Items(i).SubItems(2).Text, _
                                    ListView1.Items(i).SubItems(3).Text, _
                                    ListView1.Items(i).SubItems(4).Text, _
                                    toSQLDate(tgl_pra), _
                                    toSQLDate(sp_date), _
                                    ListView1.Items(i).SubItems(5).Text, _
                                    ListView1.Items(i).SubItems(9).Text, _
                                    ListView1.Items(i).SubItems(10).Text, _
                                    ListView1.Items(i).SubItems(11).Text, _
                                    nomor_inv, _
                                    nomor_kui, _
                                    CDbl(ListView1.Items(i).SubItems(13).Text), _
                                    CDbl(Replace(ListView1.Items(i).SubItems(14).Text, ".", "")), _
                                    cicilan, _
                                    ListView1.Items(i).SubItems(1).Text, _
                                    toSQLDate(DateTime.Parse(ListView1.Items(i).SubItems(8).Text)), _
                                    toSQLDate(DateTime.Parse(ListView1.Items(i).SubItems(30).Text)), _
                                    ListView1.Items(i).SubItems(16).Text, _
                                    ListView1.Items(i).SubItems(17).Text, _
                                    ListView1.Items(i).SubItems(18).Text, _
                                    ListView1.Items(i).SubItems(19).Text, _
                                    ListView1.Items(i).SubItems(26).Text, _
                                    ListView1.Items(i).SubItems(27).Text, _
                                    ListView1.Items(i).SubItems(28).Text, _
                                    ListView1.Items(i).SubItems(29).Text, _
                                    ListView1.Items(i).SubItems(20).Text, _
                                    ListView1.Items(i).SubItems(21).Text, _
                                    ListView1.Items(i).SubItems(22).Text, _
                                    ListView1.Items(i).SubItems(23).Text, _
                                    ListView1.Items(i).SubItems(24).Text, _
                                    ListView1.Items(i).SubItems(25).Text, _
                                    CDbl(ListView1.Items(i).SubItems(31).Text))
                                    nomor = nomor + " " + ListView1.Items(i).Text
                                End If
                            Else
                                query = "update entry_actual_of_sales set status_actual_of_sales = '1' where nomor_sales_order = @p0"
                                execute_commandsql(query, "update", "", ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text)
                                If ListView1.Items(i).SubItems(6).Text = "00/00/0000" Then
                                    tgl_pra = DateTime.Parse("9998-12-31")
                                Else
                                    tgl_pra = DateTime.Parse(ListView1.Items(i).SubItems(6).Text)
                                End If
                                Dim sp_date As Date = DateTime.Parse(ListView1.Items(i).SubItems(7).Text)
                                Dim pro As String = ListView1.Items(i).SubItems(16).Text
                                Dim kab As String = ListView1.Items(i).SubItems(17).Text
                                nomor_inv = cabang_old + pro + kab + Format(tgl_pra, "MM") + Format(tgl_pra, "yy") & format_nomor_urut(no_inv)
                                nomor_kui = "DP" + pro + kab + Format(tgl_pra, "MM") + Format(tgl_pra, "yy") + "/01/" & format_nomor_urut(no_kui)
                                If conn.State <> ConnectionState.Open Then
                                    conn.Open()
                                End If
                                query = "select *from entry_actual_of_sales_item a, term b where a.nomor = @nomor and a.code_term = b.term_code order by CAST(installment as UNSIGNED) desc limit 1"
                                Get_cmd = New MySqlCommand(query, conn)
                                Get_cmd.Parameters.AddWithValue("@nomor", ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text)
                                rd = Get_cmd.ExecuteReader()
                                While rd.Read()
                                    cicilan = rd.GetString("installment")
                                End While
                                rd.Close()
                                query = "insert into billing_pra (nomor_sales_order,no_order,deliveryman_code,helper_code,warehouse_code,deli_date,due_date,truck_number,no_spb,no_ro,no_rpf,status_billing,note,invoice_number,dp_receipt,diskon,total,total_installment,customer_code,veri_date,sp_date,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,dp) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,'0','',@p11,@p12,@p13,@p14,@p15,@p16,@p17,@p18,@p19,@p20,@p21,@p22,@p23,@p24,@p25,@p26,@p27,@p28,@p29,@p30,@p31,@p32,@p33)"
                                execute_commandsql(query, "insert", "", _
                                ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text, _
                                ListView1.Items(i).Text, _
                                ListView1.Items(i).SubItems(2).Text, _
                                ListView1.Items(i).SubItems(3).Text, _
                                ListView1.Items(i).SubItems(4).Text, _
                                toSQLDate(tgl_pra), _
                                toSQLDate(sp_date), _
                                ListView1.Items(i).SubItems(5).Text, _
                                ListView1.Items(i).SubItems(9).Text, _
                                ListView1.Items(i).SubItems(10).Text, _
                                ListView1.Items(i).SubItems(11).Text, _
                                nomor_inv, _
                                nomor_kui, _
                                CDbl(ListView1.Items(i).SubItems(13).Text), _
                                CDbl(Replace(ListView1.Items(i).SubItems(14).Text, ".", "")), _
                                cicilan, _
                                ListView1.Items(i).SubItems(1).Text, _
                                toSQLDate(DateTime.Parse(ListView1.Items(i).SubItems(8).Text)), _
                                toSQLDate(DateTime.Parse(ListView1.Items(i).SubItems(30).Text)), _
                                ListView1.Items(i).SubItems(16).Text, _
                                ListView1.Items(i).SubItems(17).Text, _
                                ListView1.Items(i).SubItems(18).Text, _
                                ListView1.Items(i).SubItems(19).Text, _
                                ListView1.Items(i).SubItems(26).Text, _
                                ListView1.Items(i).SubItems(27).Text, _
                                ListView1.Items(i).SubItems(28).Text, _
                                ListView1.Items(i).SubItems(29).Text, _
                                ListView1.Items(i).SubItems(20).Text, _
                                ListView1.Items(i).SubItems(21).Text, _
                                ListView1.Items(i).SubItems(22).Text, _
                                ListView1.Items(i).SubItems(23).Text, _
                                ListView1.Items(i).SubItems(24).Text, _
                                ListView1.Items(i).SubItems(25).Text, _
                                CDbl(ListView1.Items(i).SubItems(31).Text))
                                nomor = nomor + " " + ListView1.Items(i).Text
                            End If
                        Else
                            cek_warehouse = True
                        End If

                        query = "update customer set last_sales_date = '" & toSQLDate(tgl_pra) & "' where customer_code = @p0"
                        execute_commandsql(query, "update", "", ListView1.Items(i).SubItems(1).Text)

                        query = "update master_cabang set kuitansi = '" & no_kui & "',invoice  = '" & no_inv & "' where kode_cabang = @p0"
                        execute_commandsql(query, "update", "", cabang_old)
                        no_inv = no_inv + 1
                        no_kui = no_kui + 1
                    End If
                Next
                If cek_warehouse = True Or tgl_veri = True Then
                    MsgBox("Please check warehouse code, delidate, duedate, veridate", MsgBoxStyle.Information, "Information")
                End If
                logging("approve yes for data process actual of sales posting [" + nomor + "]")
                refreshall()
                splash.CloseWaitScreen()
                splash = Nothing
            Else
                Dim couter As String = couter_inv_kui2(Menu_Utama.ToolStripStatusLabel5.Tag)
                Dim no_inv As Integer = Int(Split(couter, "|")(1))
                Dim no_kui As Integer = Int(Split(couter, "|")(0))
                no_inv = no_inv + 1
                no_kui = no_kui + 1
                no_inv = cek_invoice(format_nomor_urut(no_inv), kode_branc)
                no_kui = cek_kwitansi(format_nomor_urut(no_kui), kode_branc)
                Dim splash As New Class_splash
                splash.ShowWaitScreen("Please Wait ")

                For i As Integer = 0 To ListView1.Items.Count - 1
                    If ListView1.Items(i).Checked = True Then
                        Call pengecekan_warehouse(i)
                        If cek_valid = True Then
                            If ListView1.Items(i).SubItems(7).Text = "" Or ListView1.Items(i).SubItems(7).Text = "00/00/0000" Then
                                If ListView1.Items(i).SubItems(8).Text = "" Or ListView1.Items(i).SubItems(8).Text = "00/00/0000" Then
                                    tgl_veri = True
                                Else

                                    Dim date2 As DateTime = DateTime.Parse(ListView1.Items(i).SubItems(8).Text)
                                    Dim sp_date As Date = date2.AddMonths(1)
                                    query = "update entry_actual_of_sales set status_actual_of_sales = '1' where nomor_sales_order = @p0"
                                    execute_commandsql(query, "update", "", ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text)
                                    If ListView1.Items(i).SubItems(6).Text = "00/00/0000" Then
                                        tgl_pra = DateTime.Parse("9998-12-31")
                                    Else
                                        tgl_pra = DateTime.Parse(ListView1.Items(i).SubItems(6).Text)
                                    End If
                                    Dim pro As String = ListView1.Items(i).SubItems(16).Text
                                    Dim kab As String = ListView1.Items(i).SubItems(17).Text
                                    nomor_inv = kode_branc + pro + kab + Format(tgl_pra, "MM") + Format(tgl_pra, "yy") & format_nomor_urut(no_inv)
                                    nomor_kui = "DP" + pro + kab + Format(tgl_pra, "MM") + Format(tgl_pra, "yy") + "/01/" & format_nomor_urut(no_kui)
                                    If conn.State <> ConnectionState.Open Then
                                        conn.Open()
                                    End If
                                    query = "select *from entry_actual_of_sales_item a, term b where a.nomor = @nomor and a.code_term = b.term_code order by CAST(installment as UNSIGNED) desc limit 1"
                                    Get_cmd = New MySqlCommand(query, conn)
                                    Get_cmd.Parameters.AddWithValue("@nomor", ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text)
                                    rd = Get_cmd.ExecuteReader()
                                    While rd.Read()
                                        cicilan = rd.GetString("installment")
                                    End While
                                    rd.Close()
                                    query = "insert into billing_pra (nomor_sales_order,no_order,deliveryman_code,helper_code,warehouse_code,deli_date,due_date,truck_number,no_spb,no_ro,no_rpf,status_billing,note,invoice_number,dp_receipt,diskon,total,total_installment,customer_code,veri_date,sp_date,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,dp) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,'0','',@p11,@p12,@p13,@p14,@p15,@p16,@p17,@p18,@p19,@p20,@p21,@p22,@p23,@p24,@p25,@p26,@p27,@p28,@p29,@p30,@p31,@p32,@p33)"
                                    execute_commandsql(query, "insert", "", _
                                    ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text, _
                                    ListView1.Items(i).Text, _
                                    ListView1.Items(i).SubItems(2).Text, _
                                    ListView1.Items(i).SubItems(3).Text, _
                                    ListView1.Items(i).SubItems(4).Text, _
                                    toSQLDate(tgl_pra), _
                                    toSQLDate(sp_date), _
                                    ListView1.Items(i).SubItems(5).Text, _
                                    ListView1.Items(i).SubItems(9).Text, _
                                    ListView1.Items(i).SubItems(10).Text, _
                                    ListView1.Items(i).SubItems(11).Text, _
                                    nomor_inv, _
                                    nomor_kui, _
                                    CDbl(ListView1.Items(i).SubItems(13).Text), _
                                    CDbl(Replace(ListView1.Items(i).SubItems(14).Text, ".", "")), _
                                    cicilan, _
                                    ListView1.Items(i).SubItems(1).Text, _
                                    toSQLDate(DateTime.Parse(ListView1.Items(i).SubItems(8).Text)), _
                                    toSQLDate(DateTime.Parse(ListView1.Items(i).SubItems(30).Text)), _
                                    ListView1.Items(i).SubItems(16).Text, _
                                    ListView1.Items(i).SubItems(17).Text, _
                                    ListView1.Items(i).SubItems(18).Text, _
                                    ListView1.Items(i).SubItems(19).Text, _
                                    ListView1.Items(i).SubItems(26).Text, _
                                    ListView1.Items(i).SubItems(27).Text, _
                                    ListView1.Items(i).SubItems(28).Text, _
                                    ListView1.Items(i).SubItems(29).Text, _
                                    ListView1.Items(i).SubItems(20).Text, _
                                    ListView1.Items(i).SubItems(21).Text, _
                                    ListView1.Items(i).SubItems(22).Text, _
                                    ListView1.Items(i).SubItems(23).Text, _
                                    ListView1.Items(i).SubItems(24).Text, _
                                    ListView1.Items(i).SubItems(25).Text, _
                                    CDbl(ListView1.Items(i).SubItems(31).Text))
                                    nomor = nomor + " " + ListView1.Items(i).Text
                                End If
                            Else
                                query = "update entry_actual_of_sales set status_actual_of_sales = '1' where nomor_sales_order = @p0"
                                execute_commandsql(query, "update", "", ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text)
                                If ListView1.Items(i).SubItems(6).Text = "00/00/0000" Then
                                    tgl_pra = DateTime.Parse("9998-12-31")
                                Else
                                    tgl_pra = DateTime.Parse(ListView1.Items(i).SubItems(6).Text)
                                End If
                                Dim sp_date As Date = DateTime.Parse(ListView1.Items(i).SubItems(7).Text)
                                Dim pro As String = ListView1.Items(i).SubItems(16).Text
                                Dim kab As String = ListView1.Items(i).SubItems(17).Text
                                nomor_inv = kode_branc + pro + kab + Format(tgl_pra, "MM") + Format(tgl_pra, "yy") & format_nomor_urut(no_inv)
                                nomor_kui = "DP" + pro + kab + Format(tgl_pra, "MM") + Format(tgl_pra, "yy") + "/01/" & format_nomor_urut(no_kui)
                                If conn.State <> ConnectionState.Open Then
                                    conn.Open()
                                End If
                                query = "select *from entry_actual_of_sales_item a, term b where a.nomor = @nomor and a.code_term = b.term_code order by CAST(installment as UNSIGNED) desc limit 1"
                                Get_cmd = New MySqlCommand(query, conn)
                                Get_cmd.Parameters.AddWithValue("@nomor", ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text)
                                rd = Get_cmd.ExecuteReader()
                                While rd.Read()
                                    cicilan = rd.GetString("installment")
                                End While
                                rd.Close()
                                query = "insert into billing_pra (nomor_sales_order,no_order,deliveryman_code,helper_code,warehouse_code,deli_date,due_date,truck_number,no_spb,no_ro,no_rpf,status_billing,note,invoice_number,dp_receipt,diskon,total,total_installment,customer_code,veri_date,sp_date,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,spv_code,coordinator_code,verificator_code,collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,dp) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,'0','',@p11,@p12,@p13,@p14,@p15,@p16,@p17,@p18,@p19,@p20,@p21,@p22,@p23,@p24,@p25,@p26,@p27,@p28,@p29,@p30,@p31,@p32,@p33)"
                                execute_commandsql(query, "insert", "", _
                                ListView1.Items(i).SubItems(ListView1.Columns.Count - 1).Text, _
                                ListView1.Items(i).Text, _
                                ListView1.Items(i).SubItems(2).Text, _
                                ListView1.Items(i).SubItems(3).Text, _
                                ListView1.Items(i).SubItems(4).Text, _
                                toSQLDate(tgl_pra), _
                                toSQLDate(sp_date), _
                                ListView1.Items(i).SubItems(5).Text, _
                                ListView1.Items(i).SubItems(9).Text, _
                                ListView1.Items(i).SubItems(10).Text, _
                                ListView1.Items(i).SubItems(11).Text, _
                                nomor_inv, _
                                nomor_kui, _
                                CDbl(ListView1.Items(i).SubItems(13).Text), _
                                CDbl(Replace(ListView1.Items(i).SubItems(14).Text, ".", "")), _
                                cicilan, _
                                ListView1.Items(i).SubItems(1).Text, _
                                toSQLDate(DateTime.Parse(ListView1.Items(i).SubItems(8).Text)), _
                                toSQLDate(DateTime.Parse(ListView1.Items(i).SubItems(30).Text)), _
                                ListView1.Items(i).SubItems(16).Text, _
                                ListView1.Items(i).SubItems(17).Text, _
                                ListView1.Items(i).SubItems(18).Text, _
                                ListView1.Items(i).SubItems(19).Text, _
                                ListView1.Items(i).SubItems(26).Text, _
                                ListView1.Items(i).SubItems(27).Text, _
                                ListView1.Items(i).SubItems(28).Text, _
                                ListView1.Items(i).SubItems(29).Text, _
                                ListView1.Items(i).SubItems(20).Text, _
                                ListView1.Items(i).SubItems(21).Text, _
                                ListView1.Items(i).SubItems(22).Text, _
                                ListView1.Items(i).SubItems(23).Text, _
                                ListView1.Items(i).SubItems(24).Text, _
                                ListView1.Items(i).SubItems(25).Text, _
                                CDbl(ListView1.Items(i).SubItems(31).Text))
                                nomor = nomor + " " + ListView1.Items(i).Text
                            End If
                        Else
                            cek_warehouse = True
                        End If

                        query = "update customer set last_sales_date = '" & toSQLDate(tgl_pra) & "' where customer_code = @p0"
                        execute_commandsql(query, "update", "", ListView1.Items(i).SubItems(1).Text)
                        query = "update master_cabang set kuitansi = '" & no_kui & "',invoice  = '" & no_inv & "' where kode_cabang = @p0"
                        execute_commandsql(query, "update", "", kode_branc)
                        no_inv = no_inv + 1
                        no_kui = no_kui + 1
                    End If
                Next
                If cek_warehouse = True Or tgl_veri = True Then
                    MsgBox("Please check warehouse code, delidate, duedate, veridate", MsgBoxStyle.Information, "Information")
                End If
                logging("approve yes for data process actual of sales posting [" + nomor + "]")
                refreshall()
                splash.CloseWaitScreen()
                splash = Nothing
            End If
        End If
    End Sub
End Class
