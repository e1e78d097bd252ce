' Builds a sales analysis for one cut-off period, shows it in a grid and hands it to a print
' dialog. The Button2 click handler reads the cut-off record from checking_date as a
' pipe-separated string, turns its dates into SQL form, reads the branch tax flag from
' master_cabang, and picks a GROUP BY from ComboBox1 and ComboBox4. For the week chosen in
' ComboBox3 it empties sales_analysis_product_interval and refills it with one 'current' insert
' from the sales tables and one 'cn' insert from the credit-note tables, each carrying week and
' month totals. It then loads a page of entry_actual_of_sales into the grid, using a filter built
' alongside the staging queries. Last, it asks for a summary or detail layout and passes
' form_cetak a pipe-separated tag that names the .rpt file.
Imports MySql.Data.MySqlClient
Partial Public Class report_sales_analysis
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole flow on one click, in a fixed order: validation and cut-off lookup, date
    ''' conversion, branch tax flag, grouping choice, staging inserts for the chosen week, grid
    ''' load, then the print dialog. Each Exit Sub before the week case leaves
    ''' sales_analysis_product_interval as the previous run left it, because the truncate happens
    ''' only inside a week case. The wait screen opened at the start is closed by the validation
    ''' branches before their message boxes, so it does not sit over them.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Branch code for the print footer. It is appended after the status strip tag when the
        ' report tag is built at the end, and it plays no part in any query.
        Dim kode_branch As String
        Dim cmd As MySqlCommand
        Dim sql As String
        Dim dr As MySqlDataReader
        ' Modal chooser between a summary and a detail layout. Its value field decides which .rpt
        ' file goes into the print tag.
        Dim jenis_cetak As pilihan_cetak
        ' periode and header_1 are filled inside the chosen week case and become the fifth and
        ' sixth pipe fields of the print tag. They stay empty when ComboBox3 matches no case.
        Dim sql_group, tanggal, periode, header_1 As String
        Dim jml_hari As Integer
        Dim flag_cetak As String
        Dim form_wait As Class_splash
        ' where_clause_2 and where_clause_3 hold the branch filter for the sales and the
        ' credit-note staging queries. tempdata_cut_of_date is the raw pipe-separated cut-off
        ' record, and it is split again each time a field is needed.
        Dim where_clause_2, where_clause_3, tempdata_cut_of_date, end_date As String
        ' Filter for the grid query near the end. It uses bare column names because that query
        ' reads entry_actual_of_sales without an alias. It starts empty so the first piece added
        ' can be written without a leading " and".
        Dim where_clause_salesp As String = ""
        ' Cut-off dates after toSQLDate2 conversion. sd_week1 starts the period, ed_month ends it,
        ' and ed_week1 to ed_week5 end each week. These strings are pasted straight into the
        ' staging SQL as quoted date literals.
        Dim ed_month, sd_week1, ed_week1, ed_week2, ed_week3, ed_week4, ed_week5 As String
        ' Taken from the taxable column of the branch row. Assigning a string to this Char keeps
        ' only its first character, so each test below compares a single character against "1".
        Dim status_ppn_branc As Char
        Dim sql_cek_cabang, ed_week1_2 As String
        ' sd_week2_2, sd_week3_2, sd_week4_2 and edweek5_2 hold the day after the previous week's
        ' end as DateTime values. They appear only in the week labels written to staging rows and
        ' to periode, never in a date condition.
        Dim sd_week2_2 As DateTime
        Dim ed_week2_2 As String
        Dim sd_week3_2 As DateTime
        Dim ed_week3_2 As String
        Dim sd_week4_2 As DateTime
        Dim ed_week4_2 As String
        Dim edweek5_2 As DateTime

        jml_hari = 0
        where_clause_2 = ""
        where_clause_3 = ""
        end_date = ""
        sql_group = ""
        flag_cetak = "1"
        periode = ""
        header_1 = ""
        ' Paging starts at row 0. The grid query near the end uses limit_awal and interval as its
        ' LIMIT offset and count, and limit_akhir is set to the end of that first page.
        limit_awal = 0
        limit_akhir = interval
        ' The shared connection is closed first, so the later Open calls start from a closed
        ' state. MySqlConnection refuses to open a connection that is already open.
        conn.Close()
        limit_awal = 0
        ' The wait screen stays up through the cut-off lookup, the staging inserts and the grid
        ' load. It is closed just before the print-type dialog appears.
        form_wait = New Class_splash()
        form_wait.ShowWaitScreen("Please Wait ")

        kode_branch = ""
        ' A user whose status label tag is not "ADM" is held to the branch written in that label.
        ' An "ADM" user picks any branch in ComboBox5, and that box may be left blank.
        If Menu_Utama.ToolStripStatusLabel5.Tag <> "ADM" Then
            ' The label text is split on " : " and the second piece is taken, so the label must
            ' contain that separator or indexing (1) throws. For a label reading "Branch : X" the
            ' result is "X".
            kode_branch = Split(Menu_Utama.ToolStripStatusLabel5.Text, " : ")(1)
        Else
            kode_branch = ComboBox5.Text
        End If


        ' PENGECEKAN CUT OF DATE
        If Replace(TextBox3.Text, " ", "") = "" Then
            form_wait.CloseWaitScreen()
            MsgBox("Please, Fill of Year", vbInformation, "Information")
            Exit Sub
        End If

        ' checking_date returns one pipe-separated record. Field 0 tells whether a cut-off row was
        ' found, field 2 is the period start, field 3 the period end, and fields 4 to 8 the ends
        ' of weeks 1 to 5. Every later step indexes up to field 8, so the record needs at least
        ' nine fields. Fields 4 to 7 are also parsed with ParseExact as dd/MM/yyyy.
        tempdata_cut_of_date = checking_date()
        ' A first field of "0" means there is no cut-off record. The wait screen is closed before
        ' the message box so it does not stay over it.
        If Split(tempdata_cut_of_date, "|")(0) = "0" Then
            form_wait.CloseWaitScreen()
            MsgBox("Please check record of cut of date, data not found", vbInformation, "Information")
            Exit Sub
        End If
        ''ambil tanggal
        tanggal = ""
        tanggal = Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3)

        ' mengubah kedalam format mysql date
        If Split(tempdata_cut_of_date, "|")(2) = "" Then
            sd_week1 = "0000-00-00"
        Else
            sd_week1 = toSQLDate2(Split(tempdata_cut_of_date, "|")(2))
        End If
        ' ed_month, from field 3, closes every month sum and the outer date filter of every
        ' staging query, whatever week is chosen.
        If Split(tempdata_cut_of_date, "|")(3) = "" Then
            ed_month = "0000-00-00"
        Else
            ed_month = toSQLDate2(Split(tempdata_cut_of_date, "|")(3))
        End If
        ' Fields 4 to 8 give the last day of weeks 1 to 5. Week n covers the days after week n-1's
        ' end, up to and including its own end, and week 1 starts at sd_week1 itself.
        If Split(tempdata_cut_of_date, "|")(4) = "" Then
            ed_week1 = "0000-00-00"
        Else
            ed_week1 = toSQLDate2(Split(tempdata_cut_of_date, "|")(4))
        End If
        If Split(tempdata_cut_of_date, "|")(5) = "" Then
            ed_week2 = "0000-00-00"
        Else
            ed_week2 = toSQLDate2(Split(tempdata_cut_of_date, "|")(5))
        End If
        If Split(tempdata_cut_of_date, "|")(6) = "" Then
            ed_week3 = "0000-00-00"
        Else
            ed_week3 = toSQLDate2(Split(tempdata_cut_of_date, "|")(6))
        End If
        If Split(tempdata_cut_of_date, "|")(7) = "" Then
            ed_week4 = "0000-00-00"
        Else
            ed_week4 = toSQLDate2(Split(tempdata_cut_of_date, "|")(7))
        End If
        If Split(tempdata_cut_of_date, "|")(8) = "" Then
            ed_week5 = "0000-00-00"
        Else
            ed_week5 = toSQLDate2(Split(tempdata_cut_of_date, "|")(8))
        End If


        ' status_ppn_branc stays "0", which means amounts are taken gross with no tax split. It changes
        ' only when the branch row says otherwise.
        status_ppn_branc = "0"
        ' The tax lookup and the branch filters key on kode_branc, which is not declared in this
        ' method. The local kode_branch set above reaches only the print footer.
        If kode_branc <> "" Then
            ' Counting first means the reader below is opened only when a branch row exists. The
            ' "count" reply of execute_commandsql passes through Val, so a non-numeric reply
            ' counts as 0 and the flag stays "0".
            sql_cek_cabang = "select count(*) from master_cabang where kode_cabang = '" & MySqlHelper.EscapeString(kode_branc) & "'"
            ' The row is read only when master_cabang has the branch. Otherwise status_ppn_branc keeps
            ' "0".
            If Val(execute_commandsql(sql_cek_cabang, "count", "")) <> 0 Then

                ' conn is checked rather than opened outright, so this step does not depend on
                ' whether execute_commandsql left it open.
                If Not conn.State = ConnectionState.Open Then
                    conn.Open()
                End If

                ' Reads the whole branch row, though only the taxable column is used.
                sql = "select *from master_cabang where kode_cabang = '" & MySqlHelper.EscapeString(kode_branc) & "'"
                cmd = New MySqlCommand(sql, conn)
                dr = cmd.ExecuteReader

                ' If several rows share the branch code, the last one read sets the flag.
                While dr.Read
                    status_ppn_branc = dr.GetString("taxable")
                End While
                ' The reader is closed before anything else runs on conn, because MySqlConnection
                ' allows only one open reader at a time. The connection is then closed, so the
                ' grouping step starts with it shut.
                dr.Close()
                cmd.Dispose()
                conn.Close()
            End If
        End If


        ' Branch filters are prefix matches on the document number. For branch code "B1" they
        ' match "B1-0005" but not "B10-0005", because the hyphen is part of the pattern.
        ' where_clause_2 goes into the sales staging queries and where_clause_3 into the
        ' credit-note ones.
        If kode_branc <> "" Then
            where_clause_2 = " and a.nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc) & "-%'"
            where_clause_3 = " and a.nomor like '" & MySqlHelper.EscapeString(kode_branc) & "-%'"
        End If


        ' Cek combobox 1
        Select Case ComboBox1.Text
            ' sql_group is appended as the last part of every staging query's WHERE. It either
            ' begins with " group by", or with " and" plus a filter followed by the grouping.
            ' Anything added to those WHERE clauses must therefore come before it.
            Case "Product"
                ' Product rows are grouped by product only, so each staging insert gives one total
                ' per product.
                sql_group = " group by b.product_code"
            ' If ComboBox4 matches none of the listed levels, sql_group stays empty. The staging
            ' queries then have no GROUP BY, and each one collapses into a single summed row.
            Case "Salesperson"
                ' Cek combobox 4
                Select Case ComboBox4.Text
                    ' At every salesperson level, an empty TextBox1 keeps all codes and groups by
                    ' them. A filled TextBox1 adds an equality test on that level's column before
                    ' the same GROUP BY. With "S01" at level ASM, sql_group becomes " and
                    ' a.asm_code = 'S01' group by a.asm_code,b.product_code".
                    Case "ASM"
                        If TextBox1.Text = "" Then
                            sql_group = " group by a.asm_code,b.product_code"
                        Else
                            ' The grid filter uses the bare column name because the grid query has
                            ' no table alias. The staging filter on the next line uses the a.
                            ' alias of entry_actual_of_sales instead.
                            where_clause_salesp = " asm_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"
                            sql_group = " and a.asm_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.asm_code,b.product_code"
                        End If
                    ' TM, DB, TwoinOne, PD and Canvas group by two code levels plus product. TM is
                    ' paired with asm_code and the other four with tm_code, so each staging row
                    ' carries that parent code too.
                    Case "TM"
                        If TextBox1.Text = "" Then
                            sql_group = " group by a.asm_code,a.tm_code,b.product_code"
                        Else
                            where_clause_salesp = " tm_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"
                            sql_group = " and a.tm_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.asm_code,a.tm_code,b.product_code"
                        End If
                    Case "DB"
                        If TextBox1.Text = "" Then
                            sql_group = " group by a.tm_code,a.db_code,b.product_code"
                        Else
                            where_clause_salesp = " db_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"
                            sql_group = " and a.db_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.tm_code,a.db_code,b.product_code"
                        End If
                    Case "TwoinOne"
                        If TextBox1.Text = "" Then
                            sql_group = " group by a.tm_code,a.twoinone_code,b.product_code"
                        Else
                            where_clause_salesp = " twoinone_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"
                            sql_group = " and a.twoinone_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.tm_code,a.twoinone_code,b.product_code"
                        End If
                    Case "PD"
                        If TextBox1.Text = "" Then
                            sql_group = " group by a.tm_code,a.pd_code,b.product_code"
                        Else
                            where_clause_salesp = " pd_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"
                            sql_group = " and a.pd_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.tm_code,a.pd_code,b.product_code"
                        End If
                    Case "Canvas"
                        If TextBox1.Text = "" Then
                            sql_group = " group by a.tm_code,a.canvas_code,b.product_code"
                        Else
                            where_clause_salesp = " canvas_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"
                            sql_group = " and a.canvas_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.tm_code,a.canvas_code,b.product_code"
                        End If
                End Select
            Case "Area"
                ' Cek combobox 4
                Select Case ComboBox4.Text
                    ' Both area levels group by province and regency together. They differ only in
                    ' which column TextBox1 filters.
                    Case "Provinsi"
                        If TextBox1.Text = "" Then
                            sql_group = " group by a.kode_provinsi,a.kode_kabupaten,b.product_code"
                        Else
                            where_clause_salesp = " kode_provinsi = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"
                            sql_group = " and a.kode_provinsi = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.kode_provinsi,a.kode_kabupaten,b.product_code"
                        End If
                    Case "Kabupaten"
                        If TextBox1.Text = "" Then
                            sql_group = " group by a.kode_provinsi,a.kode_kabupaten,b.product_code"
                        Else
                            where_clause_salesp = " kode_kabupaten = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"
                            sql_group = " and a.kode_kabupaten = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.kode_provinsi,a.kode_kabupaten,b.product_code"
                        End If
                End Select
            ' Customer ignores ComboBox4 and groups by customer and product.
            Case "Customer"
                If TextBox1.Text = "" Then
                    sql_group = " group by a.customer_code,b.product_code"
                Else
                    where_clause_salesp = " customer_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "'"
                    sql_group = " and a.customer_code = '" & MySqlHelper.EscapeString(TextBox1.Text) & "' group by a.customer_code,b.product_code"
                End If
        End Select


        ' Closing and then opening gives the staging statements a freshly opened conn, whatever
        ' the branch lookup or execute_commandsql left behind.
        conn.Close()
        conn.Open()


        ''###############################-----BULAN 1-----###############################
        Select Case ComboBox3.Text

            ' Week 1 is the only week with an inclusive lower bound: it runs from sd_week1 through
            ' ed_week1, both days counted.
            Case "Week 1"
                ' Only the week 1 end is checked here. A blank period start or end arrives as the
                ' zero literal set earlier.
                If Split(tempdata_cut_of_date, "|")(4) = "" Then
                    form_wait.CloseWaitScreen()
                    MsgBox("end date of week 1 not configure yet", vbInformation, "Information")
                    conn.Close()
                    Exit Sub
                End If

                ' Adds the week's delivery-date range to the grid filter, after any code filter
                ' from the grouping step.
                If where_clause_salesp = "" Then
                    where_clause_salesp = " (deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(4)) & "') "

                Else
                    where_clause_salesp = where_clause_salesp & " and (deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(4)) & "') "

                End If
                'hapus tabel sales_analysis_product
                sql = "truncate sales_analysis_product_interval"
                ' Emptying the staging table before the inserts leaves it holding only this run's
                ' week. The reader returned by ExecuteReader is closed at once so the next command
                ' can use conn.
                cmd = New MySqlCommand(sql, conn)
                dr = cmd.ExecuteReader
                dr.Close()
                '*************************************************current for minggu 1***********************************************************

                If ToolStripComboBox1.Tag <> 4 Then
                    ' With status_ppn_branc "1", each item's total is treated as tax-inclusive and split
                    ' per line. Net is round(100 / (100 + taxable) * total), and tax is total
                    ' minus net. Example: taxable 10 and total 11000 give net 10000 and tax 1000.
                    ' Otherwise the total is counted as the amount and tax is 0.
                    If status_ppn_branc = "1" Then
                        ' This is a positional insert with no column list, so the outer select
                        ' must match sales_analysis_product_interval column for column: row type,
                        ' nine code columns, period label, week label, week number and ComboBox2
                        ' text. Then come product code and name, quantity, price, amount and tax
                        ' for the week, and the same four for the month. The inner select sums per
                        ' sql_group group, and the outer one adds the labels and derives the
                        ' prices.
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(4) & "','1','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_week1 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_week1 & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_week1 & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round(((100/(100 + b.taxable)) * b.total)))) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                    Else
                        ' In this gross branch the amount is the item total and both tax columns
                        ' are 0. In both branches the prices come from DIV, which is integer
                        ' division, so an amount of 10000 over a quantity of 3 gives 3333.
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(4) & "','1','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_week1 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_week1 & "') ,b.total ,0)) as amount_current_week, sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_week1 & "') , 0,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                    End If
                Else ' ===> Cancel 

                    ' With status tag 4 the queries match those above, but without the
                    ' status_actual_of_sales test, so rows of every status are summed.
                    If status_ppn_branc = "1" Then
                        ' The month tax is the summed totals minus the summed per-line nets, so
                        ' rounding happens line by line. Two lines of 1000 at taxable 10 each
                        ' round 909.09 down to 909, which gives a net of 1818 and a tax of 182.
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(4) & "','1','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_week1 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_week1 & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_week1 & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') " & sql_group & " ) as tbl2"
                    Else
                        ' The week sums are limited to week 1 by IF inside SUM, while the WHERE
                        ' keeps the whole period. One pass over the joined rows therefore yields
                        ' both the week and the month figures for each group.
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(4) & "','1','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_week1 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_week1 & "') ,b.total ,0)) as amount_current_week, sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_week1 & "') , 0,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') " & sql_group & " ) as tbl2"
                    End If
                End If

                ' The statement text is put into TextBox2 before it runs, so the form shows the
                ' exact SQL even if the insert then fails.
                TextBox2.Text = sql


                ' The insert's reader is closed and the command disposed before the credit-note
                ' insert reuses conn.
                cmd = New MySqlCommand(sql, conn)
                dr = cmd.ExecuteReader
                dr.Close()
                cmd.Dispose()

                ' Credit notes are stored as separate 'cn' rows with price and tax set to '0' and
                ' amounts taken gross, whatever status_ppn_branc is. They use the same sql_group, so
                ' entry_credit_notes must carry the same code columns as the sales table.
                If ToolStripComboBox1.Tag <> 4 Then
                    ' Credit-note rows come from entry_credit_notes joined to its items on nomor.
                    ' They are filtered by credit_note_date instead of deli_date, and by
                    ' where_clause_3 on a.nomor. They sit beside the 'current' rows under the same
                    ' group codes, so a product can appear twice in one group, once for each row
                    ' type.
                    sql = "insert into sales_analysis_product_interval select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(4) & "','1','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from (select a.asm_code, a.kode_provinsi, a.kode_kabupaten, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((credit_note_date >= '" & sd_week1 & "' AND a.credit_note_date <= '" & ed_week1 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.credit_note_date >= '" & sd_week1 & "' AND a.credit_note_date <= '" & ed_week1 & "') ,b.total ,0)) as amount_current_week, sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & where_clause_3 & " and (a.credit_note_date >= '" & sd_week1 & "' and a.credit_note_date <= '" & ed_month & "') and a.status = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                Else
                    ' With status tag 4 the credit-note status test is dropped, matching the
                    ' unfiltered sales query above.
                    sql = "insert into sales_analysis_product_interval select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(4) & "','1','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from (select a.asm_code, a.kode_provinsi, a.kode_kabupaten, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((credit_note_date >= '" & sd_week1 & "' AND a.credit_note_date <= '" & ed_week1 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.credit_note_date >= '" & sd_week1 & "' AND a.credit_note_date <= '" & ed_week1 & "') ,b.total ,0)) as amount_current_week, sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & where_clause_3 & " and (a.credit_note_date >= '" & sd_week1 & "' and a.credit_note_date <= '" & ed_month & "') " & sql_group & " ) as tbl2"
                End If

                ' TextBox4 holds the credit-note statement, as TextBox2 holds the sales one.
                TextBox4.Text = sql

                ' This second insert runs after the truncate and the sales insert of the same
                ' case, so the table ends up with both row types for the week.
                cmd = New MySqlCommand(sql, conn)
                dr = cmd.ExecuteReader
                dr.Close()
                cmd.Dispose()

                ' periode and header_1 go into the print tag below, which is split on "|".
                ' They and the ComboBox2 text must not contain a pipe.
                periode = "1 , " & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(4)
                ' header_1 pairs the ComboBox2 text with the full period. periode, set just above,
                ' carries the week number and that week's range, and for week 1 that range starts
                ' at the period start.
                header_1 = ComboBox2.Text & " , " & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3)

                ''###############################-----BULAN 2-----###############################

            Case "Week 2"
                ' Week 2 needs week 1's end, which becomes its exclusive lower bound, and its own
                ' end.
                If Split(tempdata_cut_of_date, "|")(4) = "" Or Split(tempdata_cut_of_date, "|")(5) = "" Then
                    form_wait.CloseWaitScreen()
                    MsgBox("end of week 1 or end date of week 2 not configure yet", vbInformation, "Information")
                    conn.Close()
                    Exit Sub
                End If

                ' The raw week 1 end is kept for parsing. It is still in dd/MM/yyyy, unlike the
                ' SQL form held in ed_week1.
                ed_week1_2 = Split(tempdata_cut_of_date, "|")(4)
                ' ParseExact with the invariant culture accepts only dd/MM/yyyy, so a field in any
                ' other form throws a FormatException here. Adding one day gives the label's first
                ' day: a week 1 ending on the 7th makes week 2's label start on the 8th.
                sd_week2_2 = DateTime.ParseExact(ed_week1_2, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo).AddDays(1)

                If where_clause_salesp = "" Then
                    ' The range is strictly after week 1's end and up to week 2's end, so a
                    ' delivery on the boundary day counts once, in week 1.
                    where_clause_salesp = " (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(4)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(5)) & "') "
                Else
                    where_clause_salesp = where_clause_salesp & " and (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(4)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(5)) & "') "
                End If
                'hapus tabel sales_analysis_product
                sql = "truncate sales_analysis_product_interval"
                cmd = New MySqlCommand(sql, conn)
                dr = cmd.ExecuteReader
                dr.Close()
                '*************************************************current for minggu 2***********************************************************

                If ToolStripComboBox1.Tag <> 4 Then
                    If status_ppn_branc = "1" Then
                        ' Same layout as week 1, with week number "2" and a label built from
                        ' sd_week2_2. The week sums take deli_date after ed_week1 and up to
                        ' ed_week2. The month sums still cover sd_week1 to ed_month, so the month
                        ' columns are the same whichever week is chosen.
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & sd_week2_2 & " - " & Split(tempdata_cut_of_date, "|")(5) & "','2','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date > '" & ed_week1 & "' AND a.deli_date <= '" & ed_week2 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date > '" & ed_week1 & "' AND a.deli_date <= '" & ed_week2 & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, sum(if((a.deli_date > '" & ed_week1 & "' AND a.deli_date <= '" & ed_week2 & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                    Else
                        ' The label column concatenates a Date. Visual Basic turns a Date with no
                        ' time part into the current culture's short date, so this part of the
                        ' label follows the machine's culture rather than the dd/MM/yyyy of the
                        ' field beside it.
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & sd_week2_2 & " - " & Split(tempdata_cut_of_date, "|")(5) & "','2','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date > '" & ed_week1 & "' AND a.deli_date <= '" & ed_week2 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date > '" & ed_week1 & "' AND a.deli_date <= '" & ed_week2 & "') ,b.total ,0)) as amount_current_week, sum(if((a.deli_date > '" & ed_week1 & "' AND a.deli_date <= '" & ed_week2 & "') ,0 ,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                    End If
                Else

                    If status_ppn_branc = "1" Then
                        ' Unfiltered by status, as in the week 1 branch for tag 4.
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & sd_week2_2 & " - " & Split(tempdata_cut_of_date, "|")(5) & "','2','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date > '" & ed_week1 & "' AND a.deli_date <= '" & ed_week2 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date > '" & ed_week1 & "' AND a.deli_date <= '" & ed_week2 & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, sum(if((a.deli_date > '" & ed_week1 & "' AND a.deli_date <= '" & ed_week2 & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') " & sql_group & " ) as tbl2"
                    Else
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & sd_week2_2 & " - " & Split(tempdata_cut_of_date, "|")(5) & "','2','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date > '" & ed_week1 & "' AND a.deli_date <= '" & ed_week2 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date > '" & ed_week1 & "' AND a.deli_date <= '" & ed_week2 & "') ,b.total ,0)) as amount_current_week, sum(if((a.deli_date > '" & ed_week1 & "' AND a.deli_date <= '" & ed_week2 & "') ,0 ,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') " & sql_group & " ) as tbl2"
                    End If

                End If

                ' Runs the week 2 sales insert; the reader is closed and the command disposed
                ' before the credit-note statement.
                cmd = New MySqlCommand(sql, conn)
                dr = cmd.ExecuteReader
                dr.Close()
                cmd.Dispose()

                If ToolStripComboBox1.Tag <> 4 Then
                    ' Credit notes for week 2 use the same exclusive lower bound on
                    ' credit_note_date that the sales rows use on deli_date.
                    sql = "insert into sales_analysis_product_interval select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & sd_week2_2 & " - " & Split(tempdata_cut_of_date, "|")(5) & "','2','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.credit_note_date > '" & ed_week1 & "' AND a.credit_note_date <= '" & ed_week2 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.credit_note_date > '" & ed_week1 & "' AND a.credit_note_date <= '" & ed_week2 & "') ,b.total ,0)) as amount_current_week, sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & where_clause_3 & " and (a.credit_note_date >= '" & sd_week1 & "' and a.credit_note_date <= '" & ed_month & "') and a.status = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                Else
                    sql = "insert into sales_analysis_product_interval select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & sd_week2_2 & " - " & Split(tempdata_cut_of_date, "|")(5) & "','2','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.credit_note_date > '" & ed_week1 & "' AND a.credit_note_date <= '" & ed_week2 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.credit_note_date > '" & ed_week1 & "' AND a.credit_note_date <= '" & ed_week2 & "') ,b.total ,0)) as amount_current_week, sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & where_clause_3 & " and (a.credit_note_date >= '" & sd_week1 & "' and a.credit_note_date <= '" & ed_month & "') " & sql_group & " ) as tbl2"
                End If
                cmd = New MySqlCommand(sql, conn)
                dr = cmd.ExecuteReader
                dr.Close()
                cmd.Dispose()

                ' periode starts with the week number and a comma, and its first date is
                ' sd_week2_2 turned to text in the culture's short date form.
                periode = "2 , " & sd_week2_2 & " - " & Split(tempdata_cut_of_date, "|")(5)

                header_1 = ComboBox2.Text & " , " & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3)

                ''###############################-----BULAN 3-----###############################

            Case "Week 3"

                ' Week 3 depends on week 2's end as its exclusive lower bound and on its own end.
                If Split(tempdata_cut_of_date, "|")(5) = "" Or Split(tempdata_cut_of_date, "|")(6) = "" Then
                    form_wait.CloseWaitScreen()
                    MsgBox("end date of week 2 or end date of week 3 not configure yet", vbInformation, "Information")
                    conn.Close()
                    Exit Sub
                End If

                ed_week2_2 = Split(tempdata_cut_of_date, "|")(5)
                ' Same dd/MM/yyyy parse as in week 2. The result labels week 3 as starting the day
                ' after week 2 ends.
                sd_week3_2 = DateTime.ParseExact(ed_week2_2, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo).AddDays(1)

                If where_clause_salesp = "" Then
                    ' Appended after any code filter, giving the grid the days after ed_week2
                    ' through ed_week3.
                    where_clause_salesp = " (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(5)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(6)) & "') "
                Else
                    where_clause_salesp = where_clause_salesp & " and (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(5)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(6)) & "') "
                End If
                'hapus tabel sales_analysis_product
                sql = "truncate sales_analysis_product_interval"
                cmd = New MySqlCommand(sql, conn)
                dr = cmd.ExecuteReader
                dr.Close()
                '*************************************************current for minggu 3***********************************************************
                If ToolStripComboBox1.Tag <> 4 Then
                    If status_ppn_branc = "1" Then
                        ' The week sums run from just after ed_week2 through ed_week3, with "3" as
                        ' the week number. The rest of the statement matches the week 1 and week 2
                        ' forms.
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & sd_week3_2 & " - " & Split(tempdata_cut_of_date, "|")(6) & "','3','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date > '" & ed_week2 & "' AND a.deli_date <= '" & ed_week3 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date > '" & ed_week2 & "' AND a.deli_date <= '" & ed_week3 & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, sum(if((a.deli_date > '" & ed_week2 & "' AND a.deli_date <= '" & ed_week3 & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                    Else
                        ' Gross amounts with zero tax, used when the branch flag is not "1".
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & sd_week3_2 & " - " & Split(tempdata_cut_of_date, "|")(6) & "','3','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date > '" & ed_week2 & "' AND a.deli_date <= '" & ed_week3 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date > '" & ed_week2 & "' AND a.deli_date <= '" & ed_week3 & "') ,b.total ,0)) as amount_current_week, sum(if((a.deli_date > '" & ed_week2 & "' AND a.deli_date <= '" & ed_week3 & "') , 0,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                    End If
                Else

                    If status_ppn_branc = "1" Then
                        ' Same split-tax statement without the status test, for tag 4.
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & sd_week3_2 & " - " & Split(tempdata_cut_of_date, "|")(6) & "','3','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date > '" & ed_week2 & "' AND a.deli_date <= '" & ed_week3 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date > '" & ed_week2 & "' AND a.deli_date <= '" & ed_week3 & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, sum(if((a.deli_date > '" & ed_week2 & "' AND a.deli_date <= '" & ed_week3 & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') " & sql_group & " ) as tbl2"
                    Else
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & sd_week3_2 & " - " & Split(tempdata_cut_of_date, "|")(6) & "','3','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date > '" & ed_week2 & "' AND a.deli_date <= '" & ed_week3 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date > '" & ed_week2 & "' AND a.deli_date <= '" & ed_week3 & "') ,b.total ,0)) as amount_current_week, sum(if((a.deli_date > '" & ed_week2 & "' AND a.deli_date <= '" & ed_week3 & "') , 0,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') " & sql_group & " ) as tbl2"
                    End If
                End If

                ' TextBox2 again shows the sales statement before it runs.
                TextBox2.Text = sql
                cmd = New MySqlCommand(sql, conn)
                dr = cmd.ExecuteReader
                dr.Close()
                cmd.Dispose()


                If ToolStripComboBox1.Tag <> 4 Then
                    ' Credit notes for week 3, bounded by ed_week2 (exclusive) and ed_week3
                    ' (inclusive), with the status test.
                    sql = "insert into sales_analysis_product_interval select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & sd_week3_2 & " - " & Split(tempdata_cut_of_date, "|")(6) & "','3','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.credit_note_date > '" & ed_week2 & "' AND a.credit_note_date <= '" & ed_week3 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.credit_note_date > '" & ed_week2 & "' AND a.credit_note_date <= '" & ed_week3 & "') ,b.total ,0)) as amount_current_week, sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & where_clause_3 & " and (a.credit_note_date >= '" & sd_week1 & "' and a.credit_note_date <= '" & ed_month & "') and a.status = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                Else
                    sql = "insert into sales_analysis_product_interval select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & sd_week3_2 & " - " & Split(tempdata_cut_of_date, "|")(6) & "','3','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.credit_note_date > '" & ed_week2 & "' AND a.credit_note_date <= '" & ed_week3 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.credit_note_date > '" & ed_week2 & "' AND a.credit_note_date <= '" & ed_week3 & "') ,b.total ,0)) as amount_current_week, sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & where_clause_3 & " and (a.credit_note_date >= '" & sd_week1 & "' and a.credit_note_date <= '" & ed_month & "') " & sql_group & " ) as tbl2"
                End If

                cmd = New MySqlCommand(sql, conn)
                dr = cmd.ExecuteReader
                dr.Close()
                cmd.Dispose()

                ' periode carries "3" and week 3's label range.
                periode = "3 , " & sd_week3_2 & " - " & Split(tempdata_cut_of_date, "|")(6)

                header_1 = ComboBox2.Text & " , " & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3)

                ''###############################-----BULAN 4-----###############################

            Case "Week 4"

                ' Week 4 needs week 3's end as its lower bound and its own end.
                If Split(tempdata_cut_of_date, "|")(6) = "" Or Split(tempdata_cut_of_date, "|")(7) = "" Then
                    form_wait.CloseWaitScreen()
                    MsgBox("end date of week 3 or end date of week 4 not configure yet", vbInformation, "Information")
                    conn.Close()
                    Exit Sub
                End If

                ed_week3_2 = Split(tempdata_cut_of_date, "|")(6)
                ' The dd/MM/yyyy parse again. The day after week 3 ends becomes the first day of
                ' week 4's label.
                sd_week4_2 = DateTime.ParseExact(ed_week3_2, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo).AddDays(1)


                If where_clause_salesp = "" Then
                    ' The grid range for week 4 covers deliveries after ed_week3 through ed_week4.
                    where_clause_salesp = " (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(6)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(7)) & "') "
                Else
                    where_clause_salesp = where_clause_salesp & " and (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(6)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(7)) & "') "
                End If
                'hapus tabel sales_analysis_product
                sql = "truncate sales_analysis_product_interval"
                cmd = New MySqlCommand(sql, conn)
                dr = cmd.ExecuteReader
                dr.Close()
                '*************************************************current for minggu 4***********************************************************
                If ToolStripComboBox1.Tag <> 4 Then
                    If status_ppn_branc = "1" Then
                        ' Week 4 sums cover deli_date after ed_week3 through ed_week4, with week
                        ' number "4". The month columns keep the full period.
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & sd_week4_2 & " - " & Split(tempdata_cut_of_date, "|")(7) & "','4','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date > '" & ed_week3 & "' AND a.deli_date <= '" & ed_week4 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date > '" & ed_week3 & "' AND a.deli_date <= '" & ed_week4 & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, sum(if((a.deli_date > '" & ed_week3 & "' AND a.deli_date <= '" & ed_week4 & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                    Else
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & sd_week4_2 & " - " & Split(tempdata_cut_of_date, "|")(7) & "','4','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date > '" & ed_week3 & "' AND a.deli_date <= '" & ed_week4 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date > '" & ed_week3 & "' AND a.deli_date <= '" & ed_week4 & "') ,b.total ,0)) as amount_current_week, sum(if((a.deli_date > '" & ed_week3 & "' AND a.deli_date <= '" & ed_week4 & "') ,0 ,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                    End If
                Else

                    If status_ppn_branc = "1" Then
                        ' The split-tax form without the status test, for tag 4.
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & sd_week4_2 & " - " & Split(tempdata_cut_of_date, "|")(7) & "','4','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date > '" & ed_week3 & "' AND a.deli_date <= '" & ed_week4 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date > '" & ed_week3 & "' AND a.deli_date <= '" & ed_week4 & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, sum(if((a.deli_date > '" & ed_week3 & "' AND a.deli_date <= '" & ed_week4 & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') " & sql_group & " ) as tbl2"
                    Else
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & sd_week4_2 & " - " & Split(tempdata_cut_of_date, "|")(7) & "','4','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date > '" & ed_week3 & "' AND a.deli_date <= '" & ed_week4 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date > '" & ed_week3 & "' AND a.deli_date <= '" & ed_week4 & "') ,b.total ,0)) as amount_current_week, sum(if((a.deli_date > '" & ed_week3 & "' AND a.deli_date <= '" & ed_week4 & "') ,0 ,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') " & sql_group & " ) as tbl2"
                    End If
                End If

                ' Shows the week 4 sales statement in TextBox2 before running it.
                TextBox2.Text = sql
                cmd = New MySqlCommand(sql, conn)
                dr = cmd.ExecuteReader
                dr.Close()
                cmd.Dispose()

                If ToolStripComboBox1.Tag <> 4 Then
                    ' Credit notes for week 4, bounded by ed_week3 and ed_week4, with the status
                    ' test.
                    sql = "insert into sales_analysis_product_interval select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & sd_week4_2 & " - " & Split(tempdata_cut_of_date, "|")(7) & "','4','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.credit_note_date > '" & ed_week3 & "' AND a.credit_note_date <= '" & ed_week4 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.credit_note_date > '" & ed_week3 & "' AND a.credit_note_date <= '" & ed_week4 & "') ,b.total ,0)) as amount_current_week, sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & where_clause_3 & " and (a.credit_note_date >= '" & sd_week1 & "' and a.credit_note_date <= '" & ed_month & "') and a.status = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                Else
                    sql = "insert into sales_analysis_product_interval select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & sd_week4_2 & " - " & Split(tempdata_cut_of_date, "|")(7) & "','4','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.credit_note_date > '" & ed_week3 & "' AND a.credit_note_date <= '" & ed_week4 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.credit_note_date > '" & ed_week3 & "' AND a.credit_note_date <= '" & ed_week4 & "') ,b.total ,0)) as amount_current_week, sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & where_clause_3 & " and (a.credit_note_date >= '" & sd_week1 & "' and a.credit_note_date <= '" & ed_month & "') " & sql_group & " ) as tbl2"
                End If
                cmd = New MySqlCommand(sql, conn)
                dr = cmd.ExecuteReader
                dr.Close()
                cmd.Dispose()

                ' periode carries "4" and week 4's label range.
                periode = "4 , " & sd_week4_2 & " - " & Split(tempdata_cut_of_date, "|")(7)

                header_1 = ComboBox2.Text & " , " & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3)

                ''###############################-----BULAN 5-----###############################

            Case "Week 5"
                ' Week 5 needs week 4's end and week 5's end, fields 7 and 8.
                If Split(tempdata_cut_of_date, "|")(7) = "" Or Split(tempdata_cut_of_date, "|")(8) = "" Then
                    form_wait.CloseWaitScreen()
                    MsgBox("end date of week 4 or end date of week 5 not configure yet", vbInformation, "Information")
                    conn.Close()
                    Exit Sub
                End If

                ed_week4_2 = Split(tempdata_cut_of_date, "|")(7)
                ' edweek5_2 holds the day after week 4's end and starts week 5's label, as the sd_
                ' values do for the other weeks.
                edweek5_2 = DateTime.ParseExact(ed_week4_2, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo).AddDays(1)


                If where_clause_salesp = "" Then
                    ' The grid range for week 5 covers deliveries after ed_week4 through ed_week5.
                    where_clause_salesp = " (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(7)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(8)) & "') "
                Else
                    where_clause_salesp = where_clause_salesp & " and (deli_date > '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(7)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(8)) & "') "
                End If
                'hapus tabel sales_analysis_product
                sql = "truncate sales_analysis_product_interval"
                cmd = New MySqlCommand(sql, conn)
                dr = cmd.ExecuteReader
                dr.Close()
                '*************************************************current for minggu 5***********************************************************
                If ToolStripComboBox1.Tag <> 4 Then
                    If status_ppn_branc = "1" Then
                        ' Week 5 sums run after ed_week4 through ed_week5. Sales dated after
                        ' ed_week5 but not after ed_month land only in the month columns.
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & edweek5_2 & " - " & Split(tempdata_cut_of_date, "|")(8) & "','5','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date > '" & ed_week4 & "' AND a.deli_date <= '" & ed_week5 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date > '" & ed_week4 & "' AND a.deli_date <= '" & ed_week5 & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, sum(if((a.deli_date > '" & ed_week4 & "' AND a.deli_date <= '" & ed_week5 & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                    Else
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & edweek5_2 & " - " & Split(tempdata_cut_of_date, "|")(8) & "','5','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date > '" & ed_week4 & "' AND a.deli_date <= '" & ed_week5 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date > '" & ed_week4 & "' AND a.deli_date <= '" & ed_week5 & "') ,b.total ,0)) as amount_current_week, sum(if((a.deli_date > '" & ed_week4 & "' AND a.deli_date <= '" & ed_week5 & "') , 0,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                    End If
                Else

                    If status_ppn_branc = "1" Then
                        ' The split-tax form without the status test, for tag 4.
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & edweek5_2 & " - " & Split(tempdata_cut_of_date, "|")(8) & "','5','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date > '" & ed_week4 & "' AND a.deli_date <= '" & ed_week5 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date > '" & ed_week4 & "' AND a.deli_date <= '" & ed_week5 & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, sum(if((a.deli_date > '" & ed_week4 & "' AND a.deli_date <= '" & ed_week5 & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') " & sql_group & " ) as tbl2"
                    Else
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & edweek5_2 & " - " & Split(tempdata_cut_of_date, "|")(8) & "','5','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date > '" & ed_week4 & "' AND a.deli_date <= '" & ed_week5 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date > '" & ed_week4 & "' AND a.deli_date <= '" & ed_week5 & "') ,b.total ,0)) as amount_current_week, sum(if((a.deli_date > '" & ed_week4 & "' AND a.deli_date <= '" & ed_week5 & "') , 0,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') " & sql_group & " ) as tbl2"
                    End If
                End If

                cmd = New MySqlCommand(sql, conn)
                dr = cmd.ExecuteReader
                dr.Close()
                cmd.Dispose()

                If ToolStripComboBox1.Tag <> 4 Then
                    ' Credit notes for week 5, bounded by ed_week4 and ed_week5, with the status
                    ' test.
                    sql = "insert into sales_analysis_product_interval select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & edweek5_2 & " - " & Split(tempdata_cut_of_date, "|")(8) & "','5','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.credit_note_date > '" & ed_week4 & "' AND a.credit_note_date <= '" & ed_week5 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.credit_note_date > '" & ed_week4 & "' AND a.credit_note_date <= '" & ed_week5 & "') ,b.total ,0)) as amount_current_week, sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & where_clause_3 & " and (a.credit_note_date >= '" & sd_week1 & "' and a.credit_note_date <= '" & ed_month & "') and a.status = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                Else
                    sql = "insert into sales_analysis_product_interval select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & edweek5_2 & " - " & Split(tempdata_cut_of_date, "|")(8) & "','5','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.credit_note_date > '" & ed_week4 & "' AND a.credit_note_date <= '" & ed_week5 & "') ,b.quantity,0)) as qty_current_week, sum(if((a.credit_note_date > '" & ed_week4 & "' AND a.credit_note_date <= '" & ed_week5 & "') ,b.total ,0)) as amount_current_week, sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & where_clause_3 & " and (a.credit_note_date >= '" & sd_week1 & "' and a.credit_note_date <= '" & ed_month & "') " & sql_group & " ) as tbl2"
                End If

                cmd = New MySqlCommand(sql, conn)
                dr = cmd.ExecuteReader
                dr.Close()
                cmd.Dispose()

                ' periode carries "5" and week 5's label range.
                periode = "5 , " & edweek5_2 & " - " & Split(tempdata_cut_of_date, "|")(8)

                header_1 = ComboBox2.Text & " , " & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3)

            ' "All" treats the whole period as a single week and labels it "All" in the
            ' week-number column.
            Case "All"
                ' Needs the period start and end, fields 2 and 3.
                If Split(tempdata_cut_of_date, "|")(2) = "" Or Split(tempdata_cut_of_date, "|")(3) = "" Then
                    MsgBox("start date or end date not configure yet", vbInformation, "Information")
                    conn.Close()
                    Exit Sub
                End If

                ' The grid shows the whole period, its start and end days included.
                If where_clause_salesp = "" Then
                    where_clause_salesp = " (deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(3)) & "') "

                Else
                    where_clause_salesp = where_clause_salesp & " and (deli_date >= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(tempdata_cut_of_date, "|")(3)) & "') "

                End If
                'hapus tabel sales_analysis_product
                sql = "truncate sales_analysis_product_interval"
                cmd = New MySqlCommand(sql, conn)
                dr = cmd.ExecuteReader
                dr.Close()
                If ToolStripComboBox1.Tag <> 4 Then
                    If status_ppn_branc = "1" Then
                        ' Both the IF condition and the WHERE span sd_week1 to ed_month, so the
                        ' week columns repeat the month columns in every row.
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','All','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_month & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_month & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_month & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                    Else
                        ' Gross form for the whole period, with zero tax.
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','All','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_month & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_month & "') ,b.total ,0)) as amount_current_week, sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_month & "') , 0 ,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                    End If
                Else

                    If status_ppn_branc = "1" Then
                        ' Split-tax form for the whole period without the status test.
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','All','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_month & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_month & "') ,round((100/(100 + b.taxable)) * b.total) ,0)) as amount_current_week, sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_month & "') ,b.total - round((100/(100 + b.taxable)) * b.total),0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(round((100/(100 + b.taxable)) * b.total)) as amount_current_month, sum(b.total) - (sum(round((100/(100 + b.taxable)) * b.total))) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') " & sql_group & " ) as tbl2"
                    Else
                        sql = "insert into sales_analysis_product_interval select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','All','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from (select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_month & "') ,b.quantity,0)) as qty_current_week, sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_month & "') ,b.total ,0)) as amount_current_week, sum(if((a.deli_date >= '" & sd_week1 & "' AND a.deli_date <= '" & ed_month & "') , 0 ,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, (0) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order  " & where_clause_2 & " and (a.deli_date >= '" & sd_week1 & "' and a.deli_date <= '" & ed_month & "') " & sql_group & " ) as tbl2"
                    End If
                End If

                ' Shows the whole-period sales statement in TextBox2.
                TextBox2.Text = sql

                cmd = New MySqlCommand(sql, conn)
                dr = cmd.ExecuteReader
                dr.Close()
                cmd.Dispose()

                If ToolStripComboBox1.Tag <> 4 Then
                    ' Credit-note rows over the whole period, with inclusive bounds at both ends
                    ' and the status test.
                    sql = "insert into sales_analysis_product_interval select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','All','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.credit_note_date  >= '" & sd_week1 & "' AND  a.credit_note_date  <= '" & ed_month & "') ,b.quantity,0)) as qty_current_week, sum(if((a.credit_note_date >= '" & sd_week1 & "' AND  a.credit_note_date <= '" & ed_month & "') ,b.total ,0)) as amount_current_week, sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & where_clause_3 & " and (a.credit_note_date >= '" & sd_week1 & "' and a.credit_note_date <= '" & ed_month & "') and a.status = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                Else
                    sql = "insert into sales_analysis_product_interval select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code,'" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','" & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3) & "','All','" & MySqlHelper.EscapeString(ComboBox2.Text) & "', product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from (select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((a.credit_note_date  >= '" & sd_week1 & "' AND  a.credit_note_date  <= '" & ed_month & "') ,b.quantity,0)) as qty_current_week, sum(if((a.credit_note_date >= '" & sd_week1 & "' AND  a.credit_note_date <= '" & ed_month & "') ,b.total ,0)) as amount_current_week, sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor  " & where_clause_3 & " and (a.credit_note_date >= '" & sd_week1 & "' and a.credit_note_date <= '" & ed_month & "') " & sql_group & " ) as tbl2"
                End If

                ' Shows the whole-period credit-note statement in TextBox4.
                TextBox4.Text = sql

                cmd = New MySqlCommand(sql, conn)
                dr = cmd.ExecuteReader
                dr.Close()
                cmd.Dispose()

                ' periode begins with "All" instead of a week number.
                periode = "All , " & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3)

                header_1 = ComboBox2.Text & " , " & Split(tempdata_cut_of_date, "|")(2) & " - " & Split(tempdata_cut_of_date, "|")(3)

        End Select
        ' Staging is finished here, and conn is closed before the grid load, which goes through
        ' execute_commandsql.
        conn.Close()


        ' When the status tag is not 4, the grid keeps only rows of that status, as the staging
        ' queries do. With tag 4 every status is shown.
        If ToolStripComboBox1.Tag <> 4 Then
            If where_clause_salesp = "" Then
                where_clause_salesp = where_clause_salesp & " status_actual_of_sales = '" & ToolStripComboBox1.Tag & "'"

            Else
                where_clause_salesp = where_clause_salesp & " and status_actual_of_sales = '" & ToolStripComboBox1.Tag & "'"

            End If
        End If

        ' The grid's branch filter matches the same "code-" prefix on nomor_sales_order that
        ' where_clause_2 applies in staging.
        If kode_branc <> "" Then
            If where_clause_salesp = "" Then
                where_clause_salesp = where_clause_salesp & " nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc) & "-%'"
            Else
                where_clause_salesp = where_clause_salesp & " and nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc) & "-%'"
            End If
        End If

        ' Called after the filter text is complete and before the first page is fetched.
        DataGrid_datafield()

        ' WHERE is added only when some filter exists, and with none the grid query reads the
        ' whole table. If ComboBox3 matched no case and TextBox1 was blank, only the status and
        ' branch pieces can be present.
        If where_clause_salesp <> "" Then
            where_clause_salesp = " where " & where_clause_salesp
        End If
        ''query utama 
        commandsql_umum = "select * from entry_actual_of_sales " & where_clause_salesp & " order by no_order,deli_date asc "
        ' commandsql_umum keeps the unpaged query in a variable outside this method. The first
        ' page is fetched by appending "limit limit_awal,interval", which is MySQL's
        ' offset-and-count form, so with limit_awal 0 and interval 50 it returns rows 1 to 50.
        If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") = "done" Then
        End If

        ' The count query uses the same WHERE, so the navigation figures match the rows the grid
        ' pages through.
        commandsql_umumqount = "select count(*) from entry_actual_of_sales " & where_clause_salesp & " order by no_order,deli_date asc "
        execute_commandsql(commandsql_umumqount, "navigasi", "")

        ' The wait screen is closed and released before the modal dialog so it does not stay over
        ' it.
        form_wait.CloseWaitScreen()
        form_wait = Nothing

        flag_cetak = "1"

        ' A new pilihan_cetak is built each time, and both radio labels are set before ShowDialog.
        jenis_cetak = New pilihan_cetak
        jenis_cetak.RadioButton1.Text = "Not Show Detail"
        jenis_cetak.RadioButton2.Text = "Show Detail"
        jenis_cetak.ShowDialog()

        ' An empty value means nothing was chosen and no report opens, while the staging table
        ' still holds this run's rows.
        If jenis_cetak.value <> "" Then

            ' The report family follows ComboBox1, and for Salesperson also ComboBox4. Area uses
            ' one pair of reports for both of its levels.
            Select Case ComboBox1.Text
                Case "Product"

                    If jenis_cetak.value = "1" Then
                        ' The tag has seven pipe fields: title, .rpt path under App_Path, an empty
                        ' field, "6", periode, header_1, and the status strip tag followed by
                        ' kode_branch. A value of "1" picks the _set report and "2" the _item
                        ' report.
                        form_cetak.Tag = "Print Of Sales Analysis by Product|" & App_Path() & "report_sales_analysis_product_set.rpt|" & "|6|" & periode & "|" & header_1 & "|" & Menu_Utama.StatusStrip.Tag & " " & kode_branch
                    ElseIf jenis_cetak.value = "2" Then
                        form_cetak.Tag = "Print Of Sales Analysis by Product|" & App_Path() & "report_sales_analysis_product_item.rpt|" & "|6|" & periode & "|" & header_1 & "|" & Menu_Utama.StatusStrip.Tag & " " & kode_branch
                    End If
                    ' form_cetak is shown whenever value is not empty, so a value other than "1"
                    ' or "2" shows it with the Tag it already had.
                    form_cetak.ShowDialog()
                Case "Salesperson"
                    ' A ComboBox4 level outside the six listed opens no report.
                    Select Case ComboBox4.Text
                        Case "ASM"

                            If jenis_cetak.value = "1" Then
                                ' ASM summary report; the tag layout is the same as for Product.
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson|" & App_Path() & "report_sales_analysis_salesperson_set_asm.rpt|" & "|6|" & periode & "|" & header_1 & "|" & Menu_Utama.StatusStrip.Tag & " " & kode_branch
                            ElseIf jenis_cetak.value = "2" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson|" & App_Path() & "report_sales_analysis_salesperson_item_asm.rpt|" & "|6|" & periode & "|" & header_1 & "|" & Menu_Utama.StatusStrip.Tag & " " & kode_branch
                            End If
                            form_cetak.ShowDialog()

                        Case "TM"
                            If jenis_cetak.value = "1" Then
                                ' TM summary report.
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson|" & App_Path() & "report_sales_analysis_salesperson_set_tm.rpt|" & "|6|" & periode & "|" & header_1 & "|" & Menu_Utama.StatusStrip.Tag & " " & kode_branch
                            ElseIf jenis_cetak.value = "2" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson|" & App_Path() & "report_sales_analysis_salesperson_item_tm.rpt|" & "|6|" & periode & "|" & header_1 & "|" & Menu_Utama.StatusStrip.Tag & " " & kode_branch
                            End If
                            form_cetak.ShowDialog()
                        Case "DB"
                            If jenis_cetak.value = "1" Then
                                ' DB summary report.
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson|" & App_Path() & "report_sales_analysis_salesperson_set_db.rpt|" & "|6|" & periode & "|" & header_1 & "|" & Menu_Utama.StatusStrip.Tag & " " & kode_branch
                            ElseIf jenis_cetak.value = "2" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson|" & App_Path() & "report_sales_analysis_salesperson_item_db.rpt|" & "|6|" & periode & "|" & header_1 & "|" & Menu_Utama.StatusStrip.Tag & " " & kode_branch
                            End If
                            form_cetak.ShowDialog()
                        Case "TwoinOne"

                            If jenis_cetak.value = "1" Then
                                ' TwoinOne summary report.
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson|" & App_Path() & "report_sales_analysis_salesperson_set_twoinone.rpt|" & "|6|" & periode & "|" & header_1 & "|" & Menu_Utama.StatusStrip.Tag & " " & kode_branch
                            ElseIf jenis_cetak.value = "2" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson|" & App_Path() & "report_sales_analysis_salesperson_item_twoinone.rpt|" & "|6|" & periode & "|" & header_1 & "|" & Menu_Utama.StatusStrip.Tag & " " & kode_branch
                            End If
                            form_cetak.ShowDialog()
                        Case "PD"
                            If jenis_cetak.value = "1" Then
                                ' PD summary report.
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson|" & App_Path() & "report_sales_analysis_salesperson_set_pd.rpt|" & "|6|" & periode & "|" & header_1 & "|" & Menu_Utama.StatusStrip.Tag & " " & kode_branch
                            ElseIf jenis_cetak.value = "2" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson|" & App_Path() & "report_sales_analysis_salesperson_item_pd.rpt|" & "|6|" & periode & "|" & header_1 & "|" & Menu_Utama.StatusStrip.Tag & " " & kode_branch
                            End If
                            form_cetak.ShowDialog()
                        Case "Canvas"
                            If jenis_cetak.value = "1" Then
                                ' Canvas summary report.
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson|" & App_Path() & "report_sales_analysis_salesperson_set_canvas.rpt|" & "|6|" & periode & "|" & header_1 & "|" & Menu_Utama.StatusStrip.Tag & " " & kode_branch
                            ElseIf jenis_cetak.value = "2" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson|" & App_Path() & "report_sales_analysis_salesperson_item_canvas.rpt|" & "|6|" & periode & "|" & header_1 & "|" & Menu_Utama.StatusStrip.Tag & " " & kode_branch
                            End If
                            form_cetak.ShowDialog()
                    End Select
                ' Area reports, whether Provinsi or Kabupaten was chosen in ComboBox4.
                Case "Area"
                    If jenis_cetak.value = "1" Then
                        form_cetak.Tag = "Print Of Sales Analysis by Area|" & App_Path() & "report_sales_analysis_area_set.rpt|" & "|6|" & periode & "|" & header_1 & "|" & Menu_Utama.StatusStrip.Tag & " " & kode_branch
                    ElseIf jenis_cetak.value = "2" Then
                        form_cetak.Tag = "Print Of Sales Analysis by Area|" & App_Path() & "report_sales_analysis_area_item.rpt|" & "|6|" & periode & "|" & header_1 & "|" & Menu_Utama.StatusStrip.Tag & " " & kode_branch
                    End If
                    form_cetak.ShowDialog()
                Case "Customer"
                    ' Customer reports; the _set and _item layouts follow the same value rule as
                    ' the others.
                    If jenis_cetak.value = "1" Then
                        form_cetak.Tag = "Print Of Sales Analysis by Customer|" & App_Path() & "report_sales_analysis_customer_set.rpt|" & "|6|" & periode & "|" & header_1 & "|" & Menu_Utama.StatusStrip.Tag & " " & kode_branch
                    ElseIf jenis_cetak.value = "2" Then
                        form_cetak.Tag = "Print Of Sales Analysis by Customer|" & App_Path() & "report_sales_analysis_customer_item.rpt|" & "|6|" & periode & "|" & header_1 & "|" & Menu_Utama.StatusStrip.Tag & " " & kode_branch
                    End If
                    ' Opens the print dialog for the customer report once the tag is set.
                    form_cetak.ShowDialog()
            End Select
        End If ' jenise_cetak 

    End Sub
End Class
