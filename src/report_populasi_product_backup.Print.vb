Partial Public Class report_populasi_product_backup
    Inherits System.Windows.Forms.Form

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim kondisi_where As String = "" ' utk where query region dan range date
        Dim i As Integer = 0
        Dim kondisi_cabang As String = ""
        Dim kondisi_cabang_cn As String = ""
        Dim population_column As String = ""
        Dim population_column_group As String = ""
        Dim index_period As String = "1"
        Dim population_where As String = ""
        Dim i_periode As String = ""
        Dim periode_cut_off As String = ""
        Dim nama_branc As String
        Dim dt_raw As String
        Dim start_date_char, end_date_char, end_of_week1, end_of_week2, end_of_week3, end_of_week4, end_of_week5 As String

        limit_awal = 0
        limit_akhir = interval

        connect.conn.Close()
        limit_awal = 0
        nama_branc = ""

        Dim Cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim DR As MySql.Data.MySqlClient.MySqlDataReader
        Dim SQLquery As String

        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            nama_branc = ComboBox5.Text
        Else
            nama_branc = Split(Menu_Utama.ToolStripStatusLabel5.Text, " : ")(1)
        End If

        If Button6.Text = "Choice 1" Then

            If DateTimePicker1.Checked = True And DateTimePicker2.Checked = True Then
                If DateTimePicker1.Value <> DateTimePicker2.Value Then
                    If DateTimePicker1.Value > DateTimePicker2.Value Then

                        If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString = True Then
                        Else
                            MsgBox("Please Check Deli Date Period (The first date is greater than the second date)")
                            Exit Sub
                        End If
                    End If
                End If
            End If
            start_date_char = toSQLDate(DateTimePicker1.Value.Date)
            end_date_char = toSQLDate(DateTimePicker2.Value.Date)
        ElseIf Button6.Text = "Choice 2" Then
            If Replace(TextBox3.Text, " ", "") = "" Then
                MsgBox("Please, Fill of Year", vbInformation, "Information")
                Exit Sub
            End If
            dt_raw = checking_date()

            If Split(dt_raw, "|")(0) = "0" Then
                MsgBox("Please check record of cut of date, data not found", vbInformation, "Information")
                Exit Sub
            End If

            periode_cut_off = Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3)

            If Split(dt_raw, "|")(2) = "" Then
                start_date_char = "0000-00-00"
            Else
                start_date_char = toSQLDate2(Split(dt_raw, "|")(2))
            End If

            If Split(dt_raw, "|")(3) = "" Then
                end_date_char = "0000-00-00"
            Else
                end_date_char = toSQLDate2(Split(dt_raw, "|")(3))
            End If

            If Split(dt_raw, "|")(4) = "" Then
                end_of_week1 = "0000-00-00"
            Else
                end_of_week1 = toSQLDate2(Split(dt_raw, "|")(4))
            End If

            If Split(dt_raw, "|")(5) = "" Then
                end_of_week2 = "0000-00-00"
            Else
                end_of_week2 = toSQLDate2(Split(dt_raw, "|")(5))
            End If

            If Split(dt_raw, "|")(6) = "" Then
                end_of_week3 = "0000-00-00"
            Else
                end_of_week3 = toSQLDate2(Split(dt_raw, "|")(6))
            End If

            If Split(dt_raw, "|")(7) = "" Then
                end_of_week4 = "0000-00-00"
            Else
                end_of_week4 = toSQLDate2(Split(dt_raw, "|")(7))
            End If

            If Split(dt_raw, "|")(8) = "" Then
                end_of_week5 = "0000-00-00"
            Else
                end_of_week5 = toSQLDate2(Split(dt_raw, "|")(8))
            End If

        End If
        Dim jenis_tax As Char = "0" 'pajak ya atau tidak
        If kode_branc <> "" Then
            SQLquery = "select count(*) from master_cabang where kode_cabang = '" & kode_branc & "'"
            If Val(execute_commandsql(SQLquery, "count", "")) <> 0 Then
                If connect.conn.State <> ConnectionState.Open Then
                    connect.conn.Open()
                End If
                SQLquery = "select *from master_cabang where kode_cabang = '" & kode_branc & "'"
                Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
                DR = Cmd.ExecuteReader
                While DR.Read
                    jenis_tax = DR.GetString("taxable")
                End While
                DR.Close()
                Cmd.Dispose()
                connect.conn.Close()
            End If
        End If

        If kode_branc <> "" Then
            kondisi_cabang = " and a.nomor_sales_order like '" & kode_branc & "-%'"
            kondisi_cabang_cn = " and a.nomor like '" & kode_branc & "-%'"
        End If

        '##################### WHERE QUERY KODE REGION /LOCATION ########################
        Select Case ComboBox1.Text
            Case "Provinsi"

                If ComboBox8.Text = "" Then
                    population_column_group = " group by a.kode_provinsi, b.product_code"

                Else
                    kondisi_where = " kode_provinsi = '" & ComboBox8.Tag & "'"

                    population_column_group = " and a.kode_provinsi = '" & ComboBox8.Tag & "' group by a.kode_provinsi, b.product_code"

                End If
            Case "Kabupaten"
                If ComboBox8.Text = "" Then

                    If ComboBox7.Text = "" Then
                        population_column_group = " group by a.kode_provinsi,a.kode_kabupaten,b.product_code"

                    Else

                        population_column_group = " and a.kode_kabupaten = '" & ComboBox7.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,b.product_code"
                        kondisi_where = " kode_kabupaten = '" & ComboBox7.Tag & "'"
                    End If
                ElseIf ComboBox7.Text = "" Then
                    kondisi_where = " kode_provinsi = '" & ComboBox8.Tag & "'"

                    population_column_group = " and a.kode_provinsi = '" & ComboBox8.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,b.product_code"

                Else
                    population_column_group = "  and a.kode_provinsi = '" & ComboBox8.Tag & "'  and a.kode_kabupaten = '" & ComboBox7.Tag & "'  group by a.kode_provinsi,a.kode_kabupaten,b.product_code"
                    kondisi_where = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "'"
                End If
            Case "Kecamatan"
                If ComboBox8.Text = "" Then

                    If ComboBox7.Text = "" Then
                        If ComboBox6.Text = "" Then

                            population_column_group = " group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,b.product_code"

                        Else
                            population_column_group = " and a.kode_kecamatan = '" & ComboBox6.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,b.product_code"
                            kondisi_where = " kode_kecamatan = '" & ComboBox6.Tag & "'"
                        End If

                    Else
                        If ComboBox6.Text = "" Then

                            population_column_group = " and a.kode_kabupaten = '" & ComboBox7.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,b.product_code"
                            kondisi_where = " kode_kabupaten = '" & ComboBox7.Tag & "'"
                        Else

                            population_column_group = " and a.kode_kabupaten = '" & ComboBox7.Tag & "' and a.kode_kecamatan = '" & ComboBox6.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,b.product_code"
                            kondisi_where = " kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "'"
                        End If

                    End If
                ElseIf ComboBox7.Text = "" Then

                    If ComboBox6.Text = "" Then

                        kondisi_where = " kode_provinsi = '" & ComboBox8.Tag & "'"
                        population_column_group = " and a.kode_provinsi = '" & ComboBox8.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,b.product_code"
                    Else

                        population_column_group = " and a.kode_provinsi = '" & ComboBox8.Tag & "' and a.kode_kecamatan = '" & ComboBox6.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,b.product_code"
                        kondisi_where = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "'"
                    End If
                Else
                    If ComboBox6.Text = "" Then
                        population_column_group = " and a.kode_provinsi = '" & ComboBox8.Tag & "' and a.kode_kabupaten = '" & ComboBox7.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,b.product_code"
                        kondisi_where = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "'"
                    Else

                        population_column_group = " and a.kode_provinsi = '" & ComboBox8.Tag & "' and a.kode_kabupaten = '" & ComboBox7.Tag & "' and a.kode_kecamatan = '" & ComboBox6.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,b.product_code"
                        kondisi_where = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "'"
                    End If
                End If
            Case "Desa"
                If ComboBox8.Text = "" Then

                    If ComboBox7.Text = "" Then
                        If ComboBox6.Text = "" Then
                            If ComboBox4.Text = "" Then

                                population_column_group = " group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,b.product_code"
                            Else
                                population_column_group = " and a.kode_desa = '" & ComboBox4.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,b.product_code"
                                kondisi_where = " kode_desa = '" & ComboBox4.Tag & "'"
                            End If

                        Else
                            If ComboBox4.Text = "" Then

                                population_column_group = " and a.kode_kecamatan = '" & ComboBox6.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,b.product_code"
                                kondisi_where = " kode_kecamatan = '" & ComboBox6.Tag & "'"
                            Else

                                population_column_group = " and a.kode_kecamatan = '" & ComboBox6.Tag & "' and a.kode_desa = '" & ComboBox4.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,b.product_code"
                                kondisi_where = " kode_kecamatan = '" & ComboBox6.Tag & "' and kode_desa = '" & ComboBox4.Tag & "'"
                            End If
                        End If
                    Else
                        If ComboBox6.Text = "" Then
                            If ComboBox4.Text = "" Then
                                population_column_group = " and a.kode_kabupaten = '" & ComboBox7.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,b.product_code"
                                kondisi_where = " kode_kabupaten = '" & ComboBox7.Tag & "'"
                            Else

                                population_column_group = " and a.kode_kabupaten = '" & ComboBox7.Tag & "' and a.kode_desa = '" & ComboBox4.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,b.product_code"
                                kondisi_where = " kode_kabupaten = '" & ComboBox7.Tag & "' and kode_desa = '" & ComboBox4.Tag & "'"
                            End If
                        Else
                            If ComboBox4.Text = "" Then

                                population_column_group = " and a.kode_kabupaten = '" & ComboBox7.Tag & "' and a.kode_kecamatan = '" & ComboBox6.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,b.product_code"
                                kondisi_where = " kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "'"
                            Else
                                population_column_group = " and a.kode_kabupaten = '" & ComboBox7.Tag & "' and a.kode_kecamatan = '" & ComboBox6.Tag & "' and a.kode_desa = '" & ComboBox4.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,b.product_code"
                                kondisi_where = " kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "' and  kode_desa = '" & ComboBox4.Tag & "' "
                            End If
                        End If
                    End If
                ElseIf ComboBox7.Text = "" Then
                    If ComboBox6.Text = "" Then
                        If ComboBox4.Text = "" Then
                            population_column_group = " and a.kode_provinsi = '" & ComboBox8.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,b.product_code"
                            kondisi_where = " kode_provinsi = '" & ComboBox8.Tag & "'"
                        Else

                            population_column_group = " and a.kode_provinsi = '" & ComboBox8.Tag & "' and a.kode_desa = '" & ComboBox4.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,b.product_code"
                            kondisi_where = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_desa = '" & ComboBox4.Tag & "'"
                        End If
                    Else
                        If ComboBox4.Text = "" Then

                            population_column_group = " and a.kode_provinsi = '" & ComboBox8.Tag & "' and a.kode_kecamatan = '" & ComboBox6.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,b.product_code"
                            kondisi_where = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "'"
                        Else

                            population_column_group = " and a.kode_provinsi = '" & ComboBox8.Tag & "' and a.kode_kecamatan = '" & ComboBox6.Tag & "' and a.kode_desa = '" & ComboBox4.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,b.product_code"
                            kondisi_where = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "' and kode_desa = '" & ComboBox4.Tag & "'"
                        End If
                    End If
                Else
                    If ComboBox6.Text = "" Then
                        If ComboBox4.Text = "" Then
                            population_column_group = " and a.kode_provinsi = '" & ComboBox8.Tag & "' and a.kode_kabupaten = '" & ComboBox7.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,b.product_code"
                            kondisi_where = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "'"
                        Else

                            population_column_group = " and a.kode_provinsi = '" & ComboBox8.Tag & "' and a.kode_kabupaten = '" & ComboBox7.Tag & "' and a.kode_desa = '" & ComboBox4.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,b.product_code"
                            kondisi_where = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_desa = '" & ComboBox4.Tag & "'"
                        End If
                    Else
                        If ComboBox4.Text = "" Then

                            population_column_group = " and a.kode_provinsi = '" & ComboBox8.Tag & "' and a.kode_kabupaten = '" & ComboBox7.Tag & "' and a.kode_kecamatan = '" & ComboBox6.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,b.product_code"
                            kondisi_where = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "'"
                        Else

                            population_column_group = " and a.kode_provinsi = '" & ComboBox8.Tag & "' and a.kode_kabupaten = '" & ComboBox7.Tag & "' and a.kode_kecamatan = '" & ComboBox6.Tag & "' and a.kode_desa = '" & ComboBox4.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,b.product_code"
                            kondisi_where = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "' and kode_kecamatan = '" & ComboBox6.Tag & "' and  kode_desa = '" & ComboBox4.Tag & "' "
                        End If
                    End If
                End If
        End Select

        connect.conn.Close()
        connect.conn.Open()

        '##################### WHERE QUERY KODE REGION /LOCATION ########################

        '################## WHERE QUERY DATE ################
        If Button6.Text = "Choice 1" Then
            If kondisi_where = "" Then
                kondisi_where = " (deli_date >= '" & start_date_char & "' and deli_date <= '" & end_date_char & "') "

            Else
                kondisi_where = kondisi_where & " and (deli_date >= '" & start_date_char & "' and deli_date <= '" & end_date_char & "') "

            End If
            'truncate population_product
            SQLquery = "truncate population_product"
            Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
            DR = Cmd.ExecuteReader
            DR.Close()

            'insert ke tabel population_product untuk penjualan (positive)

            If ToolStripComboBox1.Tag <> 4 Then
                If jenis_tax = "1" Then

                    SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten, kode_kecamatan, kode_desa," & _
                        "tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & start_date_char & " - " & end_date_char & "','" & start_date_char & " - " & end_date_char & "','All',@periode_bulan, product_code,product_name, " & _
                          "qty_current_week, " & _
                          "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                          "qty_current_month, " & _
                          "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                          "from (" & _
                          "select a.asm_code,a.kode_provinsi,a.kode_kabupaten, a.kode_kecamatan, a.kode_desa," & _
                          "a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                          "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') ,b.quantity,0)) as qty_current_week, " & _
                          "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                          "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                          "sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                          "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                Else
                    SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten, kode_kecamatan, kode_desa," & _
                           "tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & start_date_char & " - " & end_date_char & "','" & start_date_char & " - " & end_date_char & "','All',@periode_bulan, product_code,product_name, " & _
                          "qty_current_week, " & _
                          "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                          "qty_current_month, " & _
                          "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                          "from (" & _
                           "select a.asm_code,a.kode_provinsi,a.kode_kabupaten, a.kode_kecamatan, a.kode_desa," & _
                          "a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                          "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') ,b.quantity,0)) as qty_current_week, " & _
                          "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') ,b.total ,0)) as amount_current_week, " & _
                          "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') , 0 ,0)) as ppn_current_week," & _
                          "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month " & _
                          "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                End If
            Else
                If jenis_tax = "1" Then
                    SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten, kode_kecamatan, kode_desa, " & _
                   "tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & start_date_char & " - " & end_date_char & "','" & start_date_char & " - " & end_date_char & "','All',@periode_bulan, product_code,product_name, " & _
                    "qty_current_week, " & _
                    "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                    "qty_current_month, " & _
                    "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                    "from (" & _
                    "select a.asm_code,a.kode_provinsi,a.kode_kabupaten, a.kode_kecamatan, a.kode_desa," & _
                    "a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                    "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') ,b.quantity,0)) as qty_current_week, " & _
                    "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                    "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                    "sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                    "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"
                Else
                    SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten, kode_kecamatan, kode_desa, " & _
                   "tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & start_date_char & " - " & end_date_char & "','" & start_date_char & " - " & end_date_char & "','All',@periode_bulan, product_code,product_name, " & _
                    "qty_current_week, " & _
                    "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                    "qty_current_month, " & _
                    "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                    "from (" & _
                    "select a.asm_code,a.kode_provinsi,a.kode_kabupaten, a.kode_kecamatan, a.kode_desa," & _
                    "a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                    "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') ,b.quantity,0)) as qty_current_week, " & _
                    "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') ,b.total ,0)) as amount_current_week, " & _
                    "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') , 0 ,0)) as ppn_current_week," & _
                    "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month " & _
                    "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"
                End If

            End If

            Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
            Cmd.Parameters.AddWithValue("@periode_bulan", ComboBox2.Text)
            DR = Cmd.ExecuteReader
            DR.Close()
            Cmd.Dispose()


            'insert ke tabel population_product untuk credit note (negative)

            If ToolStripComboBox1.Tag <> 4 Then
                SQLquery = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten, kode_kecamatan, kode_desa," & _
                           "tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & start_date_char & " - " & end_date_char & "','" & start_date_char & " - " & end_date_char & "','All',@periode_bulan, product_code,product_name, " & _
                          "qty_current_week, '0'," & _
                          "amount_current_week,'0', qty_current_month,'0', " & _
                          "amount_current_month,'0' " & _
                          "from (" & _
                          "select a.asm_code,a.kode_provinsi, a.kode_kabupaten, a.kode_kecamatan, a.kode_desa," & _
                          "a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                          "sum(if((a.credit_note_date  >= '" & start_date_char & "' AND  a.credit_note_date  <= '" & end_date_char & "') ,b.quantity,0)) as qty_current_week, " & _
                          "sum(if((a.credit_note_date >= '" & start_date_char & "' AND  a.credit_note_date <= '" & end_date_char & "') ,b.total ,0)) as amount_current_week, " & _
                          "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month " & _
                          "from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & kondisi_cabang_cn & " and (a.credit_note_date >= '" & start_date_char & "' and a.credit_note_date <= '" & end_date_char & "') and a.status = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
            Else
                SQLquery = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten, kode_kecamatan, kode_desa," & _
                         "tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & start_date_char & " - " & end_date_char & "','" & start_date_char & " - " & end_date_char & "','All',@periode_bulan, product_code,product_name, " & _
                        "qty_current_week, '0'," & _
                        "amount_current_week,'0', qty_current_month,'0', " & _
                        "amount_current_month,'0' " & _
                        "from (" & _
                        "select a.asm_code,a.kode_provinsi, a.kode_kabupaten, a.kode_kecamatan, a.kode_desa," & _
                        "a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                        "sum(if((a.credit_note_date  >= '" & start_date_char & "' AND  a.credit_note_date  <= '" & end_date_char & "') ,b.quantity,0)) as qty_current_week, " & _
                        "sum(if((a.credit_note_date >= '" & start_date_char & "' AND  a.credit_note_date <= '" & end_date_char & "') ,b.total ,0)) as amount_current_week, " & _
                        "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month " & _
                        "from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & kondisi_cabang_cn & " and (a.credit_note_date >= '" & start_date_char & "' and a.credit_note_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"
            End If

            Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
            Cmd.Parameters.AddWithValue("@periode_bulan", ComboBox2.Text)
            DR = Cmd.ExecuteReader
            DR.Close()
            Cmd.Dispose()
            i_periode = start_date_char & " - " & end_date_char

        ElseIf Button6.Text = "Choice 2" Then
            Select Case ComboBox3.Text
                Case "Week 1"
                    If Split(dt_raw, "|")(4) = "" Then
                        MsgBox("end date of week 1 not configure yet", vbInformation, "Information")
                        Exit Sub
                    End If
                    If kondisi_where = "" Then
                        kondisi_where = " (deli_date >= '" & toSQLDate2(Split(dt_raw, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(dt_raw, "|")(4)) & "') "
                    Else
                        kondisi_where = kondisi_where & " and (deli_date >= '" & toSQLDate2(Split(dt_raw, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(dt_raw, "|")(4)) & "') "
                    End If
                    'truncate population_product
                    SQLquery = "truncate population_product"
                    Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
                    DR = Cmd.ExecuteReader
                    DR.Close()

                    'insert ke tabel population_product untuk penjualan (positive)

                    If ToolStripComboBox1.Tag <> 4 Then
                        If jenis_tax = "1" Then

                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(4) & "','1',@periode_bulan, product_code,product_name, " & _
                            "qty_current_week, " & _
                            "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                            "qty_current_month, " & _
                            "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                            "from (" & _
                            "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                            "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') ,b.quantity,0)) as qty_current_week, " & _
                            "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                            "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                            "sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round(((100/(100 + b.taxable)) * b.total)))) as ppn_current_month " & _
                            "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        Else
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(4) & "','1',@periode_bulan, product_code,product_name, " & _
                           "qty_current_week, " & _
                           "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                           "qty_current_month, " & _
                           "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                           "from (" & _
                           "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                           "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') ,b.quantity,0)) as qty_current_week, " & _
                           "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') ,b.total ,0)) as amount_current_week, " & _
                           "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') , 0,0)) as ppn_current_week," & _
                           "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month " & _
                           "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        End If

                    Else
                        If jenis_tax = "1" Then
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(4) & "','1',@periode_bulan, product_code,product_name, " & _
                            "qty_current_week, " & _
                            "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                            "qty_current_month, " & _
                            "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                            "from (" & _
                            "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                            "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') ,b.quantity,0)) as qty_current_week, " & _
                            "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                            "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                            "sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                            "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"
                        Else
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(4) & "','1',@periode_bulan, product_code,product_name, " & _
                          "qty_current_week, " & _
                          "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                          "qty_current_month, " & _
                          "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                          "from (" & _
                          "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                          "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') ,b.quantity,0)) as qty_current_week, " & _
                          "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') ,b.total ,0)) as amount_current_week, " & _
                          "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') , 0,0)) as ppn_current_week," & _
                          "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month " & _
                          "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"
                        End If

                    End If

                    Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
                    Cmd.Parameters.AddWithValue("@periode_bulan", ComboBox2.Text)
                    DR = Cmd.ExecuteReader
                    DR.Close()
                    Cmd.Dispose()


                    'insert ke tabel population_product untuk credit note (negative)

                    If ToolStripComboBox1.Tag <> 4 Then
                        SQLquery = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(4) & "','1',@periode_bulan, product_code,product_name, " & _
                            "qty_current_week, '0'," & _
                            "amount_current_week,'0', qty_current_month,'0', " & _
                            "amount_current_month,'0' " & _
                            "from (" & _
                            "select a.asm_code, a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                            "sum(if((credit_note_date >= '" & start_date_char & "' AND a.credit_note_date <= '" & end_of_week1 & "') ,b.quantity,0)) as qty_current_week, " & _
                            "sum(if((a.credit_note_date >= '" & start_date_char & "' AND a.credit_note_date <= '" & end_of_week1 & "') ,b.total ,0)) as amount_current_week, " & _
                            "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month " & _
                            "from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & kondisi_cabang_cn & " and (a.credit_note_date >= '" & start_date_char & "' and a.credit_note_date <= '" & end_date_char & "') and a.status = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                    Else
                        SQLquery = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(4) & "','1',@periode_bulan, product_code,product_name, " & _
                          "qty_current_week, '0'," & _
                          "amount_current_week,'0', qty_current_month,'0', " & _
                          "amount_current_month,'0' " & _
                          "from (" & _
                          "select a.asm_code, a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                          "sum(if((credit_note_date >= '" & start_date_char & "' AND a.credit_note_date <= '" & end_of_week1 & "') ,b.quantity,0)) as qty_current_week, " & _
                          "sum(if((a.credit_note_date >= '" & start_date_char & "' AND a.credit_note_date <= '" & end_of_week1 & "') ,b.total ,0)) as amount_current_week, " & _
                          "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month " & _
                          "from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & kondisi_cabang_cn & " and (a.credit_note_date >= '" & start_date_char & "' and a.credit_note_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"
                    End If
                    Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
                    Cmd.Parameters.AddWithValue("@periode_bulan", ComboBox2.Text)
                    DR = Cmd.ExecuteReader
                    DR.Close()
                    Cmd.Dispose()


                    '#### get periode 
                    i_periode = "Week 1 , " & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(4) & "[ " & ComboBox2.Text & " , " & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & " ]"
                Case "Week 2"

                    If Split(dt_raw, "|")(4) = "" Or Split(dt_raw, "|")(5) = "" Then
                        MsgBox("end of week 1 or end date of week 2 not configure yet", vbInformation, "Information")
                        Exit Sub
                    End If
                    Dim start_char_week_2_dt_add1 As DateTime
                    Dim start_char_week_2_add1 As String
                    start_char_week_2_add1 = Split(dt_raw, "|")(4)
                    start_char_week_2_dt_add1 = DateTime.ParseExact(start_char_week_2_add1, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo).AddDays(1) 'dapat start_char_week_2_dt_add1 tanggal 2

                    If kondisi_where = "" Then
                        kondisi_where = " (deli_date > '" & toSQLDate2(Split(dt_raw, "|")(4)) & "' and deli_date <= '" & toSQLDate2(Split(dt_raw, "|")(5)) & "') "
                    Else
                        kondisi_where = kondisi_where & " and (deli_date > '" & toSQLDate2(Split(dt_raw, "|")(4)) & "' and deli_date <= '" & toSQLDate2(Split(dt_raw, "|")(5)) & "') "
                    End If

                    'truncate population_product
                    SQLquery = "truncate population_product"
                    Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
                    DR = Cmd.ExecuteReader
                    DR.Close()


                    'insert ke tabel population_product untuk penjualan (positive)

                    If ToolStripComboBox1.Tag <> 4 Then
                        If jenis_tax = "1" Then

                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_2_dt_add1 & " - " & Split(dt_raw, "|")(5) & "','2',@periode_bulan, product_code,product_name, " & _
                            "qty_current_week, " & _
                            "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                            "qty_current_month, " & _
                            "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                            "from (" & _
                            "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                            "sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') ,b.quantity,0)) as qty_current_week, " & _
                            "sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                            "sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                            "sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                            "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        Else
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_2_dt_add1 & " - " & Split(dt_raw, "|")(5) & "','2',@periode_bulan, product_code,product_name, " & _
                           "qty_current_week, " & _
                           "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                           "qty_current_month, " & _
                           "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                           "from (" & _
                           "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                           "sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') ,b.quantity,0)) as qty_current_week, " & _
                           "sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') ,b.total ,0)) as amount_current_week, " & _
                           "sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') ,0 ,0)) as ppn_current_week," & _
                           "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month " & _
                           "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        End If

                    Else

                        If jenis_tax = "1" Then
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_2_dt_add1 & " - " & Split(dt_raw, "|")(5) & "','2',@periode_bulan, product_code,product_name, " & _
                            "qty_current_week, " & _
                            "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                            "qty_current_month, " & _
                            "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                            "from (" & _
                            "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                            "sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') ,b.quantity,0)) as qty_current_week, " & _
                            "sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                            "sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                            "sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                            "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"

                        Else
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_2_dt_add1 & " - " & Split(dt_raw, "|")(5) & "','2',@periode_bulan, product_code,product_name, " & _
                            "qty_current_week, " & _
                            "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                            "qty_current_month, " & _
                            "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                            "from (" & _
                            "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                            "sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') ,b.quantity,0)) as qty_current_week, " & _
                            "sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') ,b.total ,0)) as amount_current_week, " & _
                            "sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') ,0 ,0)) as ppn_current_week," & _
                            "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month " & _
                            "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"
                        End If

                    End If

                    Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
                    Cmd.Parameters.AddWithValue("@periode_bulan", ComboBox2.Text)
                    DR = Cmd.ExecuteReader
                    DR.Close()
                    Cmd.Dispose()

                    'insert ke tabel population_product untuk credit note (negative)

                    If ToolStripComboBox1.Tag <> 4 Then
                        SQLquery = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_2_dt_add1 & " - " & Split(dt_raw, "|")(5) & "','2',@periode_bulan, product_code,product_name, " & _
                            "qty_current_week, '0'," & _
                            "amount_current_week,'0', qty_current_month,'0', " & _
                            "amount_current_month,'0' " & _
                            "from (" & _
                            "select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                            "sum(if((a.credit_note_date > '" & end_of_week1 & "' AND a.credit_note_date <= '" & end_of_week2 & "') ,b.quantity,0)) as qty_current_week, " & _
                            "sum(if((a.credit_note_date > '" & end_of_week1 & "' AND a.credit_note_date <= '" & end_of_week2 & "') ,b.total ,0)) as amount_current_week, " & _
                            "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month " & _
                            "from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & kondisi_cabang_cn & " and (a.credit_note_date >= '" & start_date_char & "' and a.credit_note_date <= '" & end_date_char & "') and a.status = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                    Else
                        SQLquery = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_2_dt_add1 & " - " & Split(dt_raw, "|")(5) & "','2',@periode_bulan, product_code,product_name, " & _
                         "qty_current_week, '0'," & _
                         "amount_current_week,'0', qty_current_month,'0', " & _
                         "amount_current_month,'0' " & _
                         "from (" & _
                         "select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                         "sum(if((a.credit_note_date > '" & end_of_week1 & "' AND a.credit_note_date <= '" & end_of_week2 & "') ,b.quantity,0)) as qty_current_week, " & _
                         "sum(if((a.credit_note_date > '" & end_of_week1 & "' AND a.credit_note_date <= '" & end_of_week2 & "') ,b.total ,0)) as amount_current_week, " & _
                         "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month " & _
                         "from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & kondisi_cabang_cn & " and (a.credit_note_date >= '" & start_date_char & "' and a.credit_note_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"
                    End If


                    Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
                    Cmd.Parameters.AddWithValue("@periode_bulan", ComboBox2.Text)
                    DR = Cmd.ExecuteReader
                    DR.Close()
                    Cmd.Dispose()
                    '#### get periode 
                    i_periode = "Week 2 , " & start_char_week_2_dt_add1 & " - " & Split(dt_raw, "|")(5) & "[ " & ComboBox2.Text & " , " & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & " ]"

                Case "Week 3"
                    If Split(dt_raw, "|")(5) = "" Or Split(dt_raw, "|")(6) = "" Then
                        MsgBox("end date of week 2 or end date of week 3 not configure yet", vbInformation, "Information")
                        Exit Sub
                    End If
                    Dim start_char_week_3_dt_add1 As DateTime
                    Dim start_char_week_3_add1 As String
                    start_char_week_3_add1 = Split(dt_raw, "|")(5)
                    start_char_week_3_dt_add1 = DateTime.ParseExact(start_char_week_3_add1, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo).AddDays(1)

                    If kondisi_where = "" Then
                        kondisi_where = " (deli_date > '" & toSQLDate2(Split(dt_raw, "|")(5)) & "' and deli_date <= '" & toSQLDate2(Split(dt_raw, "|")(6)) & "') "

                    Else
                        kondisi_where = kondisi_where & " and (deli_date > '" & toSQLDate2(Split(dt_raw, "|")(5)) & "' and deli_date <= '" & toSQLDate2(Split(dt_raw, "|")(6)) & "') "
                    End If

                    'truncate population_product
                    SQLquery = "truncate population_product"
                    Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
                    DR = Cmd.ExecuteReader
                    DR.Close()


                    'insert ke tabel population_product untuk penjualan (positive)
                    If ToolStripComboBox1.Tag <> 4 Then
                        If jenis_tax = "1" Then

                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_3_dt_add1 & " - " & Split(dt_raw, "|")(6) & "','3',@periode_bulan, product_code,product_name, " & _
                             "qty_current_week, " & _
                             "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                             "qty_current_month, " & _
                             "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                             "from (" & _
                             "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                             "sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') ,b.quantity,0)) as qty_current_week, " & _
                             "sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                             "sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                             "sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                             "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        Else
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_3_dt_add1 & " - " & Split(dt_raw, "|")(6) & "','3',@periode_bulan, product_code,product_name, " & _
                             "qty_current_week, " & _
                             "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                             "qty_current_month, " & _
                             "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                             "from (" & _
                             "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                             "sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') ,b.quantity,0)) as qty_current_week, " & _
                             "sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') ,b.total ,0)) as amount_current_week, " & _
                             "sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') , 0,0)) as ppn_current_week," & _
                             "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month " & _
                             "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        End If

                    Else
                        If jenis_tax = "1" Then
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_3_dt_add1 & " - " & Split(dt_raw, "|")(6) & "','3',@periode_bulan, product_code,product_name, " & _
                            "qty_current_week, " & _
                            "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                            "qty_current_month, " & _
                            "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                            "from (" & _
                            "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                            "sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') ,b.quantity,0)) as qty_current_week, " & _
                            "sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                            "sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                            "sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                            "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"
                        Else
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_3_dt_add1 & " - " & Split(dt_raw, "|")(6) & "','3',@periode_bulan, product_code,product_name, " & _
                           "qty_current_week, " & _
                           "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                           "qty_current_month, " & _
                           "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                           "from (" & _
                           "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                           "sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') ,b.quantity,0)) as qty_current_week, " & _
                           "sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') ,b.total ,0)) as amount_current_week, " & _
                           "sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') , 0,0)) as ppn_current_week," & _
                           "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month " & _
                           "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"
                        End If

                    End If
                    Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
                    Cmd.Parameters.AddWithValue("@periode_bulan", ComboBox2.Text)
                    DR = Cmd.ExecuteReader
                    DR.Close()
                    Cmd.Dispose()

                    'insert ke tabel population_product untuk credit note (negative)

                    If ToolStripComboBox1.Tag <> 4 Then
                        SQLquery = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_3_dt_add1 & " - " & Split(dt_raw, "|")(6) & "','3',@periode_bulan, product_code,product_name, " & _
                        "qty_current_week, '0'," & _
                        "amount_current_week,'0', qty_current_month,'0', " & _
                        "amount_current_month,'0' " & _
                        "from (" & _
                        "select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                        "sum(if((a.credit_note_date > '" & end_of_week2 & "' AND a.credit_note_date <= '" & end_of_week3 & "') ,b.quantity,0)) as qty_current_week, " & _
                        "sum(if((a.credit_note_date > '" & end_of_week2 & "' AND a.credit_note_date <= '" & end_of_week3 & "') ,b.total ,0)) as amount_current_week, " & _
                        "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month " & _
                        "from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & kondisi_cabang_cn & " and (a.credit_note_date >= '" & start_date_char & "' and a.credit_note_date <= '" & end_date_char & "') and a.status = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                    Else
                        SQLquery = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_3_dt_add1 & " - " & Split(dt_raw, "|")(6) & "','3',@periode_bulan, product_code,product_name, " & _
                         "qty_current_week, '0'," & _
                         "amount_current_week,'0', qty_current_month,'0', " & _
                         "amount_current_month,'0' " & _
                         "from (" & _
                         "select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                         "sum(if((a.credit_note_date > '" & end_of_week2 & "' AND a.credit_note_date <= '" & end_of_week3 & "') ,b.quantity,0)) as qty_current_week, " & _
                         "sum(if((a.credit_note_date > '" & end_of_week2 & "' AND a.credit_note_date <= '" & end_of_week3 & "') ,b.total ,0)) as amount_current_week, " & _
                         "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month " & _
                         "from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & kondisi_cabang_cn & " and (a.credit_note_date >= '" & start_date_char & "' and a.credit_note_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"
                    End If
                    Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
                    Cmd.Parameters.AddWithValue("@periode_bulan", ComboBox2.Text)
                    DR = Cmd.ExecuteReader
                    DR.Close()
                    Cmd.Dispose()

                    '#### get periode 
                    i_periode = "Week 3 , " & start_char_week_3_dt_add1 & " - " & Split(dt_raw, "|")(6) & "[ " & ComboBox2.Text & " , " & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & " ]"

                Case "Week 4"
                    If Split(dt_raw, "|")(6) = "" Or Split(dt_raw, "|")(7) = "" Then
                        MsgBox("end date of week 3 or end date of week 4 not configure yet", vbInformation, "Information")
                        Exit Sub
                    End If

                    Dim start_char_week_4_dt_add1 As DateTime
                    Dim start_char_week_4_add1 As String
                    start_char_week_4_add1 = Split(dt_raw, "|")(6)
                    start_char_week_4_dt_add1 = DateTime.ParseExact(start_char_week_4_add1, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo).AddDays(1)

                    If kondisi_where = "" Then
                        kondisi_where = " (deli_date > '" & toSQLDate2(Split(dt_raw, "|")(6)) & "' and deli_date <= '" & toSQLDate2(Split(dt_raw, "|")(7)) & "') "
                    Else
                        kondisi_where = kondisi_where & " and (deli_date > '" & toSQLDate2(Split(dt_raw, "|")(6)) & "' and deli_date <= '" & toSQLDate2(Split(dt_raw, "|")(7)) & "') "
                    End If

                    'truncate population_product
                    SQLquery = "truncate population_product"
                    Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
                    DR = Cmd.ExecuteReader
                    DR.Close()


                    'insert ke tabel population_product untuk penjualan (positive)

                    If ToolStripComboBox1.Tag <> 4 Then
                        If jenis_tax = "1" Then
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_4_dt_add1 & " - " & Split(dt_raw, "|")(7) & "','4',@periode_bulan, product_code,product_name, " & _
                             "qty_current_week, " & _
                             "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                             "qty_current_month, " & _
                             "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                             "from (" & _
                             "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                             "sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') ,b.quantity,0)) as qty_current_week, " & _
                             "sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                             "sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                             "sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                             "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        Else
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_4_dt_add1 & " - " & Split(dt_raw, "|")(7) & "','4',@periode_bulan, product_code,product_name, " & _
                         "qty_current_week, " & _
                         "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                         "qty_current_month, " & _
                         "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                         "from (" & _
                         "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                         "sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') ,b.quantity,0)) as qty_current_week, " & _
                         "sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') ,b.total ,0)) as amount_current_week, " & _
                         "sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') ,0 ,0)) as ppn_current_week," & _
                         "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month " & _
                         "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        End If

                    Else
                        If jenis_tax = "1" Then
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_4_dt_add1 & " - " & Split(dt_raw, "|")(7) & "','4',@periode_bulan, product_code,product_name, " & _
                            "qty_current_week, " & _
                            "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                            "qty_current_month, " & _
                            "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                            "from (" & _
                            "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                            "sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') ,b.quantity,0)) as qty_current_week, " & _
                            "sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                            "sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                            "sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                            "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"
                        Else
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_4_dt_add1 & " - " & Split(dt_raw, "|")(7) & "','4',@periode_bulan, product_code,product_name, " & _
                             "qty_current_week, " & _
                             "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                             "qty_current_month, " & _
                             "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                             "from (" & _
                             "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                             "sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') ,b.quantity,0)) as qty_current_week, " & _
                             "sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') ,b.total ,0)) as amount_current_week, " & _
                             "sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') ,0 ,0)) as ppn_current_week," & _
                             "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month " & _
                             "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"
                        End If

                    End If

                    Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
                    Cmd.Parameters.AddWithValue("@periode_bulan", ComboBox2.Text)
                    DR = Cmd.ExecuteReader
                    DR.Close()
                    Cmd.Dispose()


                    'insert ke tabel population_product untuk credit note (negative)

                    If ToolStripComboBox1.Tag <> 4 Then
                        SQLquery = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_4_dt_add1 & " - " & Split(dt_raw, "|")(7) & "','4',@periode_bulan, product_code,product_name, " & _
                            "qty_current_week, '0'," & _
                            "amount_current_week,'0', qty_current_month,'0', " & _
                            "amount_current_month,'0' " & _
                            "from (" & _
                            "select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                            "sum(if((a.credit_note_date > '" & end_of_week3 & "' AND a.credit_note_date <= '" & end_of_week4 & "') ,b.quantity,0)) as qty_current_week, " & _
                            "sum(if((a.credit_note_date > '" & end_of_week3 & "' AND a.credit_note_date <= '" & end_of_week4 & "') ,b.total ,0)) as amount_current_week, " & _
                            "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month " & _
                            "from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & kondisi_cabang_cn & " and (a.credit_note_date >= '" & start_date_char & "' and a.credit_note_date <= '" & end_date_char & "') and a.status = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                    Else
                        SQLquery = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_4_dt_add1 & " - " & Split(dt_raw, "|")(7) & "','4',@periode_bulan, product_code,product_name, " & _
                               "qty_current_week, '0'," & _
                               "amount_current_week,'0', qty_current_month,'0', " & _
                               "amount_current_month,'0' " & _
                               "from (" & _
                               "select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                               "sum(if((a.credit_note_date > '" & end_of_week3 & "' AND a.credit_note_date <= '" & end_of_week4 & "') ,b.quantity,0)) as qty_current_week, " & _
                               "sum(if((a.credit_note_date > '" & end_of_week3 & "' AND a.credit_note_date <= '" & end_of_week4 & "') ,b.total ,0)) as amount_current_week, " & _
                               "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month " & _
                               "from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & kondisi_cabang_cn & " and (a.credit_note_date >= '" & start_date_char & "' and a.credit_note_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"
                    End If

                    Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
                    Cmd.Parameters.AddWithValue("@periode_bulan", ComboBox2.Text)
                    DR = Cmd.ExecuteReader
                    DR.Close()
                    Cmd.Dispose()


                    '#### get periode 
                    i_periode = "Week 4 , " & start_char_week_4_dt_add1 & " - " & Split(dt_raw, "|")(7) & "[ " & ComboBox2.Text & " , " & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & " ]"

                Case "Week 5"
                    If Split(dt_raw, "|")(7) = "" Or Split(dt_raw, "|")(8) = "" Then
                        MsgBox("end date of week 4 or end date of week 5 not configure yet", vbInformation, "Information")
                        Exit Sub
                    End If

                    Dim start_char_week_5_dt_add1 As DateTime
                    Dim start_char_week_5_add1 As String
                    start_char_week_5_add1 = Split(dt_raw, "|")(7)
                    start_char_week_5_dt_add1 = DateTime.ParseExact(start_char_week_5_add1, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo).AddDays(1)

                    If kondisi_where = "" Then
                        kondisi_where = " (deli_date > '" & toSQLDate2(Split(dt_raw, "|")(7)) & "' and deli_date <= '" & toSQLDate2(Split(dt_raw, "|")(8)) & "') "
                    Else
                        kondisi_where = kondisi_where & " and (deli_date > '" & toSQLDate2(Split(dt_raw, "|")(7)) & "' and deli_date <= '" & toSQLDate2(Split(dt_raw, "|")(8)) & "') "
                    End If

                    'truncate population_product
                    SQLquery = "truncate population_product"
                    Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
                    DR = Cmd.ExecuteReader
                    DR.Close()


                    'insert ke tabel population_product untuk penjualan (positive)

                    If ToolStripComboBox1.Tag <> 4 Then
                        If jenis_tax = "1" Then
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_5_dt_add1 & " - " & Split(dt_raw, "|")(8) & "','5',@periode_bulan, product_code,product_name, " & _
                             "qty_current_week, " & _
                             "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                             "qty_current_month, " & _
                             "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                             "from (" & _
                             "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                             "sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') ,b.quantity,0)) as qty_current_week, " & _
                             "sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                             "sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                             "sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                             "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        Else
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_5_dt_add1 & " - " & Split(dt_raw, "|")(8) & "','5',@periode_bulan, product_code,product_name, " & _
                             "qty_current_week, " & _
                             "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                             "qty_current_month, " & _
                             "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                             "from (" & _
                             "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                             "sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') ,b.quantity,0)) as qty_current_week, " & _
                             "sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') ,b.total ,0)) as amount_current_week, " & _
                             "sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') , 0,0)) as ppn_current_week," & _
                             "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month " & _
                             "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        End If

                    Else
                        If jenis_tax = "1" Then
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_5_dt_add1 & " - " & Split(dt_raw, "|")(8) & "','5',@periode_bulan, product_code,product_name, " & _
                            "qty_current_week, " & _
                            "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                            "qty_current_month, " & _
                            "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                            "from (" & _
                            "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                            "sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') ,b.quantity,0)) as qty_current_week, " & _
                            "sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                            "sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                            "sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                            "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"
                        Else
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_5_dt_add1 & " - " & Split(dt_raw, "|")(8) & "','5',@periode_bulan, product_code,product_name, " & _
                           "qty_current_week, " & _
                           "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                           "qty_current_month, " & _
                           "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                           "from (" & _
                           "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                           "sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') ,b.quantity,0)) as qty_current_week, " & _
                           "sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') ,b.total ,0)) as amount_current_week, " & _
                           "sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') , 0,0)) as ppn_current_week," & _
                           "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month " & _
                           "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"
                        End If

                    End If
                    Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
                    Cmd.Parameters.AddWithValue("@periode_bulan", ComboBox2.Text)
                    DR = Cmd.ExecuteReader
                    DR.Close()
                    Cmd.Dispose()


                    'insert ke tabel population_product untuk credit note (negative)

                    If ToolStripComboBox1.Tag <> 4 Then
                        SQLquery = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_5_dt_add1 & " - " & Split(dt_raw, "|")(8) & "','5',@periode_bulan, product_code,product_name, " & _
                          "qty_current_week, '0'," & _
                          "amount_current_week,'0', qty_current_month,'0', " & _
                          "amount_current_month,'0' " & _
                          "from (" & _
                          "select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                          "sum(if((a.credit_note_date > '" & end_of_week4 & "' AND a.credit_note_date <= '" & end_of_week5 & "') ,b.quantity,0)) as qty_current_week, " & _
                          "sum(if((a.credit_note_date > '" & end_of_week4 & "' AND a.credit_note_date <= '" & end_of_week5 & "') ,b.total ,0)) as amount_current_week, " & _
                          "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month " & _
                          "from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & kondisi_cabang_cn & " and (a.credit_note_date >= '" & start_date_char & "' and a.credit_note_date <= '" & end_date_char & "') and a.status = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                    Else
                        SQLquery = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & start_char_week_5_dt_add1 & " - " & Split(dt_raw, "|")(8) & "','5',@periode_bulan, product_code,product_name, " & _
                         "qty_current_week, '0'," & _
                         "amount_current_week,'0', qty_current_month,'0', " & _
                         "amount_current_month,'0' " & _
                         "from (" & _
                         "select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                         "sum(if((a.credit_note_date > '" & end_of_week4 & "' AND a.credit_note_date <= '" & end_of_week5 & "') ,b.quantity,0)) as qty_current_week, " & _
                         "sum(if((a.credit_note_date > '" & end_of_week4 & "' AND a.credit_note_date <= '" & end_of_week5 & "') ,b.total ,0)) as amount_current_week, " & _
                         "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month " & _
                         "from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & kondisi_cabang_cn & " and (a.credit_note_date >= '" & start_date_char & "' and a.credit_note_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"
                    End If

                    Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
                    Cmd.Parameters.AddWithValue("@periode_bulan", ComboBox2.Text)
                    DR = Cmd.ExecuteReader
                    DR.Close()
                    Cmd.Dispose()

                    '#### get periode 
                    i_periode = "Week 5 , " & start_char_week_5_dt_add1 & " - " & Split(dt_raw, "|")(8) & "[ " & ComboBox2.Text & " , " & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & " ]"

                Case "All"

                    If Split(dt_raw, "|")(2) = "" Or Split(dt_raw, "|")(3) = "" Then
                        MsgBox("start date or end date not configure yet", vbInformation, "Information")
                        Exit Sub
                    End If

                    If kondisi_where = "" Then
                        kondisi_where = " (deli_date >= '" & toSQLDate2(Split(dt_raw, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(dt_raw, "|")(3)) & "') "
                    Else
                        kondisi_where = kondisi_where & " and (deli_date >= '" & toSQLDate2(Split(dt_raw, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(dt_raw, "|")(3)) & "') "
                    End If

                    'truncate population_product
                    SQLquery = "truncate population_product"
                    Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
                    DR = Cmd.ExecuteReader
                    DR.Close()


                    'insert ke tabel population_product untuk penjualan (positive)

                    If ToolStripComboBox1.Tag <> 4 Then
                        If jenis_tax = "1" Then
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','All',@periode_bulan, product_code,product_name, " & _
                            "qty_current_week, " & _
                            "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                            "qty_current_month, " & _
                            "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                            "from (" & _
                            "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                            "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') ,b.quantity,0)) as qty_current_week, " & _
                            "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                            "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                            "sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                            "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        Else
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','All',@periode_bulan, product_code,product_name, " & _
                          "qty_current_week, " & _
                          "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                          "qty_current_month, " & _
                          "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                          "from (" & _
                          "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                          "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') ,b.quantity,0)) as qty_current_week, " & _
                          "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') ,b.total ,0)) as amount_current_week, " & _
                          "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') , 0 ,0)) as ppn_current_week," & _
                          "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month " & _
                          "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        End If

                    Else
                        If jenis_tax = "1" Then
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','All',@periode_bulan, product_code,product_name, " & _
                            "qty_current_week, " & _
                            "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                            "qty_current_month, " & _
                            "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                            "from (" & _
                            "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                            "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') ,b.quantity,0)) as qty_current_week, " & _
                            "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                            "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                            "sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                            "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"
                        Else
                            SQLquery = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','All',@periode_bulan, product_code,product_name, " & _
                           "qty_current_week, " & _
                           "(amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, " & _
                           "qty_current_month, " & _
                           "(amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                           "from (" & _
                           "select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                           "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') ,b.quantity,0)) as qty_current_week, " & _
                           "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') ,b.total ,0)) as amount_current_week, " & _
                           "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') , 0 ,0)) as ppn_current_week," & _
                           "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month " & _
                           "from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " and (a.deli_date >= '" & start_date_char & "' and a.deli_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"
                        End If

                    End If


                    Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
                    Cmd.Parameters.AddWithValue("@periode_bulan", ComboBox2.Text)
                    DR = Cmd.ExecuteReader
                    DR.Close()
                    Cmd.Dispose()

                    'insert ke tabel population_product untuk credit note (negative)

                    If ToolStripComboBox1.Tag <> 4 Then
                        SQLquery = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','All',@periode_bulan, product_code,product_name, " & _
                           "qty_current_week, '0'," & _
                           "amount_current_week,'0', qty_current_month,'0', " & _
                           "amount_current_month,'0' " & _
                           "from (" & _
                           "select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                           "sum(if((a.credit_note_date  >= '" & start_date_char & "' AND  a.credit_note_date  <= '" & end_date_char & "') ,b.quantity,0)) as qty_current_week, " & _
                           "sum(if((a.credit_note_date >= '" & start_date_char & "' AND  a.credit_note_date <= '" & end_date_char & "') ,b.total ,0)) as amount_current_week, " & _
                           "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month " & _
                           "from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & kondisi_cabang_cn & " and (a.credit_note_date >= '" & start_date_char & "' and a.credit_note_date <= '" & end_date_char & "') and a.status = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                    Else
                        SQLquery = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','" & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3) & "','All',@periode_bulan, product_code,product_name, " & _
                       "qty_current_week, '0'," & _
                       "amount_current_week,'0', qty_current_month,'0', " & _
                       "amount_current_month,'0' " & _
                       "from (" & _
                       "select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name," & _
                       "sum(if((a.credit_note_date  >= '" & start_date_char & "' AND  a.credit_note_date  <= '" & end_date_char & "') ,b.quantity,0)) as qty_current_week, " & _
                       "sum(if((a.credit_note_date >= '" & start_date_char & "' AND  a.credit_note_date <= '" & end_date_char & "') ,b.total ,0)) as amount_current_week, " & _
                       "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month " & _
                       "from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & kondisi_cabang_cn & " and (a.credit_note_date >= '" & start_date_char & "' and a.credit_note_date <= '" & end_date_char & "') " & population_column_group & " ) as tbl2"
                    End If

                    Cmd = New MySql.Data.MySqlClient.MySqlCommand(SQLquery, connect.conn)
                    Cmd.Parameters.AddWithValue("@periode_bulan", ComboBox2.Text)
                    DR = Cmd.ExecuteReader
                    DR.Close()
                    Cmd.Dispose()

                    '#### get periode 
                    i_periode = "All , " & ComboBox2.Text & " , " & Split(dt_raw, "|")(2) & " - " & Split(dt_raw, "|")(3)

            End Select
        End If

        If ToolStripComboBox1.Tag <> 4 Then
            If kondisi_where = "" Then
                'condition in sql command 
                kondisi_where = kondisi_where & " status_actual_of_sales = '" & ToolStripComboBox1.Tag & "'"
            Else
                'condition in sql command 
                kondisi_where = kondisi_where & " and status_actual_of_sales = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If
        If kode_branc <> "" Then

            If kondisi_where = "" Then
                'condition in sql command 
                kondisi_where = kondisi_where & " nomor_sales_order like '" & kode_branc & "-%'"
            Else
                'condition in sql command 
                kondisi_where = kondisi_where & " and nomor_sales_order like '" & kode_branc & "-%'"
            End If
        End If

        DataGrid_datafield() ' untuk select semua data dan tampil di datagrid

        If kondisi_where <> "" Then
            kondisi_where = " where " & kondisi_where
        End If
        commandsql_umum = "select * from entry_actual_of_sales " & kondisi_where & " order by no_order,deli_date asc "

        SQLquery = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(SQLquery, "select", "") = "done" Then
        End If
        commandsql_umumqount = "select count(*) from entry_actual_of_sales " & kondisi_where & " order by no_order,deli_date asc "
        execute_commandsql(commandsql_umumqount, "navigasi", "")


        '######################################################## CETAK ######################################

        index_period = "1"

        'buat dialog mengambil pilihan cetak
        Dim pilihan As pilihan_cetak = New pilihan_cetak()
        pilihan.RadioButton1.Text = "Not Show Detail"
        pilihan.RadioButton2.Text = "Show Detail"
        pilihan.ShowDialog()
        If pilihan.value <> "" Then
            Select Case ComboBox1.Text
                Case "Provinsi"
                    If pilihan.value = "1" Then
                        form_cetak.Tag = "Print Of Product Population" & "|" & App_Path() & "report_populasi_product_provinsi_set.rpt" & "||" & "6" & "|" & population_where & "|" & i_periode & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                    ElseIf pilihan.value = "2" Then
                        form_cetak.Tag = "Print Of Product Population" & "|" & App_Path() & "report_populasi_product_provinsi_item.rpt" & "||" & "6" & "|" & population_where & "|" & i_periode & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                    End If
                    form_cetak.ShowDialog()
                Case "Kabupaten"
                    If pilihan.value = "1" Then
                        form_cetak.Tag = "Print Of Product Population" & "|" & App_Path() & "report_populasi_product_kabupaten_set.rpt" & "||" & "6" & "|" & population_where & "|" & i_periode & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                    ElseIf pilihan.value = "2" Then
                        form_cetak.Tag = "Print Of Product Population" & "|" & App_Path() & "report_populasi_product_kabupaten_item.rpt" & "||" & "6" & "|" & population_where & "|" & i_periode & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                    End If
                    form_cetak.ShowDialog()
                Case "Kecamatan"
                    If pilihan.value = "1" Then
                        form_cetak.Tag = "Print Of Product Population" & "|" & App_Path() & "report_populasi_product_kecamatan_set.rpt" & "||" & "6" & "|" & population_where & "|" & i_periode & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                    ElseIf pilihan.value = "2" Then
                        form_cetak.Tag = "Print Of Product Population" & "|" & App_Path() & "report_populasi_product_kecamatan_item.rpt" & "||" & "6" & "|" & population_where & "|" & i_periode & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                    End If
                    form_cetak.ShowDialog()
                Case "Desa"
                    If pilihan.value = "1" Then
                        form_cetak.Tag = "Print Of Product Population" & "|" & App_Path() & "report_populasi_product_desa_set.rpt" & "||" & "6" & "|" & population_where & "|" & i_periode & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                    ElseIf pilihan.value = "2" Then
                        form_cetak.Tag = "Print Of Product Population" & "|" & App_Path() & "report_populasi_product_desa_item.rpt" & "||" & "6" & "|" & population_where & "|" & i_periode & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                    End If
                    form_cetak.ShowDialog()
            End Select

        End If

    End Sub

End Class
