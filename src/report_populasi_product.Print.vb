Imports MySql.Data.MySqlClient
Partial Public Class report_populasi_product
    Inherits System.Windows.Forms.Form

#Region "user define function"
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim kondisi_where As String = ""
        Dim limit_lokal As Integer = 0
        Dim kondisi_cabang As String = ""
        Dim kondisi_cabang_cn As String = ""
        Dim kondisi_status As String = ""
        Dim population_column_group As String = ""
        Dim status_cetak As String = "1"
        Dim kondisi_periode As String = ""
        Dim i_periode As String = ""
        Dim report_periode As String = ""
        Dim cari_range As String
        Dim start_date_char As String
        Dim end_date_char As String
        Dim end_of_week1 As String
        Dim end_of_week2 As String
        Dim end_of_week3 As String
        Dim end_of_week4 As String
        Dim end_of_week5 As String
        Dim perintah As String
        Dim cmd As MySqlCommand
        Dim dr As MySqlDataReader
        Dim actual_of_sales As String
        Dim actual_of_sales_item As String
        Dim credit_notes As String
        Dim credit_notes_item As String

        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        limit_awal = 0

        Dim nama_branc As String = ""
        Dim status_ppn_branc As Char
        If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
            nama_branc = ComboBox5.Text
        Else
            nama_branc = Split(Menu_Utama.ToolStripStatusLabel5.Text, " : ")(1)
        End If

        If Button6.Text = "Choice 1" Then

            If (DateTimePicker1.Checked = True And DateTimePicker2.Checked = True) Then
                If DateTimePicker1.Value <> DateTimePicker2.Value Then
                    If DateTimePicker1.Value > DateTimePicker2.Value Then
                        If DateTimePicker1.Value.ToShortDateString() = DateTimePicker2.Value.ToShortDateString() Then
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
                MsgBox("Please, Fill of Year", MsgBoxStyle.Information, "Information")
                Exit Sub
            End If

            cari_range = checking_date()

            If Split(cari_range, "|")(0) = "0" Then
                MsgBox("Please check record of cut of date, data not found", MsgBoxStyle.Information, "Information")
                Exit Sub
            End If

            report_periode = Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3)

            If Split(cari_range, "|")(2) = "" Then
                start_date_char = "0000-00-00"
            Else
                start_date_char = toSQLDate2(Split(cari_range, "|")(2))
            End If

            If Split(cari_range, "|")(3) = "" Then
                end_date_char = "0000-00-00"
            Else
                end_date_char = toSQLDate2(Split(cari_range, "|")(3))
            End If

            If Split(cari_range, "|")(4) = "" Then
                end_of_week1 = "0000-00-00"
            Else
                end_of_week1 = toSQLDate2(Split(cari_range, "|")(4))
            End If

            If Split(cari_range, "|")(5) = "" Then
                end_of_week2 = "0000-00-00"
            Else
                end_of_week2 = toSQLDate2(Split(cari_range, "|")(5))
            End If

            If Split(cari_range, "|")(6) = "" Then
                end_of_week3 = "0000-00-00"
            Else
                end_of_week3 = toSQLDate2(Split(cari_range, "|")(6))
            End If

            If Split(cari_range, "|")(7) = "" Then
                end_of_week4 = "0000-00-00"
            Else
                end_of_week4 = toSQLDate2(Split(cari_range, "|")(7))
            End If

            If Split(cari_range, "|")(8) = "" Then
                end_of_week5 = "0000-00-00"
            Else
                end_of_week5 = toSQLDate2(Split(cari_range, "|")(8))
            End If
        End If

        status_ppn_branc = "0"
        If kode_branc <> "" Then
            Dim perintah3 As String = "select count(*) from master_cabang where kode_cabang = '" & kode_branc & "'"

            If Val(execute_commandsql(perintah3, "count", "")) <> 0 Then
                If conn.State = ConnectionState.Open Then
                Else
                    conn.Open()
                End If

                perintah = "select *from master_cabang where kode_cabang = @kode_cabang"

                cmd = New MySqlCommand(perintah, conn)
                cmd.Parameters.AddWithValue("@kode_cabang", kode_branc)
                dr = cmd.ExecuteReader

                Do While dr.Read
                    status_ppn_branc = dr.GetString("taxable")
                Loop

                dr.Close()

                cmd.Dispose()
                conn.Close()
            End If
        End If


        If kode_branc <> "" Then
            kondisi_cabang = " and a.nomor_sales_order like '" & kode_branc & "-%'"
            kondisi_cabang_cn = " and a.nomor like '" & kode_branc & "-%'"
        End If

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
                Else
                    If ComboBox7.Text = "" Then
                        kondisi_where = " kode_provinsi = '" & ComboBox8.Tag & "'"
                        population_column_group = " and a.kode_provinsi = '" & ComboBox8.Tag & "' group by a.kode_provinsi,a.kode_kabupaten,b.product_code"
                    Else
                        population_column_group = "  and a.kode_provinsi = '" & ComboBox8.Tag & "'  and a.kode_kabupaten = '" & ComboBox7.Tag & "'  group by a.kode_provinsi,a.kode_kabupaten,b.product_code"
                        kondisi_where = " kode_provinsi = '" & ComboBox8.Tag & "' and kode_kabupaten = '" & ComboBox7.Tag & "'"
                    End If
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
                Else
                    If ComboBox7.Text = "" Then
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
                Else
                    If ComboBox7.Text = "" Then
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
                End If
        End Select

        conn.Close()
        conn.Open()

        If ToolStripComboBox2.Text = "Existing" Then
            actual_of_sales = "entry_actual_of_sales"
            actual_of_sales_item = "entry_actual_of_sales_item"
            credit_notes = "entry_credit_notes"
            credit_notes_item = "entry_credit_notes_item"
        ElseIf ToolStripComboBox2.Text = "Backup" Then
            actual_of_sales = "entry_actual_of_sales_backup"
            actual_of_sales_item = "entry_actual_of_sales_item_backup"
            credit_notes = "entry_credit_notes_backup"
            credit_notes_item = "entry_credit_notes_item_backup"

        Else
            actual_of_sales = "entry_actual_of_sales"
            actual_of_sales_item = "entry_actual_of_sales_item"
            credit_notes = "entry_credit_notes"
            credit_notes_item = "entry_credit_notes_item"
        End If

        If Button6.Text = "Choice 1" Then

            If kondisi_where = "" Then
                kondisi_where = " (deli_date >= '" & start_date_char & "' and deli_date <= '" & end_date_char & "') "
            Else
                kondisi_where = kondisi_where & " and (deli_date >= '" & start_date_char & "' and deli_date <= '" & end_date_char & "') "
            End If

            perintah = "truncate population_product"
            cmd = New MySqlCommand(perintah, conn)
            dr = cmd.ExecuteReader
            dr.Close()

            If ToolStripComboBox1.Tag <> 4 Then
                If status_ppn_branc = "1" Then
                    perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten, kode_kecamatan, kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                "'" & start_date_char & " - " & end_date_char & "'," & _
                                "'" & start_date_char & " - " & end_date_char & "','All',@periode, " & _
                                "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten, a.kode_kecamatan, a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                "product_code,product_name,sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                ",b.quantity,0)) as qty_current_week, " & _
                                "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                ",round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                                "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                ",b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                                "sum(b.quantity) as qty_current_month, " & _
                                "sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, " & _
                                "sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                                "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                "and (a.deli_date >= '" & start_date_char & "' " & _
                                "and a.deli_date <= '" & end_date_char & "') " & _
                                "and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"

                Else
                    perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten, kode_kecamatan, kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                "'" & start_date_char & " - " & end_date_char & "'," & _
                                "'" & start_date_char & " - " & end_date_char & "','All',@periode, " & _
                                "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten, a.kode_kecamatan, a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                "product_code,product_name,sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                ",b.quantity,0)) as qty_current_week, " & _
                                "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                ",b.total ,0)) as amount_current_week, " & _
                                "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                ", 0 ,0)) as ppn_current_week," & _
                                "sum(b.quantity) as qty_current_month, " & _
                                "sum(b.total) as amount_current_month, " & _
                                "(0) as ppn_current_month " & _
                                "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                "and (a.deli_date >= '" & start_date_char & "' " & _
                                "and a.deli_date <= '" & end_date_char & "') " & _
                                "and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                End If
            Else
                If status_ppn_branc = "1" Then

                    perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten, kode_kecamatan, kode_desa, tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                "'" & start_date_char & " - " & end_date_char & "'," & _
                                "'" & start_date_char & " - " & end_date_char & "','All',@periode, " & _
                                "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten, a.kode_kecamatan, a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                "product_code,product_name,sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                ",b.quantity,0)) as qty_current_week, " & _
                                "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                ",round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                                "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                ",b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                                "sum(b.quantity) as qty_current_month, " & _
                                "sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, " & _
                                "sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                                "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                "and (a.deli_date >= '" & start_date_char & "' " & _
                                "and a.deli_date <= '" & end_date_char & "') " & _
                                population_column_group & " ) as tbl2"

                Else
                    perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten, kode_kecamatan, kode_desa, tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                "'" & start_date_char & " - " & end_date_char & "'," & _
                                "'" & start_date_char & " - " & end_date_char & "','All',@periode, " & _
                                "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten, a.kode_kecamatan, a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                "product_code,product_name,sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                ",b.quantity,0)) as qty_current_week, " & _
                                "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                ",b.total ,0)) as amount_current_week, " & _
                                "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                ", 0 ,0)) as ppn_current_week," & _
                                "sum(b.quantity) as qty_current_month, " & _
                                "sum(b.total) as amount_current_month, " & _
                                "(0) as ppn_current_month " & _
                                "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                "and (a.deli_date >= '" & start_date_char & "' " & _
                                "and a.deli_date <= '" & end_date_char & "') " & _
                                population_column_group & " ) as tbl2"

                End If
            End If
            cmd = New MySqlCommand(perintah, conn)
            cmd.Parameters.AddWithValue("@periode", ComboBox2.Text)
            dr = cmd.ExecuteReader
            dr.Close()
            cmd.Dispose()

            If ToolStripComboBox1.Tag <> 4 Then
                perintah = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten, kode_kecamatan, kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                            "'" & start_date_char & " - " & end_date_char & "'," & _
                            "'" & start_date_char & " - " & end_date_char & "','All',@periode, " & _
                            "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' " & _
                            "from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten, a.kode_kecamatan, a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                            "product_code,product_name,sum(if((a.credit_note_date  >= '" & start_date_char & "' AND  a.credit_note_date  <= '" & end_date_char & "') " & _
                            ",b.quantity,0)) as qty_current_week, " & _
                            "sum(if((a.credit_note_date >= '" & start_date_char & "' AND  a.credit_note_date <= '" & end_date_char & "') " & _
                            ",b.total ,0)) as amount_current_week, " & _
                            "sum(b.quantity) as qty_current_month, " & _
                            "sum(b.total) as amount_current_month " & _
                            "from " & credit_notes & " a, " & credit_notes_item & " b " & _
                            "where b.nomor = a.nomor  " & kondisi_cabang_cn & " " & _
                            "and (a.credit_note_date >= '" & start_date_char & "' " & _
                            "and a.credit_note_date <= '" & end_date_char & "') " & _
                            "and a.status = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
            Else
                perintah = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten, kode_kecamatan, kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                            "'" & start_date_char & " - " & end_date_char & "'," & _
                            "'" & start_date_char & " - " & end_date_char & "','All',@periode, " & _
                            "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' " & _
                            "from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten, a.kode_kecamatan, a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                            "product_code,product_name,sum(if((a.credit_note_date  >= '" & start_date_char & "' AND  a.credit_note_date  <= '" & end_date_char & "') " & _
                            ",b.quantity,0)) as qty_current_week, " & _
                            "sum(if((a.credit_note_date >= '" & start_date_char & "' AND  a.credit_note_date <= '" & end_date_char & "') " & _
                            ",b.total ,0)) as amount_current_week, " & _
                            "sum(b.quantity) as qty_current_month, " & _
                            "sum(b.total) as amount_current_month " & _
                            "from " & credit_notes & " a, " & credit_notes_item & " b " & _
                            "where b.nomor = a.nomor  " & kondisi_cabang_cn & " " & _
                            "and (a.credit_note_date >= '" & start_date_char & "' " & _
                            "and a.credit_note_date <= '" & end_date_char & "') " & _
                            population_column_group & " ) as tbl2"

            End If

            cmd = New MySqlCommand(perintah, conn)
            cmd.Parameters.AddWithValue("@periode", ComboBox2.Text)
            dr = cmd.ExecuteReader
            dr.Close()
            cmd.Dispose()
            i_periode = DateTimePicker1.Value.Date & " - " & DateTimePicker2.Value.Date
        ElseIf Button6.Text = "Choice 2" Then
            Select Case ComboBox3.Text
                Case "Week 1"

                    If Split(cari_range, "|")(4) = "" Then
                        MsgBox("end date of week 1 not configure yet", MsgBoxStyle.Information, "Information")
                        conn.Close()
                        Exit Sub
                    End If

                    If kondisi_where = "" Then
                        kondisi_where = " (deli_date >= '" & toSQLDate2(Split(cari_range, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(cari_range, "|")(4)) & "') "
                    Else
                        kondisi_where = kondisi_where & " and (deli_date >= '" & toSQLDate2(Split(cari_range, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(cari_range, "|")(4)) & "') "
                    End If

                    perintah = "truncate population_product"
                    cmd = New MySqlCommand(perintah, conn)
                    dr = cmd.ExecuteReader
                    dr.Close()

                    If ToolStripComboBox1.Tag <> 4 Then
                        If status_ppn_branc = "1" Then
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(4) & "','1',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') " & _
                                        ",round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') " & _
                                        ",b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, " & _
                                        "sum(b.total) - (sum(round(((100/(100 + b.taxable)) * b.total)))) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        "and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        Else
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(4) & "','1',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') " & _
                                        ",b.total ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') " & _
                                        ", 0,0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(b.total) as amount_current_month, " & _
                                        "(0) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        "and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"

                        End If
                    Else
                        If status_ppn_branc = "1" Then

                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(4) & "','1',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') " & _
                                        ",round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') " & _
                                        ",b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, " & _
                                        "sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        population_column_group & " ) as tbl2"
                        Else

                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(4) & "','1',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') " & _
                                        ",b.total ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_of_week1 & "') " & _
                                        ", 0,0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(b.total) as amount_current_month, " & _
                                        "(0) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        population_column_group & " ) as tbl2"
                        End If
                    End If

                    cmd = New MySqlCommand(perintah, conn)
                    cmd.Parameters.AddWithValue("@periode", ComboBox2.Text)
                    dr = cmd.ExecuteReader
                    dr.Close()
                    cmd.Dispose()

                    If ToolStripComboBox1.Tag <> 4 Then
                        perintah = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                    "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                    "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(4) & "','1',@periode, " & _
                                    "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' " & _
                                    "from (select a.asm_code, a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                    "product_code,product_name,sum(if((credit_note_date >= '" & start_date_char & "' AND a.credit_note_date <= '" & end_of_week1 & "') " & _
                                    ",b.quantity,0)) as qty_current_week, " & _
                                    "sum(if((a.credit_note_date >= '" & start_date_char & "' AND a.credit_note_date <= '" & end_of_week1 & "') " & _
                                    ",b.total ,0)) as amount_current_week, " & _
                                    "sum(b.quantity) as qty_current_month, " & _
                                    "sum(b.total) as amount_current_month " & _
                                    "from " & credit_notes & " a, " & credit_notes_item & " b " & _
                                    "where b.nomor = a.nomor  " & kondisi_cabang_cn & " " & _
                                    "and (a.credit_note_date >= '" & start_date_char & "' " & _
                                    "and a.credit_note_date <= '" & end_date_char & "') " & _
                                    "and a.status = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                    Else
                        perintah = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                    "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                    "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(4) & "','1',@periode, " & _
                                    "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' " & _
                                    "from (select a.asm_code, a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                    "product_code,product_name,sum(if((credit_note_date >= '" & start_date_char & "' AND a.credit_note_date <= '" & end_of_week1 & "') " & _
                                    ",b.quantity,0)) as qty_current_week, " & _
                                    "sum(if((a.credit_note_date >= '" & start_date_char & "' AND a.credit_note_date <= '" & end_of_week1 & "') " & _
                                    ",b.total ,0)) as amount_current_week, " & _
                                    "sum(b.quantity) as qty_current_month, " & _
                                    "sum(b.total) as amount_current_month " & _
                                    "from " & credit_notes & " a, " & credit_notes_item & " b " & _
                                    "where b.nomor = a.nomor  " & kondisi_cabang_cn & " " & _
                                    "and (a.credit_note_date >= '" & start_date_char & "' " & _
                                    "and a.credit_note_date <= '" & end_date_char & "') " & _
                                    population_column_group & " ) as tbl2"
                    End If

                    cmd = New MySqlCommand(perintah, conn)
                    cmd.Parameters.AddWithValue("@periode", ComboBox2.Text)
                    dr = cmd.ExecuteReader
                    dr.Close()
                    cmd.Dispose()
                    i_periode = "Week 1 , " & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(4) & "[ " & ComboBox2.Text & " , " & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & " ]"
                Case "Week 2"

                    If Split(cari_range, "|")(4) = "" Or Split(cari_range, "|")(5) = "" Then
                        MsgBox("end of week 1 or end date of week 2 not configure yet", MsgBoxStyle.Information, "Information")
                        conn.Close()
                        Exit Sub
                    End If

                    Dim tgl As String = Split(cari_range, "|")(4)
                    Dim tomorrow = DateTime.ParseExact(tgl, "dd/MM/yyyy", Globalization.DateTimeFormatInfo.InvariantInfo).AddDays(+1)

                    If kondisi_where = "" Then
                        kondisi_where = " (deli_date > '" & toSQLDate2(Split(cari_range, "|")(4)) & "' and deli_date <= '" & toSQLDate2(Split(cari_range, "|")(5)) & "') "
                    Else
                        kondisi_where = kondisi_where & " and (deli_date > '" & toSQLDate2(Split(cari_range, "|")(4)) & "' and deli_date <= '" & toSQLDate2(Split(cari_range, "|")(5)) & "') "
                    End If

                    perintah = "truncate population_product"
                    cmd = New MySqlCommand(perintah, conn)
                    dr = cmd.ExecuteReader
                    dr.Close()

                    If ToolStripComboBox1.Tag <> 4 Then
                        If status_ppn_branc = "1" Then
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & tomorrow & " - " & Split(cari_range, "|")(5) & "','2',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') " & _
                                        ",round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') " & _
                                        ",b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, " & _
                                        "sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        "and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        Else
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & tomorrow & " - " & Split(cari_range, "|")(5) & "','2',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') " & _
                                        ",b.total ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') " & _
                                        ",0 ,0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(b.total) as amount_current_month, " & _
                                        "(0) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        "and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        End If
                    Else
                        If status_ppn_branc = "1" Then

                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & tomorrow & " - " & Split(cari_range, "|")(5) & "','2',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') " & _
                                        ",round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') " & _
                                        ",b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, " & _
                                        "sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        population_column_group & " ) as tbl2"
                        Else
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & tomorrow & " - " & Split(cari_range, "|")(5) & "','2',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') " & _
                                        ",b.total ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week1 & "' AND a.deli_date <= '" & end_of_week2 & "') " & _
                                        ",0 ,0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(b.total) as amount_current_month, " & _
                                        "(0) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        population_column_group & " ) as tbl2"

                        End If
                    End If
                    cmd = New MySqlCommand(perintah, conn)
                    cmd.Parameters.AddWithValue("@periode", ComboBox2.Text)
                    dr = cmd.ExecuteReader
                    dr.Close()
                    cmd.Dispose()
                    If ToolStripComboBox1.Tag <> 4 Then
                        perintah = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                    "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                    "'" & tomorrow & " - " & Split(cari_range, "|")(5) & "','2',@periode, " & _
                                    "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' " & _
                                    "from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                    "product_code,product_name,sum(if((a.credit_note_date > '" & end_of_week1 & "' AND a.credit_note_date <= '" & end_of_week2 & "') " & _
                                    ",b.quantity,0)) as qty_current_week, " & _
                                    "sum(if((a.credit_note_date > '" & end_of_week1 & "' AND a.credit_note_date <= '" & end_of_week2 & "') " & _
                                    ",b.total ,0)) as amount_current_week, " & _
                                    "sum(b.quantity) as qty_current_month, " & _
                                    "sum(b.total) as amount_current_month " & _
                                    "from " & credit_notes & " a, " & credit_notes_item & " b " & _
                                    "where b.nomor = a.nomor  " & kondisi_cabang_cn & " " & _
                                    "and (a.credit_note_date >= '" & start_date_char & "' " & _
                                    "and a.credit_note_date <= '" & end_date_char & "') " & _
                                    "and a.status = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                    Else
                        perintah = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                    "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                    "'" & tomorrow & " - " & Split(cari_range, "|")(5) & "','2',@periode, " & _
                                    "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' " & _
                                    "from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                    "product_code,product_name,sum(if((a.credit_note_date > '" & end_of_week1 & "' AND a.credit_note_date <= '" & end_of_week2 & "') " & _
                                    ",b.quantity,0)) as qty_current_week, " & _
                                    "sum(if((a.credit_note_date > '" & end_of_week1 & "' AND a.credit_note_date <= '" & end_of_week2 & "') " & _
                                    ",b.total ,0)) as amount_current_week, " & _
                                    "sum(b.quantity) as qty_current_month, " & _
                                    "sum(b.total) as amount_current_month " & _
                                    "from " & credit_notes & " a, " & credit_notes_item & " b " & _
                                    "where b.nomor = a.nomor  " & kondisi_cabang_cn & " " & _
                                    "and (a.credit_note_date >= '" & start_date_char & "' " & _
                                    "and a.credit_note_date <= '" & end_date_char & "') " & _
                                    population_column_group & " ) as tbl2"
                    End If

                    cmd = New MySqlCommand(perintah, conn)
                    cmd.Parameters.AddWithValue("@periode", ComboBox2.Text)
                    dr = cmd.ExecuteReader
                    dr.Close()
                    cmd.Dispose()
                    i_periode = "Week 2 , " & tomorrow & " - " & Split(cari_range, "|")(5) & "[ " & ComboBox2.Text & " , " & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & " ]"
                Case "Week 3"

                    If Split(cari_range, "|")(5) = "" Or Split(cari_range, "|")(6) = "" Then
                        MsgBox("end date of week 2 or end date of week 3 not configure yet", MsgBoxStyle.Information, "Information")
                        conn.Close()
                        Exit Sub
                    End If

                    Dim tgl1 As String = Split(cari_range, "|")(5)
                    Dim tomorrow1 = DateTime.ParseExact(tgl1, "dd/MM/yyyy", Globalization.DateTimeFormatInfo.InvariantInfo).AddDays(+1)

                    If kondisi_where = "" Then
                        kondisi_where = " (deli_date > '" & toSQLDate2(Split(cari_range, "|")(5)) & "' and deli_date <= '" & toSQLDate2(Split(cari_range, "|")(6)) & "') "
                    Else
                        kondisi_where = kondisi_where & " and (deli_date > '" & toSQLDate2(Split(cari_range, "|")(5)) & "' and deli_date <= '" & toSQLDate2(Split(cari_range, "|")(6)) & "') "
                    End If

                    perintah = "truncate population_product"
                    cmd = New MySqlCommand(perintah, conn)
                    dr = cmd.ExecuteReader
                    dr.Close()

                    If ToolStripComboBox1.Tag <> 4 Then
                        If status_ppn_branc = "1" Then
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & tomorrow1 & " - " & Split(cari_range, "|")(6) & "','3',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') " & _
                                        ",round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') " & _
                                        ",b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, " & _
                                        "sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        "and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        Else
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & tomorrow1 & " - " & Split(cari_range, "|")(6) & "','3',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') " & _
                                        ",b.total ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') " & _
                                        ", 0,0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(b.total) as amount_current_month, " & _
                                        "(0) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        "and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        End If
                    Else
                        If status_ppn_branc = "1" Then
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & tomorrow1 & " - " & Split(cari_range, "|")(6) & "','3',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') " & _
                                        ",round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') " & _
                                        ",b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, " & _
                                        "sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        population_column_group & " ) as tbl2"
                        Else
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & tomorrow1 & " - " & Split(cari_range, "|")(6) & "','3',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') " & _
                                        ",b.total ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week2 & "' AND a.deli_date <= '" & end_of_week3 & "') " & _
                                        ", 0,0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(b.total) as amount_current_month, " & _
                                        "(0) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        population_column_group & " ) as tbl2"
                        End If
                    End If
                    cmd = New MySqlCommand(perintah, conn)
                    cmd.Parameters.AddWithValue("@periode", ComboBox2.Text)
                    dr = cmd.ExecuteReader
                    dr.Close()
                    cmd.Dispose()

                    If ToolStripComboBox1.Tag <> 4 Then
                        perintah = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                    "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                    "'" & tomorrow1 & " - " & Split(cari_range, "|")(6) & "','3',@periode, " & _
                                    "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' " & _
                                    "from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                    "product_code,product_name,sum(if((a.credit_note_date > '" & end_of_week2 & "' AND a.credit_note_date <= '" & end_of_week3 & "') " & _
                                    ",b.quantity,0)) as qty_current_week, " & _
                                    "sum(if((a.credit_note_date > '" & end_of_week2 & "' AND a.credit_note_date <= '" & end_of_week3 & "') " & _
                                    ",b.total ,0)) as amount_current_week, " & _
                                    "sum(b.quantity) as qty_current_month, " & _
                                    "sum(b.total) as amount_current_month " & _
                                    "from " & credit_notes & " a, " & credit_notes_item & " b " & _
                                    "where b.nomor = a.nomor  " & kondisi_cabang_cn & " " & _
                                    "and (a.credit_note_date >= '" & start_date_char & "' " & _
                                    "and a.credit_note_date <= '" & end_date_char & "') " & _
                                    "and a.status = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                    Else
                        perintah = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                    "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                    "'" & tomorrow1 & " - " & Split(cari_range, "|")(6) & "','3',@periode, " & _
                                    "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' " & _
                                    "from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                    "product_code,product_name,sum(if((a.credit_note_date > '" & end_of_week2 & "' AND a.credit_note_date <= '" & end_of_week3 & "') " & _
                                    ",b.quantity,0)) as qty_current_week, " & _
                                    "sum(if((a.credit_note_date > '" & end_of_week2 & "' AND a.credit_note_date <= '" & end_of_week3 & "') " & _
                                    ",b.total ,0)) as amount_current_week, " & _
                                    "sum(b.quantity) as qty_current_month, " & _
                                    "sum(b.total) as amount_current_month " & _
                                    "from " & credit_notes & " a, " & credit_notes_item & " b " & _
                                    "where b.nomor = a.nomor  " & kondisi_cabang_cn & " " & _
                                    "and (a.credit_note_date >= '" & start_date_char & "' " & _
                                    "and a.credit_note_date <= '" & end_date_char & "') " & _
                                    population_column_group & " ) as tbl2"
                    End If
                    cmd = New MySqlCommand(perintah, conn)
                    cmd.Parameters.AddWithValue("@periode", ComboBox2.Text)
                    dr = cmd.ExecuteReader
                    dr.Close()
                    cmd.Dispose()
                    i_periode = "Week 3 , " & tomorrow1 & " - " & Split(cari_range, "|")(6) & "[ " & ComboBox2.Text & " , " & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & " ]"
                Case "Week 4"

                    If Split(cari_range, "|")(6) = "" Or Split(cari_range, "|")(7) = "" Then
                        MsgBox("end date of week 3 or end date of week 4 not configure yet", MsgBoxStyle.Information, "Information")
                        conn.Close()
                        Exit Sub
                    End If

                    Dim tgl2 As String = Split(cari_range, "|")(6)
                    Dim tomorrow2 = DateTime.ParseExact(tgl2, "dd/MM/yyyy", Globalization.DateTimeFormatInfo.InvariantInfo).AddDays(+1)

                    If kondisi_where = "" Then
                        kondisi_where = " (deli_date > '" & toSQLDate2(Split(cari_range, "|")(6)) & "' and deli_date <= '" & toSQLDate2(Split(cari_range, "|")(7)) & "') "
                    Else
                        kondisi_where = kondisi_where & " and (deli_date > '" & toSQLDate2(Split(cari_range, "|")(6)) & "' and deli_date <= '" & toSQLDate2(Split(cari_range, "|")(7)) & "') "
                    End If

                    perintah = "truncate population_product"
                    cmd = New MySqlCommand(perintah, conn)
                    dr = cmd.ExecuteReader
                    dr.Close()

                    If ToolStripComboBox1.Tag <> 4 Then
                        If status_ppn_branc = "1" Then
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & tomorrow2 & " - " & Split(cari_range, "|")(7) & "','4',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') " & _
                                        ",round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') " & _
                                        ",b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, " & _
                                        "sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        "and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        Else
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & tomorrow2 & " - " & Split(cari_range, "|")(7) & "','4',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') " & _
                                        ",b.total ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') " & _
                                        ",0 ,0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(b.total) as amount_current_month, " & _
                                        "(0) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        "and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        End If
                    Else
                        If status_ppn_branc = "1" Then
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & tomorrow2 & " - " & Split(cari_range, "|")(7) & "','4',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') " & _
                                        ",round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') " & _
                                        ",b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, " & _
                                        "sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        population_column_group & " ) as tbl2"
                        Else
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & tomorrow2 & " - " & Split(cari_range, "|")(7) & "','4',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') " & _
                                        ",b.total ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week3 & "' AND a.deli_date <= '" & end_of_week4 & "') " & _
                                        ",0 ,0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(b.total) as amount_current_month, " & _
                                        "(0) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        population_column_group & " ) as tbl2"

                        End If
                    End If
                    cmd = New MySqlCommand(perintah, conn)
                    cmd.Parameters.AddWithValue("@periode", ComboBox2.Text)
                    dr = cmd.ExecuteReader
                    dr.Close()
                    cmd.Dispose()

                    If ToolStripComboBox1.Tag <> 4 Then
                        perintah = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                    "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                    "'" & tomorrow2 & " - " & Split(cari_range, "|")(7) & "','4',@periode, " & _
                                    "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' " & _
                                    "from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                    "product_code,product_name,sum(if((a.credit_note_date > '" & end_of_week3 & "' AND a.credit_note_date <= '" & end_of_week4 & "') " & _
                                    ",b.quantity,0)) as qty_current_week, " & _
                                    "sum(if((a.credit_note_date > '" & end_of_week3 & "' AND a.credit_note_date <= '" & end_of_week4 & "') " & _
                                    ",b.total ,0)) as amount_current_week, " & _
                                    "sum(b.quantity) as qty_current_month, " & _
                                    "sum(b.total) as amount_current_month " & _
                                    "from " & credit_notes & " a, " & credit_notes_item & " b " & _
                                    "where b.nomor = a.nomor  " & kondisi_cabang_cn & " " & _
                                    "and (a.credit_note_date >= '" & start_date_char & "' " & _
                                    "and a.credit_note_date <= '" & end_date_char & "') " & _
                                    "and a.status = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                    Else
                        perintah = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                    "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                    "'" & tomorrow2 & " - " & Split(cari_range, "|")(7) & "','4',@periode, " & _
                                    "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' " & _
                                    "from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                    "product_code,product_name,sum(if((a.credit_note_date > '" & end_of_week3 & "' AND a.credit_note_date <= '" & end_of_week4 & "') " & _
                                    ",b.quantity,0)) as qty_current_week, " & _
                                    "sum(if((a.credit_note_date > '" & end_of_week3 & "' AND a.credit_note_date <= '" & end_of_week4 & "') " & _
                                    ",b.total ,0)) as amount_current_week, " & _
                                    "sum(b.quantity) as qty_current_month, " & _
                                    "sum(b.total) as amount_current_month " & _
                                    "from " & credit_notes & " a, " & credit_notes_item & " b " & _
                                    "where b.nomor = a.nomor  " & kondisi_cabang_cn & " " & _
                                    "and (a.credit_note_date >= '" & start_date_char & "' " & _
                                    "and a.credit_note_date <= '" & end_date_char & "') " & _
                                    population_column_group & " ) as tbl2"

                    End If


                    cmd = New MySqlCommand(perintah, conn)
                    cmd.Parameters.AddWithValue("@periode", ComboBox2.Text)
                    dr = cmd.ExecuteReader
                    dr.Close()
                    cmd.Dispose()
                    i_periode = "Week 4 , " & tomorrow2 & " - " & Split(cari_range, "|")(7) & "[ " & ComboBox2.Text & " , " & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & " ]"
                Case "Week 5"

                    If Split(cari_range, "|")(7) = "" Or Split(cari_range, "|")(8) = "" Then
                        MsgBox("end date of week 4 or end date of week 5 not configure yet", MsgBoxStyle.Information, "Information")
                        conn.Close()
                        Exit Sub
                    End If

                    Dim tgl3 As String = Split(cari_range, "|")(7)
                    Dim tomorrow3 = DateTime.ParseExact(tgl3, "dd/MM/yyyy", Globalization.DateTimeFormatInfo.InvariantInfo).AddDays(+1)

                    If kondisi_where = "" Then
                        kondisi_where = " (deli_date > '" & toSQLDate2(Split(cari_range, "|")(7)) & "' and deli_date <= '" & toSQLDate2(Split(cari_range, "|")(8)) & "') "
                    Else
                        kondisi_where = kondisi_where & " and (deli_date > '" & toSQLDate2(Split(cari_range, "|")(7)) & "' and deli_date <= '" & toSQLDate2(Split(cari_range, "|")(8)) & "') "
                    End If

                    perintah = "truncate population_product"
                    cmd = New MySqlCommand(perintah, conn)
                    dr = cmd.ExecuteReader
                    dr.Close()

                    If ToolStripComboBox1.Tag <> 4 Then
                        If status_ppn_branc = "1" Then
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & tomorrow3 & " - " & Split(cari_range, "|")(8) & "','5',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') " & _
                                        ",round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') " & _
                                        ",b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, " & _
                                        "sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        "and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        Else
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & tomorrow3 & " - " & Split(cari_range, "|")(8) & "','5',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') " & _
                                        ",b.total ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') " & _
                                        ", 0,0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(b.total) as amount_current_month, " & _
                                        "(0) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        "and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        End If
                    Else
                        If status_ppn_branc = "1" Then
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & tomorrow3 & " - " & Split(cari_range, "|")(8) & "','5',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') " & _
                                        ",round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') " & _
                                        ",b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, " & _
                                        "sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        population_column_group & " ) as tbl2"
                        Else
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & tomorrow3 & " - " & Split(cari_range, "|")(8) & "','5',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') " & _
                                        ",b.total ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date > '" & end_of_week4 & "' AND a.deli_date <= '" & end_of_week5 & "') " & _
                                        ", 0,0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(b.total) as amount_current_month, " & _
                                        "(0) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        population_column_group & " ) as tbl2"
                        End If
                    End If
                    cmd = New MySqlCommand(perintah, conn)
                    cmd.Parameters.AddWithValue("@periode", ComboBox2.Text)
                    dr = cmd.ExecuteReader
                    dr.Close()
                    cmd.Dispose()

                    If ToolStripComboBox1.Tag <> 4 Then
                        perintah = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                    "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                    "'" & tomorrow3 & " - " & Split(cari_range, "|")(8) & "','5',@periode, " & _
                                    "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' " & _
                                    "from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                    "product_code,product_name,sum(if((a.credit_note_date > '" & end_of_week4 & "' AND a.credit_note_date <= '" & end_of_week5 & "') " & _
                                    ",b.quantity,0)) as qty_current_week, " & _
                                    "sum(if((a.credit_note_date > '" & end_of_week4 & "' AND a.credit_note_date <= '" & end_of_week5 & "') " & _
                                    ",b.total ,0)) as amount_current_week, " & _
                                    "sum(b.quantity) as qty_current_month, " & _
                                    "sum(b.total) as amount_current_month " & _
                                    "from " & credit_notes & " a, " & credit_notes_item & " b " & _
                                    "where b.nomor = a.nomor  " & kondisi_cabang_cn & " " & _
                                    "and (a.credit_note_date >= '" & start_date_char & "' " & _
                                    "and a.credit_note_date <= '" & end_date_char & "') " & _
                                    "and a.status = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                    Else
                        perintah = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                    "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                    "'" & tomorrow3 & " - " & Split(cari_range, "|")(8) & "','5',@periode, " & _
                                    "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' " & _
                                    "from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                    "product_code,product_name,sum(if((a.credit_note_date > '" & end_of_week4 & "' AND a.credit_note_date <= '" & end_of_week5 & "') " & _
                                    ",b.quantity,0)) as qty_current_week, " & _
                                    "sum(if((a.credit_note_date > '" & end_of_week4 & "' AND a.credit_note_date <= '" & end_of_week5 & "') " & _
                                    ",b.total ,0)) as amount_current_week, " & _
                                    "sum(b.quantity) as qty_current_month, " & _
                                    "sum(b.total) as amount_current_month " & _
                                    "from " & credit_notes & " a, " & credit_notes_item & " b " & _
                                    "where b.nomor = a.nomor  " & kondisi_cabang_cn & " " & _
                                    "and (a.credit_note_date >= '" & start_date_char & "' " & _
                                    "and a.credit_note_date <= '" & end_date_char & "') " & _
                                    population_column_group & " ) as tbl2"

                    End If
                    cmd = New MySqlCommand(perintah, conn)
                    cmd.Parameters.AddWithValue("@periode", ComboBox2.Text)
                    dr = cmd.ExecuteReader
                    dr.Close()
                    cmd.Dispose()
                    i_periode = "Week 5 , " & tomorrow3 & " - " & Split(cari_range, "|")(8) & "[ " & ComboBox2.Text & " , " & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & " ]"

                Case "All"
                    If Split(cari_range, "|")(2) = "" Or Split(cari_range, "|")(3) = "" Then
                        MsgBox("start date or end date not configure yet", MsgBoxStyle.Information, "Information")
                        conn.Close()
                        Exit Sub
                    End If


                    If kondisi_where = "" Then
                        kondisi_where = " (deli_date >= '" & toSQLDate2(Split(cari_range, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(cari_range, "|")(3)) & "') "
                    Else
                        kondisi_where = kondisi_where & " and (deli_date >= '" & toSQLDate2(Split(cari_range, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(cari_range, "|")(3)) & "') "
                    End If
                    perintah = "truncate population_product"
                    cmd = New MySqlCommand(perintah, conn)
                    dr = cmd.ExecuteReader
                    dr.Close()

                    If ToolStripComboBox1.Tag <> 4 Then
                        If status_ppn_branc = "1" Then
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "','All',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                        ",round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                        ",b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, " & _
                                        "sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        "and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"

                        Else
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "','All',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                        ",b.total ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                        ", 0 ,0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(b.total) as amount_current_month, " & _
                                        "(0) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        "and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                        End If
                    Else
                        If status_ppn_branc = "1" Then
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "','All',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                        ",round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                        ",b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, " & _
                                        "sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        population_column_group & " ) as tbl2"

                        Else
                            perintah = "insert into population_product select 'current',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                        "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "','All',@periode, " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month " & _
                                        "from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                        "product_code,product_name,sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                        ",b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                        ",b.total ,0)) as amount_current_week, " & _
                                        "sum(if((a.deli_date >= '" & start_date_char & "' AND a.deli_date <= '" & end_date_char & "') " & _
                                        ", 0 ,0)) as ppn_current_week," & _
                                        "sum(b.quantity) as qty_current_month, " & _
                                        "sum(b.total) as amount_current_month, " & _
                                        "(0) as ppn_current_month " & _
                                        "from " & actual_of_sales & " a, " & actual_of_sales_item & " b " & _
                                        "where b.nomor = a.nomor_sales_order  " & kondisi_cabang & " " & _
                                        "and (a.deli_date >= '" & start_date_char & "' " & _
                                        "and a.deli_date <= '" & end_date_char & "') " & _
                                        population_column_group & " ) as tbl2"

                        End If
                    End If
                    cmd = New MySqlCommand(perintah, conn)
                    cmd.Parameters.AddWithValue("@periode", ComboBox2.Text)
                    dr = cmd.ExecuteReader
                    dr.Close()
                    cmd.Dispose()

                    If ToolStripComboBox1.Tag <> 4 Then
                        perintah = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                    "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                    "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "','All',@periode, " & _
                                    "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' " & _
                                    "from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                    "product_code,product_name,sum(if((a.credit_note_date  >= '" & start_date_char & "' AND  a.credit_note_date  <= '" & end_date_char & "') " & _
                                    ",b.quantity,0)) as qty_current_week, " & _
                                    "sum(if((a.credit_note_date >= '" & start_date_char & "' AND  a.credit_note_date <= '" & end_date_char & "') " & _
                                    ",b.total ,0)) as amount_current_week, " & _
                                    "sum(b.quantity) as qty_current_month, " & _
                                    "sum(b.total) as amount_current_month " & _
                                    "from " & credit_notes & " a, " & credit_notes_item & " b " & _
                                    "where b.nomor = a.nomor  " & kondisi_cabang_cn & " " & _
                                    "and (a.credit_note_date >= '" & start_date_char & "' " & _
                                    "and a.credit_note_date <= '" & end_date_char & "') " & _
                                    "and a.status = '" & ToolStripComboBox1.Tag & "' " & population_column_group & " ) as tbl2"
                    Else
                        perintah = "insert into population_product select 'cn',asm_code,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                    "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "'," & _
                                    "'" & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3) & "','All',@periode, " & _
                                    "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' " & _
                                    "from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.kode_kecamatan,a.kode_desa,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, " & _
                                    "product_code,product_name,sum(if((a.credit_note_date  >= '" & start_date_char & "' AND  a.credit_note_date  <= '" & end_date_char & "') " & _
                                    ",b.quantity,0)) as qty_current_week, " & _
                                    "sum(if((a.credit_note_date >= '" & start_date_char & "' AND  a.credit_note_date <= '" & end_date_char & "') " & _
                                    ",b.total ,0)) as amount_current_week, " & _
                                    "sum(b.quantity) as qty_current_month, " & _
                                    "sum(b.total) as amount_current_month " & _
                                    "from " & credit_notes & " a, " & credit_notes_item & " b " & _
                                    "where b.nomor = a.nomor  " & kondisi_cabang_cn & " " & _
                                    "and (a.credit_note_date >= '" & start_date_char & "' " & _
                                    "and a.credit_note_date <= '" & end_date_char & "') " & _
                                    population_column_group & " ) as tbl2"

                    End If
                    cmd = New MySqlCommand(perintah, conn)
                    cmd.Parameters.AddWithValue("@periode", ComboBox2.Text)
                    dr = cmd.ExecuteReader
                    dr.Close()
                    cmd.Dispose()
                    i_periode = "All , " & ComboBox2.Text & " , " & Split(cari_range, "|")(2) & " - " & Split(cari_range, "|")(3)
            End Select
        End If

        If ToolStripComboBox1.Tag <> 4 Then
            If kondisi_where = "" Then
                kondisi_where = kondisi_where & " status_actual_of_sales = '" & ToolStripComboBox1.Tag & "'"
            Else
                kondisi_where = kondisi_where & " and status_actual_of_sales = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If

        If kode_branc <> "" Then
            If kondisi_where = "" Then
                kondisi_where = kondisi_where & " nomor_sales_order like '" & kode_branc & "-%'"
            Else
                kondisi_where = kondisi_where & " and nomor_sales_order like '" & kode_branc & "-%'"
            End If
        End If

        DataGrid_datafield()
        If kondisi_where <> "" Then
            kondisi_where = " where " & kondisi_where
        End If
        commandsql_umum = "select * from " & actual_of_sales & " " & kondisi_where & " order by no_order,deli_date asc "
        perintah = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(perintah, "select", "") = "done" Then
        End If
        commandsql_umumqount = "select count(*) from " & actual_of_sales & " " & kondisi_where & " order by no_order,deli_date asc "
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        status_cetak = "1"

        Dim grup_cetak As New pilihan_cetak
        grup_cetak.RadioButton1.Text = "Not Show Detail"
        grup_cetak.RadioButton2.Text = "Show Detail"
        grup_cetak.ShowDialog()

        If grup_cetak.value <> "" Then
            Select Case ComboBox1.Text
                Case "Provinsi"
                    If grup_cetak.value = "1" Then
                        form_cetak.Tag = "Print Of Product Population|" & App_Path() & "report_populasi_product_provinsi_set.rpt" & "||6|" & kondisi_periode & "|" & i_periode & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                    ElseIf grup_cetak.value = "2" Then
                        form_cetak.Tag = "Print Of Product Population|" & App_Path() & "report_populasi_product_provinsi_item.rpt" & "||6|" & kondisi_periode & "|" & i_periode & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                    End If
                    form_cetak.ShowDialog()
                Case "Kabupaten"
                    If grup_cetak.value = "1" Then
                        form_cetak.Tag = "Print Of Product Population|" & App_Path() & "report_populasi_product_kabupaten_set.rpt" & "||6|" & kondisi_periode & "|" & i_periode & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                    ElseIf grup_cetak.value = "2" Then
                        form_cetak.Tag = "Print Of Product Population|" & App_Path() & "report_populasi_product_kabupaten_item.rpt" & "||6|" & kondisi_periode & "|" & i_periode & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                    End If
                    form_cetak.ShowDialog()
                Case "Kecamatan"
                    If grup_cetak.value = "1" Then
                        form_cetak.Tag = "Print Of Product Population|" & App_Path() & "report_populasi_product_kecamatan_set.rpt" & "||6|" & kondisi_periode & "|" & i_periode & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                    ElseIf grup_cetak.value = "2" Then
                        form_cetak.Tag = "Print Of Product Population|" & App_Path() & "report_populasi_product_kecamatan_item.rpt" & "||6|" & kondisi_periode & "|" & i_periode & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                    End If
                    form_cetak.ShowDialog()
                Case "Desa"
                    If grup_cetak.value = "1" Then
                        form_cetak.Tag = "Print Of Product Population|" & App_Path() & "report_populasi_product_desa_set.rpt" & "||6|" & kondisi_periode & "|" & i_periode & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                    ElseIf grup_cetak.value = "2" Then
                        form_cetak.Tag = "Print Of Product Population|" & App_Path() & "report_populasi_product_desa_item.rpt" & "||6|" & kondisi_periode & "|" & i_periode & "|" & Menu_Utama.StatusStrip.Tag & " " & nama_branc
                    End If
                    form_cetak.ShowDialog()
            End Select
        End If
    End Sub

#End Region

End Class
