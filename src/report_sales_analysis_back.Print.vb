' Builds a sales analysis for a chosen period, week and grouping, then opens it for printing. The
' click handler reads a cut-off date record from checking_date and turns the user's grouping
' choice into two SQL fragments. It empties the staging table sales_analysis_product_interval and
' refills it with two inserts, one from delivered sales and one from credit notes, each aggregated
' per product within the chosen group. It then reloads the on-screen grid from
' entry_actual_of_sales with a paged query plus a row count through execute_commandsql. Last, it
' asks through pilihan_cetak whether to show detail and passes a pipe-separated description of the
' report to form_cetak through its Tag before showing it.
Imports MySql.Data.MySqlClient

Partial Public Class report_sales_analysis_back
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole job in one pass: validate the inputs, build the filters, refill the staging
    ''' table for the selected week, reload the grid, then choose a report and open it. A missing
    ''' year or cut-off record shows a message and exits before anything is written. A missing week
    ''' end date exits after the connection is opened but before the table is truncated. If
    ''' ComboBox3 holds none of the six week texts, no staging step runs, yet the grid reload and
    ''' print steps below still run, with periode and ket_limit left empty.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' where_clause collects the conditions for the grid query, joined with " and ". The
        ' leading " where " keyword is added only at the end, and only when at least one condition
        ' was collected.
        Dim periode_valid, where_clause As String
        where_clause = ""
        Dim limit_awal_i As Integer = 0
        Dim commandsql As String
        Dim cmd As MySqlCommand
        Dim dr As MySqlDataReader
        ' The print-choice dialog. After it closes, its value "1" selects the summary (_set)
        ' report and "2" selects the detail (_item) report.
        Dim formvalue As pilihan_cetak
        Dim ket_limit, file, periode, sub_periode As String
        ' which_condition is always "1" in this method and is sent as the last field of the print
        ' description.
        Dim sql_group, which_condition As String
        file = ""
        sql_group = ""
        which_condition = "1"
        ' periode and ket_limit start empty and are filled only by one of the week branches. Both
        ' become fields of the print description, so they must not contain a "|" or the later
        ' fields would shift.
        periode = ""
        ket_limit = ""

        ' Paging restarts at offset 0, so the grid shows the first page of the new result.
        ' limit_akhir is set to the end of that first page, which is interval rows long.
        limit_awal = 0
        limit_akhir = interval
        ' The connection is closed here so that the Open further down always starts from a closed
        ' state. Closing an ADO.NET connection that is already closed does not raise an error.
        conn.Close()
        limit_awal = 0

        '================================================================================

        Dim start_date_week1, end_date_periode, end_date_week1, end_date_week2, end_date_week3, end_date_week4, end_date_week5 As String
        ' Start days of weeks 2 to 5. Each one is the day after the previous week's end date. They
        ' are used only in the text labels written to the staging rows and to periode; the SQL
        ' instead tests "after the previous week's end".
        Dim next_day_start_date_week2_validation, next_day_start_date_week3_validation, next_day_start_date_week4_validation, next_day_start_date_week5_validation As Date
        ' The previous week's end date, parsed from its dd/MM/yyyy text, before one day is added
        ' to it.
        Dim format_validation As Date
        Dim tanggal As String

        ' All spaces are removed before the emptiness test, so a year box holding only spaces is
        ' treated as blank and stops with a message.
        periode_valid = Microsoft.VisualBasic.Replace(TextBox3.Text, " ", "")
        If periode_valid = "" Then
            MsgBox("Please, Fill of Year", MsgBoxStyle.Information, "Information")
        Else
            ' checking_date returns one pipe-separated string, which is read here by position.
            ' Field 0 equal to "0" means no cut-off record was found. Fields 2 and 3 are the
            ' period start and end. Fields 4 to 8 are the end dates of weeks 1 to 5. Field 1 is
            ' not read in this method. Fields 4 to 7 must be in dd/MM/yyyy form, because
            ' ParseExact below requires exactly that form.
            Dim validasi_date = checking_date()
            Dim validasi_explode_date = Split(validasi_date, "|")
            ' Only the "0" flag is tested. Any other value in field 0 lets the run continue, and
            ' the code assumes that at least nine fields exist after the split.
            If validasi_explode_date(0) = "0" Then
                MsgBox("Please check record of cut of date, data not found", MsgBoxStyle.Information, "Information")
                Exit Sub
            Else
                sub_periode = ""
                ' The "start - end" text of the whole period. The same pair of raw fields is
                ' repeated in every staging insert's period column and in ket_limit.
                sub_periode = Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3)
                ''''' start date initialization
                If Split(validasi_date, "|")(2) = "" Then
                    ' All seven date fields follow the same rule: a blank field becomes the MySQL
                    ' zero date literal, and any other value goes through toSQLDate2 so it can be
                    ' compared with date columns in SQL. start_date_week1 and end_date_periode
                    ' bound every staging subquery. The week end dates are only passed to Day() to
                    ' build the day-of-month buckets.
                    start_date_week1 = "0000-00-00"
                Else
                    start_date_week1 = toSQLDate2(Split(validasi_date, "|")(2))
                End If
                If Split(validasi_date, "|")(3) = "" Then
                    end_date_periode = "0000-00-00"
                Else
                    end_date_periode = toSQLDate2(Split(validasi_date, "|")(3))
                End If
                If Split(validasi_date, "|")(4) = "" Then
                    end_date_week1 = "0000-00-00"
                Else
                    ' The week end dates map to the fields as follows: field 4 ends week 1, field
                    ' 5 week 2, field 6 week 3, field 7 week 4 and field 8 week 5. Week N is
                    ' bounded by the end of week N-1 and the end of week N.
                    end_date_week1 = toSQLDate2(Split(validasi_date, "|")(4))
                End If
                If Split(validasi_date, "|")(5) = "" Then
                    end_date_week2 = "0000-00-00"
                Else
                    end_date_week2 = toSQLDate2(Split(validasi_date, "|")(5))
                End If
                If Split(validasi_date, "|")(6) = "" Then
                    end_date_week3 = "0000-00-00"
                Else
                    end_date_week3 = toSQLDate2(Split(validasi_date, "|")(6))
                End If
                If Split(validasi_date, "|")(7) = "" Then
                    end_date_week4 = "0000-00-00"
                Else
                    end_date_week4 = toSQLDate2(Split(validasi_date, "|")(7))
                End If
                If Split(validasi_date, "|")(8) = "" Then
                    end_date_week5 = "0000-00-00"
                Else
                    end_date_week5 = toSQLDate2(Split(validasi_date, "|")(8))
                End If

                ' For the Salesperson and Area groupings, ComboBox4 supplies the sub-choice, such
                ' as ASM or Provinsi. Product and Customer do not read it.
                Dim sales_channel, area, sales_person As String
                ' EscapeString backslash-escapes quotes and similar characters, so a typed code
                ' such as O'Neil is embedded as O\'Neil inside the quoted literal. The same
                ' escaped value goes into both where_clause and sql_group.
                Dim kode_filter As String = MySqlHelper.EscapeString(TextBox1.Text)
                ' The ComboBox2 text is escaped here because it is written as a quoted constant
                ' column into every staging row. ket_limit further down uses the raw
                ' ComboBox2.Text instead.
                Dim filter_periode As String = MySqlHelper.EscapeString(ComboBox2.Text)
                ' The grouping choice produces two filters. where_clause is for the grid query on
                ' entry_actual_of_sales near the end. sql_group is appended straight after
                ' the date and status condition inside each staging subquery, so it must begin
                ' with " and" or " group by". Every branch that sets it ends with a group by on
                ' b.product_code, which gives one staging row per product within each group.
                sales_channel = ComboBox1.Text

                '========================================================================================================================================================================================================
                If sales_channel = "Product" Then
                    ' Product grouping adds no filter. where_clause stays empty at this point, so
                    ' the grid is later limited only by the date range and status.
                    sql_group = " group by b.product_code"
                ElseIf sales_channel = "Salesperson" Then
                    sales_person = ComboBox4.Text
                    ' The emptiness checks in this block use the raw TextBox1.Text. A box holding
                    ' only spaces therefore counts as a filter and produces asm_code = '   ', not
                    ' the unfiltered grouping.
                    If sales_person = "ASM" Then
                        If TextBox1.Text = "" Then
                            ' With no code typed, the subqueries group by ASM code and then by
                            ' product, giving one staging row per ASM per product.
                            sql_group = " group by a.asm_code,b.product_code"
                        Else
                            where_clause = " asm_code = '" & kode_filter & "'"
                            ' Worked example: code A01 gives sql_group " and a.asm_code = 'A01'
                            ' group by a.asm_code,b.product_code". The subquery condition then
                            ' ends "... and a.status_actual_of_sales = 'x'  and a.asm_code = 'A01'
                            ' group by ...". The alias a means header table a in both the sales
                            ' insert and the credit note insert, so this column must exist in
                            ' entry_actual_of_sales and in entry_credit_notes.
                            sql_group = " and a.asm_code = '" & kode_filter & "' group by a.asm_code,b.product_code"
                        End If
                    ElseIf sales_person = "TM" Then
                        ' TM, DB, TwoinOne, PD and Canvas repeat the ASM pattern, each with its
                        ' own code column. The unprefixed column goes to the grid query, which
                        ' reads only entry_actual_of_sales. The a.-prefixed copy goes to both
                        ' staging subqueries. If ComboBox4 matches none of the six texts,
                        ' sql_group stays empty, and the subqueries then have no GROUP BY and
                        ' aggregate over all matching rows.
                        If TextBox1.Text = "" Then
                            sql_group = " group by a.tm_code,b.product_code"
                        Else
                            where_clause = " tm_code = '" & kode_filter & "'"
                            sql_group = " and a.tm_code = '" & kode_filter & "' group by a.tm_code,b.product_code"
                        End If
                    ElseIf sales_person = "DB" Then
                        If TextBox1.Text = "" Then
                            sql_group = " group by a.db_code,b.product_code"
                        Else
                            where_clause = " db_code = '" & kode_filter & "'"
                            sql_group = " and a.db_code = '" & kode_filter & "' group by a.db_code,b.product_code"
                        End If
                    ElseIf sales_person = "TwoinOne" Then
                        If TextBox1.Text = "" Then
                            sql_group = " group by a.twoinone_code,b.product_code"
                        Else
                            where_clause = " twoinone_code = '" & kode_filter & "'"
                            sql_group = " and a.twoinone_code = '" & kode_filter & "' group by a.twoinone_code,b.product_code"
                        End If
                    ElseIf sales_person = "PD" Then
                        If TextBox1.Text = "" Then
                            sql_group = " group by a.pd_code,b.product_code"
                        Else
                            where_clause = " pd_code = '" & kode_filter & "'"
                            sql_group = " and a.pd_code = '" & kode_filter & "' group by a.pd_code,b.product_code"
                        End If
                    ElseIf sales_person = "Canvas" Then
                        If TextBox1.Text = "" Then
                            sql_group = " group by a.canvas_code,b.product_code"
                        Else
                            where_clause = " canvas_code = '" & kode_filter & "'"
                            sql_group = " and a.canvas_code = '" & kode_filter & "' group by a.canvas_code,b.product_code"
                        End If
                    End If
                    '============================================================================================================================================================================================
                ElseIf sales_channel = "Area" Then
                    area = ComboBox4.Text
                    If area = "Provinsi" Then
                        If TextBox1.Text = "" Then
                            ' Provinsi and Kabupaten group by the same two columns plus product.
                            ' They differ only in which column the typed code is matched against.
                            sql_group = " group by a.kode_provinsi,a.kode_kabupaten,b.product_code"
                        Else
                            where_clause = " kode_provinsi = '" & kode_filter & "'"
                            sql_group = " and a.kode_provinsi = '" & kode_filter & "' group by a.kode_provinsi,a.kode_kabupaten,b.product_code"
                        End If
                    ElseIf area = "Kabupaten" Then
                        If TextBox1.Text = "" Then
                            sql_group = " group by a.kode_provinsi,a.kode_kabupaten,b.product_code"
                        Else
                            where_clause = " kode_kabupaten = '" & kode_filter & "'"
                            ' Example: Kabupaten with code K1 keeps only rows where
                            ' a.kode_kabupaten = 'K1', but the grouping still includes
                            ' kode_provinsi. The resulting rows are therefore keyed by province,
                            ' regency and product.
                            sql_group = " and a.kode_kabupaten = '" & kode_filter & "' group by a.kode_provinsi,a.kode_kabupaten,b.product_code"
                        End If
                    End If
                    '============================================================================================================================================================================================
                ElseIf sales_channel = "Customer" Then
                    If TextBox1.Text = "" Then
                        ' Customer grouping does not read ComboBox4. With no code typed it gives
                        ' one row per customer per product.
                        sql_group = " group by a.customer_code,b.product_code"
                    Else
                        where_clause = " customer_code = '" & kode_filter & "'"
                        sql_group = " and a.customer_code = '" & kode_filter & "' group by a.customer_code,b.product_code"
                    End If
                End If

                '================================================================================================================================================================================================================
                conn.Close()
                ' One connection serves the truncate and both inserts. Each command's reader is
                ' closed before the next command runs, because a MySqlConnection allows only one
                ' open reader at a time.
                conn.Open()
                ' Every week branch, and the All branch, follows the same steps in the same order.
                ' First it checks the fields it needs. Then it adds the grid date range to
                ' where_clause and truncates the staging table. It inserts the 'current' sales
                ' rows, then the 'cn' credit note rows, and finally fills periode and ket_limit.
                If ComboBox3.Text = "Week 1" Then
                    'validasi hanya untuk weel 1 2 3 4 5
                    If Split(validasi_date, "|")(4) = "" Then
                        ' Week 1 checks only its own end date, field 4. The period start in field
                        ' 2 is used without being checked in this branch.
                        MsgBox("end date of week 1 not configure yet", MsgBoxStyle.Information, "Information")
                        Exit Sub
                    Else
                        If where_clause = "" Then
                            ' Week 1 covers the period start to the end of week 1, with both ends
                            ' included. Later weeks use ">" on the previous week's end so that
                            ' adjacent weeks never share a delivery day. Example: with week 1
                            ' ending on day 7 and week 2 on day 14, the week 2 grid shows
                            ' deliveries after day 7 through day 14.
                            where_clause = " (deli_date >= '" & toSQLDate2(Split(validasi_date, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(validasi_date, "|")(4)) & "') "
                        Else
                            where_clause = where_clause & " and (deli_date >= '" & toSQLDate2(Split(validasi_date, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(validasi_date, "|")(4)) & "') "
                        End If


                        ' The staging table is emptied on every run, so it holds only the current
                        ' run's rows. This must come before both inserts, because each insert only
                        ' adds rows.
                        cmd = New MySqlCommand("truncate sales_analysis_product_interval", conn)
                        dr = cmd.ExecuteReader
                        dr.Close()

                        ' When the status tag is anything other than 4, the sales subquery keeps
                        ' only headers whose status_actual_of_sales equals the tag. When the tag
                        ' is 4, the Else branch builds the same insert without any status
                        ' condition, so rows of every status are counted.
                        If ToolStripComboBox1.Tag <> 4 Then
                            ' The inner select aggregates per group. The week columns sum only
                            ' rows whose delivery day-of-month lies between Day(start) and Day(end
                            ' of week 1); MySQL compares the integer from day() with the quoted
                            ' number as a number. The month columns sum every row from the period
                            ' start to the period end. Example: lines on day 3 (qty 2, total 200)
                            ' and day 10 (qty 1, total 150), with week 1 ending on day 7, give
                            ' week qty 2 and amount 200, and month qty 3 and amount 350. The
                            ' prices use integer DIV: 200 div 2 = 100 and 350 div 3 = 116.
                            commandsql = "insert into sales_analysis_product_interval" & _
                                    " select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                    "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(4) & "','1','" & filter_periode & "', " & _
                                    "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from " & _
                                    "(select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.deli_date) >= '" & Microsoft.VisualBasic.Day(CDate(start_date_week1)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week1)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                    "sum(if((day(a.deli_date) >= '" & Microsoft.VisualBasic.Day(CDate(start_date_week1)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week1)) & "') ,b.total ,0)) as amount_current_week, " & _
                                    "sum(if((day(a.deli_date) >= '" & Microsoft.VisualBasic.Day(CDate(start_date_week1)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week1)) & "') ,(b.taxable * b.total) div 100 ,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, sum((b.taxable * b.total) div 100) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order " & _
                                    "and (a.deli_date >= '" & start_date_week1 & "' and a.deli_date <= '" & end_date_periode & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                        Else
                            ' Identical to the insert above except that the status condition is
                            ' left out, so the sql_group text follows the date range directly.
                            commandsql = "insert into sales_analysis_product_interval" & _
                                    " select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                    "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(4) & "','1','" & filter_periode & "', " & _
                                    "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from " & _
                                    "(select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.deli_date) >= '" & Microsoft.VisualBasic.Day(CDate(start_date_week1)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week1)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                    "sum(if((day(a.deli_date) >= '" & Microsoft.VisualBasic.Day(CDate(start_date_week1)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week1)) & "') ,b.total ,0)) as amount_current_week, " & _
                                    "sum(if((day(a.deli_date) >= '" & Microsoft.VisualBasic.Day(CDate(start_date_week1)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week1)) & "') ,(b.taxable * b.total) div 100 ,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, sum((b.taxable * b.total) div 100) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order " & _
                                    "and (a.deli_date >= '" & start_date_week1 & "' and a.deli_date <= '" & end_date_periode & "') " & sql_group & " ) as tbl2"
                        End If

                        ' The insert is run through ExecuteReader. Closing the reader completes
                        ' the command and frees the connection for the next one.
                        cmd = New MySqlCommand(commandsql, conn)
                        dr = cmd.ExecuteReader
                        dr.Close()
                        cmd.Dispose()
                        '====================================================================================================================================================================================================================
                        '====================================================================================================================================================================================================================
                        '====================================================================================================================================================================================================================
                        If ToolStripComboBox1.Tag <> 4 Then
                            ' The credit note insert uses the same grouping and bucket bounds, but
                            ' reads entry_credit_notes joined on b.nomor = a.nomor, dates rows by
                            ' credit_note_date and filters on a.status. Its row type is 'cn'. The
                            ' four price and tax columns are written as the constant '0', and only
                            ' quantities and totals are summed, with signs left as stored.
                            commandsql = "insert into sales_analysis_product_interval" & _
                                            " select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                            "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(4) & "','1','" & filter_periode & "', " & _
                                            "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from " & _
                                            "(select a.asm_code, a.kode_provinsi, a.kode_kabupaten, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(start_date_week1)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week1)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                            "sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(start_date_week1)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week1)) & "') ,b.total ,0)) as amount_current_week, " & _
                                            "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor " & _
                                            "and (a.credit_note_date >= '" & start_date_week1 & "' and a.credit_note_date <= '" & end_date_periode & "') and a.status = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                        Else
                            ' This is the credit note counterpart without a status filter, used
                            ' when the tag is 4.
                            commandsql = "insert into sales_analysis_product_interval" & _
                                            " select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                            "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(4) & "','1','" & filter_periode & "', " & _
                                            "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from " & _
                                            "(select a.asm_code, a.kode_provinsi, a.kode_kabupaten, a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(start_date_week1)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week1)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                            "sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(start_date_week1)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week1)) & "') ,b.total ,0)) as amount_current_week, " & _
                                            "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor " & _
                                            "and (a.credit_note_date >= '" & start_date_week1 & "' and a.credit_note_date <= '" & end_date_periode & "') " & sql_group & " ) as tbl2"
                        End If

                        ' Sales rows are inserted before credit note rows. Both kinds share the
                        ' same week text and week number, so a report can put them side by side by
                        ' row type.
                        cmd = New MySqlCommand(commandsql, conn)
                        dr = cmd.ExecuteReader
                        dr.Close()
                        cmd.Dispose()

                        ' Example: with field 2 = S, field 4 = E1 and field 3 = E, periode is "1 ,
                        ' S - E1" and ket_limit is "<ComboBox2 text> , S - E". Both strings are
                        ' passed to the report.
                        periode = "1 , " & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(4)
                        ket_limit = ComboBox2.Text & " , " & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3)
                    End If
                    '=======================================================================================================================================================================================================================
                ElseIf ComboBox3.Text = "Week 2" Then
                    ' Week 2 needs the end of week 1, which becomes the exclusive lower bound, and
                    ' the end of week 2, which is the upper bound. With Or, both fields are always
                    ' tested.
                    If Split(validasi_date, "|")(4) = "" Or Split(validasi_date, "|")(5) = "" Then
                        MsgBox("end of week 1 or end date of week 2 not configure yet", MsgBoxStyle.Information, "Information")
                        Exit Sub
                    Else
                        tanggal = Split(validasi_date, "|")(4)
                        ' ParseExact accepts only dd/MM/yyyy. A field 4 in any other form throws a
                        ' FormatException, and nothing in this method catches it.
                        format_validation = DateTime.ParseExact(tanggal, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                        ' Adding one day to the end of week 1 gives the first day of week 2, and
                        ' that date is used only in labels. Example: if week 1 ends on day 7, the
                        ' label starts on day 8, while the SQL tests day > 7.
                        next_day_start_date_week2_validation = format_validation.AddDays(1)

                        If where_clause = "" Then
                            ' The grid range for week 2 runs from just after the end of week 1 up
                            ' to and including the end of week 2.
                            where_clause = " (deli_date > '" & toSQLDate2(Split(validasi_date, "|")(4)) & "' and deli_date <= '" & toSQLDate2(Split(validasi_date, "|")(5)) & "') "
                        Else
                            where_clause = where_clause & " and (deli_date > '" & toSQLDate2(Split(validasi_date, "|")(4)) & "' and deli_date <= '" & toSQLDate2(Split(validasi_date, "|")(5)) & "') "
                        End If

                        cmd = New MySqlCommand("truncate sales_analysis_product_interval", conn)
                        dr = cmd.ExecuteReader
                        dr.Close()

                        '===================================================================================================================================================================

                        If ToolStripComboBox1.Tag <> 4 Then
                            ' For week 2, the week bucket is day-of-month greater than Day(end of
                            ' week 1) and at most Day(end of week 2), and the week number is '2'.
                            ' The week text joins the computed start Date, whose text follows the
                            ' current culture rather than the dd/MM/yyyy input form, with the raw
                            ' field 5. The month columns still cover the whole period.
                            commandsql = "insert into sales_analysis_product_interval" & _
                                    " select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                    "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & next_day_start_date_week2_validation & " - " & Split(validasi_date, "|")(5) & "','2','" & filter_periode & "', " & _
                                    "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from " & _
                                    "(select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week1)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week2)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                    "sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week1)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week2)) & "') ,b.total ,0)) as amount_current_week, " & _
                                    "sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week1)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week2)) & "') ,(b.taxable * b.total) div 100 ,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, sum((b.taxable * b.total) div 100) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order " & _
                                    "and (a.deli_date >= '" & start_date_week1 & "' and a.deli_date <= '" & end_date_periode & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                        Else
                            ' The same week 2 sales insert without the status condition, used when
                            ' the tag is 4.
                            commandsql = "insert into sales_analysis_product_interval" & _
                                    " select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                    "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & next_day_start_date_week2_validation & " - " & Split(validasi_date, "|")(5) & "','2','" & filter_periode & "', " & _
                                    "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from " & _
                                    "(select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week1)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week2)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                    "sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week1)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week2)) & "') ,b.total ,0)) as amount_current_week, " & _
                                    "sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week1)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week2)) & "') ,(b.taxable * b.total) div 100 ,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, sum((b.taxable * b.total) div 100) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order " & _
                                    "and (a.deli_date >= '" & start_date_week1 & "' and a.deli_date <= '" & end_date_periode & "') " & sql_group & " ) as tbl2"
                        End If
                        cmd = New MySqlCommand(commandsql, conn)
                        dr = cmd.ExecuteReader
                        dr.Close()
                        cmd.Dispose()

                        '===================================================================================================================================================================
                        If ToolStripComboBox1.Tag <> 4 Then
                            ' The week 2 credit note insert keeps the 'cn' layout described for
                            ' week 1. Its bucket bounds come from the day numbers of the end of
                            ' week 1 and the end of week 2.
                            commandsql = "insert into sales_analysis_product_interval" & _
                                        " select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & next_day_start_date_week2_validation & " - " & Split(validasi_date, "|")(5) & "','2','" & filter_periode & "', " & _
                                        "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from " & _
                                        "(select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(end_date_week1)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week2)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(end_date_week1)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week2)) & "') ,b.total ,0)) as amount_current_week, " & _
                                        "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor " & _
                                        "and (a.credit_note_date >= '" & start_date_week1 & "' and a.credit_note_date <= '" & end_date_periode & "') and a.status = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                        Else
                            commandsql = "insert into sales_analysis_product_interval" & _
                                        " select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & next_day_start_date_week2_validation & " - " & Split(validasi_date, "|")(5) & "','2','" & filter_periode & "', " & _
                                        "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from " & _
                                        "(select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(end_date_week1)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week2)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(end_date_week1)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week2)) & "') ,b.total ,0)) as amount_current_week, " & _
                                        "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor " & _
                                        "and (a.credit_note_date >= '" & start_date_week1 & "' and a.credit_note_date <= '" & end_date_periode & "') " & sql_group & " ) as tbl2"
                        End If
                        cmd = New MySqlCommand(commandsql, conn)
                        dr = cmd.ExecuteReader
                        dr.Close()
                        cmd.Dispose()

                        ' The week 2 label starts from the computed next-day Date and ends at the
                        ' raw field 5. ket_limit always describes the whole period, whatever week
                        ' is chosen.
                        periode = "2 , " & next_day_start_date_week2_validation & " - " & Split(validasi_date, "|")(5)
                        ket_limit = ComboBox2.Text & " , " & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3)

                    End If
                ElseIf ComboBox3.Text = "Week 3" Then
                    ' Week 3 needs the end of week 2 (field 5) and the end of week 3 (field 6).
                    ' The start of week 3 is field 5 plus one day.
                    If Split(validasi_date, "|")(5) = "" Or Split(validasi_date, "|")(6) = "" Then
                        MsgBox("end date of week 2 or end date of week 3 not configure yet", MsgBoxStyle.Information, "Information")
                        Exit Sub
                    Else
                        tanggal = Split(validasi_date, "|")(5)
                        format_validation = DateTime.ParseExact(tanggal, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                        next_day_start_date_week3_validation = format_validation.AddDays(1)

                        If where_clause = "" Then
                            ' Deliveries after the end of week 2 through the end of week 3, with
                            ' the same exclusive lower bound as week 2.
                            where_clause = " (deli_date > '" & toSQLDate2(Split(validasi_date, "|")(5)) & "' and deli_date <= '" & toSQLDate2(Split(validasi_date, "|")(6)) & "') "
                        Else
                            where_clause = where_clause & " and (deli_date > '" & toSQLDate2(Split(validasi_date, "|")(5)) & "' and deli_date <= '" & toSQLDate2(Split(validasi_date, "|")(6)) & "') "
                        End If

                        cmd = New MySqlCommand("truncate sales_analysis_product_interval", conn)
                        dr = cmd.ExecuteReader
                        dr.Close()

                        '===================================================================================================================================================================
                        '===================================================================================================================================================================
                        If ToolStripComboBox1.Tag <> 4 Then
                            ' The week 3 bucket is day-of-month greater than Day(end of week 2)
                            ' and at most Day(end of week 3), with week number '3'. The month
                            ' columns and the period bounds are unchanged.
                            commandsql = "insert into sales_analysis_product_interval" & _
                                        " select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & next_day_start_date_week3_validation & " - " & Split(validasi_date, "|")(6) & "','3','" & filter_periode & "', " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from " & _
                                        "(select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week2)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week3)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week2)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week3)) & "') ,b.total ,0)) as amount_current_week, " & _
                                        "sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week2)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week3)) & "') ,(b.taxable * b.total) div 100 ,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, sum((b.taxable * b.total) div 100) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order " & _
                                        "and (a.deli_date >= '" & start_date_week1 & "' and a.deli_date <= '" & end_date_periode & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                        Else
                            commandsql = "insert into sales_analysis_product_interval" & _
                                        " select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & next_day_start_date_week3_validation & " - " & Split(validasi_date, "|")(6) & "','3','" & filter_periode & "', " & _
                                        "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from " & _
                                        "(select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week2)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week3)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week2)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week3)) & "') ,b.total ,0)) as amount_current_week, " & _
                                        "sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week2)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week3)) & "') ,(b.taxable * b.total) div 100 ,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, sum((b.taxable * b.total) div 100) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order " & _
                                        "and (a.deli_date >= '" & start_date_week1 & "' and a.deli_date <= '" & end_date_periode & "') " & sql_group & " ) as tbl2"
                        End If
                        cmd = New MySqlCommand(commandsql, conn)
                        dr = cmd.ExecuteReader
                        dr.Close()
                        cmd.Dispose()
                        '===================================================================================================================================================================
                        '===================================================================================================================================================================
                        If ToolStripComboBox1.Tag <> 4 Then
                            ' The week 3 credit note insert takes its bounds from the day numbers
                            ' of the end of week 2 and the end of week 3. Its price and tax
                            ' columns are '0'.
                            commandsql = "insert into sales_analysis_product_interval" & _
                                        " select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & next_day_start_date_week3_validation & " - " & Split(validasi_date, "|")(6) & "','3','" & filter_periode & "', " & _
                                        "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from " & _
                                        "(select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(end_date_week2)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week3)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(end_date_week2)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week3)) & "') ,b.total ,0)) as amount_current_week, " & _
                                        "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor " & _
                                        "and (a.credit_note_date >= '" & start_date_week1 & "' and a.credit_note_date <= '" & end_date_periode & "') and a.status = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                        Else
                            commandsql = "insert into sales_analysis_product_interval" & _
                                        " select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                        "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & next_day_start_date_week3_validation & " - " & Split(validasi_date, "|")(6) & "','3','" & filter_periode & "', " & _
                                        "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from " & _
                                        "(select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(end_date_week2)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week3)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                        "sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(end_date_week2)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week3)) & "') ,b.total ,0)) as amount_current_week, " & _
                                        "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor " & _
                                        "and (a.credit_note_date >= '" & start_date_week1 & "' and a.credit_note_date <= '" & end_date_periode & "') " & sql_group & " ) as tbl2"
                        End If
                        cmd = New MySqlCommand(commandsql, conn)
                        dr = cmd.ExecuteReader
                        dr.Close()
                        cmd.Dispose()

                        ' The week 3 label runs from the day after the end of week 2 to the raw
                        ' field 6.
                        periode = "3 , " & next_day_start_date_week3_validation & " - " & Split(validasi_date, "|")(6)
                        ket_limit = ComboBox2.Text & " , " & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3)

                    End If
                Else
                    If ComboBox3.Text = "Week 4" Then
                        ' Week 4 needs fields 6 and 7. Its start date is parsed into locals of its
                        ' own, but they play the same role as format_validation in the other
                        ' weeks.
                        If Split(validasi_date, "|")(6) = "" Or Split(validasi_date, "|")(7) = "" Then
                            MsgBox("end date of week 3 or end date of week 4 not configure yet", MsgBoxStyle.Information, "Information")
                            Exit Sub
                        Else
                            Dim tanggal_week4_awal As String
                            Dim format_validation_start_date_week4 As Date
                            tanggal_week4_awal = Split(validasi_date, "|")(6)
                            format_validation_start_date_week4 = DateTime.ParseExact(tanggal_week4_awal, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                            next_day_start_date_week4_validation = format_validation_start_date_week4.AddDays(1)

                            If where_clause = "" Then
                                ' Deliveries after the end of week 3 through the end of week 4.
                                where_clause = " (deli_date > '" & toSQLDate2(Split(validasi_date, "|")(6)) & "' and deli_date <= '" & toSQLDate2(Split(validasi_date, "|")(7)) & "') "
                            Else
                                where_clause = where_clause & " and (deli_date > '" & toSQLDate2(Split(validasi_date, "|")(6)) & "' and deli_date <= '" & toSQLDate2(Split(validasi_date, "|")(7)) & "') "
                            End If
                            cmd = New MySqlCommand("truncate sales_analysis_product_interval", conn)
                            dr = cmd.ExecuteReader
                            dr.Close()
                            '===================================================================================================================================================================
                            If ToolStripComboBox1.Tag <> 4 Then
                                ' The week 4 bucket is day-of-month greater than Day(end of week
                                ' 3) and at most Day(end of week 4), with week number '4'.
                                commandsql = "insert into sales_analysis_product_interval" & _
                                                " select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                                "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & next_day_start_date_week4_validation & " - " & Split(validasi_date, "|")(7) & "','4','" & filter_periode & "', " & _
                                                "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from " & _
                                                "(select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week3)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week4)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                                "sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week3)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week4)) & "') ,b.total ,0)) as amount_current_week, " & _
                                                "sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week3)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week4)) & "') ,(b.taxable * b.total) div 100 ,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, sum((b.taxable * b.total) div 100) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order " & _
                                                "and (a.deli_date >= '" & start_date_week1 & "' and a.deli_date <= '" & end_date_periode & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                            Else
                                commandsql = "insert into sales_analysis_product_interval" & _
                                                " select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                                "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & next_day_start_date_week4_validation & " - " & Split(validasi_date, "|")(7) & "','4','" & filter_periode & "', " & _
                                                "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from " & _
                                                "(select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week3)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week4)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                                "sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week3)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week4)) & "') ,b.total ,0)) as amount_current_week, " & _
                                                "sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week3)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week4)) & "') ,(b.taxable * b.total) div 100 ,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, sum((b.taxable * b.total) div 100) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order " & _
                                                "and (a.deli_date >= '" & start_date_week1 & "' and a.deli_date <= '" & end_date_periode & "') " & sql_group & " ) as tbl2"
                            End If
                            cmd = New MySqlCommand(commandsql, conn)
                            dr = cmd.ExecuteReader
                            dr.Close()
                            cmd.Dispose()
                            '===================================================================================================================================================================
                            If ToolStripComboBox1.Tag <> 4 Then
                                ' The week 4 credit note insert takes its bounds from the ends of
                                ' weeks 3 and 4 and is labelled week '4'.
                                commandsql = "insert into sales_analysis_product_interval" & _
                                                " select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                                "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & next_day_start_date_week4_validation & " - " & Split(validasi_date, "|")(7) & "','4','" & filter_periode & "', " & _
                                                "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from " & _
                                                "(select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(end_date_week3)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week4)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                                "sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(end_date_week3)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week4)) & "') ,b.total ,0)) as amount_current_week, " & _
                                                "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor " & _
                                                "and (a.credit_note_date >= '" & start_date_week1 & "' and a.credit_note_date <= '" & end_date_periode & "') and a.status = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                            Else
                                commandsql = "insert into sales_analysis_product_interval" & _
                                                " select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                                "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & next_day_start_date_week4_validation & " - " & Split(validasi_date, "|")(7) & "','4','" & filter_periode & "', " & _
                                                "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from " & _
                                                "(select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(end_date_week3)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week4)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                                "sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(end_date_week3)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week4)) & "') ,b.total ,0)) as amount_current_week, " & _
                                                "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor " & _
                                                "and (a.credit_note_date >= '" & start_date_week1 & "' and a.credit_note_date <= '" & end_date_periode & "') " & sql_group & " ) as tbl2"
                            End If
                            cmd = New MySqlCommand(commandsql, conn)
                            dr = cmd.ExecuteReader
                            dr.Close()
                            cmd.Dispose()

                            ' The week 4 label runs from the day after the end of week 3 to the
                            ' raw field 7.
                            periode = "4 , " & next_day_start_date_week4_validation & " - " & Split(validasi_date, "|")(7)
                            ket_limit = ComboBox2.Text & " , " & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3)
                        End If

                    Else
                        If ComboBox3.Text = "Week 5" Then
                            ' Week 5 needs fields 7 and 8. The period end in field 3 is not
                            ' checked here, although end_date_periode still bounds the month
                            ' columns.
                            If Split(validasi_date, "|")(7) = "" Or Split(validasi_date, "|")(8) = "" Then
                                MsgBox("end date of week 4 or end date of week 5 not configure yet", MsgBoxStyle.Information, "Information")
                                Exit Sub
                            Else
                                tanggal = Split(validasi_date, "|")(7)
                                format_validation = DateTime.ParseExact(tanggal, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                                next_day_start_date_week5_validation = format_validation.AddDays(1)

                                If where_clause = "" Then
                                    ' Deliveries after the end of week 4 through the end of week
                                    ' 5.
                                    where_clause = " (deli_date > '" & toSQLDate2(Split(validasi_date, "|")(7)) & "' and deli_date <= '" & toSQLDate2(Split(validasi_date, "|")(8)) & "') "
                                Else
                                    where_clause = where_clause & " and (deli_date > '" & toSQLDate2(Split(validasi_date, "|")(7)) & "' and deli_date <= '" & toSQLDate2(Split(validasi_date, "|")(8)) & "') "
                                End If
                                cmd = New MySqlCommand("truncate sales_analysis_product_interval", conn)
                                dr = cmd.ExecuteReader
                                dr.Close()
                                '===================================================================================================================================================================

                                If ToolStripComboBox1.Tag <> 4 Then
                                    ' The week 5 bucket is day-of-month greater than Day(end of
                                    ' week 4) and at most Day(end of week 5), with week number
                                    ' '5'.
                                    commandsql = "insert into sales_analysis_product_interval" & _
                                                " select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                                "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & next_day_start_date_week5_validation & " - " & Split(validasi_date, "|")(8) & "','5','" & filter_periode & "', " & _
                                                "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from " & _
                                                "(select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week4)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week5)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                                "sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week4)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week5)) & "') ,b.total ,0)) as amount_current_week, " & _
                                                "sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week4)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week5)) & "') ,(b.taxable * b.total) div 100 ,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, sum((b.taxable * b.total) div 100) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order " & _
                                                "and (a.deli_date >= '" & start_date_week1 & "' and a.deli_date <= '" & end_date_periode & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                                Else
                                    commandsql = "insert into sales_analysis_product_interval" & _
                                                " select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                                "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & next_day_start_date_week5_validation & " - " & Split(validasi_date, "|")(8) & "','5','" & filter_periode & "', " & _
                                                "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from " & _
                                                "(select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week4)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week5)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                                "sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week4)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week5)) & "') ,b.total ,0)) as amount_current_week, " & _
                                                "sum(if((day(a.deli_date) > '" & Microsoft.VisualBasic.Day(CDate(end_date_week4)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week5)) & "') ,(b.taxable * b.total) div 100 ,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, sum((b.taxable * b.total) div 100) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order " & _
                                                "and (a.deli_date >= '" & start_date_week1 & "' and a.deli_date <= '" & end_date_periode & "') " & sql_group & " ) as tbl2"
                                End If
                                cmd = New MySqlCommand(commandsql, conn)
                                dr = cmd.ExecuteReader
                                dr.Close()
                                cmd.Dispose()
                                '===================================================================================================================================================================
                                If ToolStripComboBox1.Tag <> 4 Then
                                    ' The week 5 credit note insert takes its bounds from the ends
                                    ' of weeks 4 and 5 and is labelled week '5'.
                                    commandsql = "insert into sales_analysis_product_interval" & _
                                                " select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                                "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & next_day_start_date_week5_validation & " - " & Split(validasi_date, "|")(8) & "','5','" & filter_periode & "', " & _
                                                "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from " & _
                                                "(select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(end_date_week4)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week5)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                                "sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(end_date_week4)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week5)) & "') ,b.total ,0)) as amount_current_week, " & _
                                                "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor " & _
                                                "and (a.credit_note_date >= '" & start_date_week1 & "' and a.credit_note_date <= '" & end_date_periode & "') and a.status = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                                Else
                                    commandsql = "insert into sales_analysis_product_interval" & _
                                                " select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                                "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & next_day_start_date_week5_validation & " - " & Split(validasi_date, "|")(8) & "','5','" & filter_periode & "', " & _
                                                "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from " & _
                                                "(select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(end_date_week4)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week5)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                                "sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(end_date_week4)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_week5)) & "') ,b.total ,0)) as amount_current_week, " & _
                                                "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor " & _
                                                "and (a.credit_note_date >= '" & start_date_week1 & "' and a.credit_note_date <= '" & end_date_periode & "') " & sql_group & " ) as tbl2"
                                End If
                                cmd = New MySqlCommand(commandsql, conn)
                                dr = cmd.ExecuteReader
                                dr.Close()
                                cmd.Dispose()
                                ' The week 5 label runs from the day after the end of week 4 to
                                ' the raw field 8.
                                periode = "5 , " & next_day_start_date_week5_validation & " - " & Split(validasi_date, "|")(8)
                                ket_limit = ComboBox2.Text & " , " & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3)
                            End If
                        Else
                            If ComboBox3.Text = "All" Then
                                ' "All" needs only the period start and end. No week end date is
                                ' read in this branch.
                                If Split(validasi_date, "|")(2) = "" Or Split(validasi_date, "|")(3) = "" Then
                                    MsgBox("start date or end date not configure yet", MsgBoxStyle.Information, "Information")
                                    Exit Sub
                                Else
                                    If where_clause = "" Then
                                        ' The grid covers the whole period, with both ends
                                        ' included.
                                        where_clause = " (deli_date >= '" & toSQLDate2(Split(validasi_date, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(validasi_date, "|")(3)) & "') "
                                    Else
                                        where_clause = where_clause & " and (deli_date >= '" & toSQLDate2(Split(validasi_date, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(validasi_date, "|")(3)) & "') "
                                    End If

                                    cmd = New MySqlCommand("truncate sales_analysis_product_interval", conn)
                                    dr = cmd.ExecuteReader
                                    dr.Close()

                                    '===================================================================================================================================================================
                                    '===================================================================================================================================================================

                                    If ToolStripComboBox1.Tag <> 4 Then
                                        ' For "All", the week bucket spans Day(period start)
                                        ' through Day(period end). The week text repeats the
                                        ' period text and the week number is the literal 'All'.
                                        ' Example: a period running from day 1 to day 30 sums
                                        ' every delivery whose day falls between 1 and 30 into the
                                        ' week columns, and the month columns cover the same date
                                        ' range.
                                        commandsql = "insert into sales_analysis_product_interval" & _
                                                " select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                                "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','All','" & filter_periode & "', " & _
                                                "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from " & _
                                                "(select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.deli_date) >= '" & Microsoft.VisualBasic.Day(CDate(start_date_week1)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_periode)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                                "sum(if((day(a.deli_date) >= '" & Microsoft.VisualBasic.Day(CDate(start_date_week1)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_periode)) & "') ,b.total ,0)) as amount_current_week, " & _
                                                "sum(if((day(a.deli_date) >= '" & Microsoft.VisualBasic.Day(CDate(start_date_week1)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_periode)) & "') ,(b.taxable * b.total) div 100 ,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, sum((b.taxable * b.total) div 100) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order " & _
                                                "and (a.deli_date >= '" & start_date_week1 & "' and a.deli_date <= '" & end_date_periode & "') and a.status_actual_of_sales = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                                    Else
                                        commandsql = "insert into sales_analysis_product_interval" & _
                                                " select 'current',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                                "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','All','" & filter_periode & "', " & _
                                                "product_code,product_name, qty_current_week, (amount_current_week div qty_current_week) as price_current_week, amount_current_week, ppn_current_week, qty_current_month, (amount_current_month div qty_current_month) as price_current_month, amount_current_month, ppn_current_month from " & _
                                                "(select a.asm_code,a.kode_provinsi,a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.deli_date) >= '" & Microsoft.VisualBasic.Day(CDate(start_date_week1)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_periode)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                                "sum(if((day(a.deli_date) >= '" & Microsoft.VisualBasic.Day(CDate(start_date_week1)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_periode)) & "') ,b.total ,0)) as amount_current_week, " & _
                                                "sum(if((day(a.deli_date) >= '" & Microsoft.VisualBasic.Day(CDate(start_date_week1)) & "' AND day(a.deli_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_periode)) & "') ,(b.taxable * b.total) div 100 ,0)) as ppn_current_week,sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month, sum((b.taxable * b.total) div 100) as ppn_current_month from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order " & _
                                                "and (a.deli_date >= '" & start_date_week1 & "' and a.deli_date <= '" & end_date_periode & "') " & sql_group & " ) as tbl2"
                                    End If

                                    cmd = New MySqlCommand(commandsql, conn)
                                    dr = cmd.ExecuteReader
                                    dr.Close()
                                    cmd.Dispose()

                                    '===================================================================================================================================================================
                                    '===================================================================================================================================================================

                                    If ToolStripComboBox1.Tag <> 4 Then
                                        ' The "All" credit note insert uses the same whole-period
                                        ' day bounds and the week label 'All'.
                                        commandsql = "insert into sales_analysis_product_interval" & _
                                                " select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                                "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','All','" & filter_periode & "', " & _
                                                "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from " & _
                                                "(select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(start_date_week1)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_periode)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                                "sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(start_date_week1)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_periode)) & "') ,b.total ,0)) as amount_current_week, " & _
                                                "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor " & _
                                                "and (a.credit_note_date >= '" & start_date_week1 & "' and a.credit_note_date <= '" & end_date_periode & "') and a.status = '" & ToolStripComboBox1.Tag & "' " & sql_group & " ) as tbl2"
                                    Else
                                        commandsql = "insert into sales_analysis_product_interval" & _
                                                " select 'cn',asm_code,kode_provinsi,kode_kabupaten,tm_code,db_code,twoinone_code,pd_code,canvas_code,customer_code," & _
                                                "'" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','" & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3) & "','All','" & filter_periode & "', " & _
                                                "product_code,product_name, qty_current_week, '0',amount_current_week,'0', qty_current_month,'0', amount_current_month,'0' from " & _
                                                "(select a.asm_code,a.kode_provinsi, a.kode_kabupaten,a.tm_code,a.db_code,a.twoinone_code,a.pd_code,canvas_code,a.customer_code, product_code,product_name,sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(start_date_week1)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_periode)) & "') ,b.quantity,0)) as qty_current_week, " & _
                                                "sum(if((day(a.credit_note_date) >= '" & Microsoft.VisualBasic.Day(CDate(start_date_week1)) & "' AND day(a.credit_note_date) <= '" & Microsoft.VisualBasic.Day(CDate(end_date_periode)) & "') ,b.total ,0)) as amount_current_week, " & _
                                                "sum(b.quantity) as qty_current_month, sum(b.total) as amount_current_month from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor " & _
                                                "and (a.credit_note_date >= '" & start_date_week1 & "' and a.credit_note_date <= '" & end_date_periode & "') " & sql_group & " ) as tbl2"
                                    End If
                                    cmd = New MySqlCommand(commandsql, conn)
                                    dr = cmd.ExecuteReader
                                    dr.Close()
                                    cmd.Dispose()

                                    ' For "All", periode and ket_limit carry the same "start -
                                    ' end" pair, with different prefixes.
                                    periode = "All , " & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3)
                                    ket_limit = ComboBox2.Text & " , " & Split(validasi_date, "|")(2) & " - " & Split(validasi_date, "|")(3)

                                End If
                            End If
                        End If
                    End If
                End If

                ' The staging writes are finished. The grid query below is run through
                ' execute_commandsql, not through the command objects used above.
                conn.Close()
                ' The grid gets the same status filter as the staging sales insert. The column is
                ' unprefixed here because the grid reads a single table. When the tag is 4, no
                ' status condition is added.
                If ToolStripComboBox1.Tag <> 4 Then
                    If where_clause = "" Then
                        where_clause = where_clause & " status_actual_of_sales = '" & ToolStripComboBox1.Tag & "'"
                    Else
                        where_clause = where_clause & " and status_actual_of_sales = '" & ToolStripComboBox1.Tag & "'"
                    End If
                End If
                ' The grid setup is called before the paged query is run.
                Call DataGrid_datafield()

                If where_clause <> "" Then
                    ' Example: ASM code A01 with Week 1 and tag 1 gives " where  asm_code = 'A01'
                    ' and (deli_date >= '...' and deli_date <= '...')  and status_actual_of_sales
                    ' = '1'". With no conditions at all, the query is unfiltered.
                    where_clause = " where " & where_clause
                End If
                'execute query dengan limit
                commandsql_umum = "select * from entry_actual_of_sales " & where_clause & " order by no_order,deli_date asc "
                ' The base query is stored in commandsql_umum without a LIMIT, so the offset and
                ' page size can be changed separately. Example: limit_awal 0 with interval 25
                ' gives "limit 0,25", the first 25 rows.
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                End If
                ' The count uses the same where_clause, so it counts exactly the rows that the
                ' paged query pages through. The ORDER BY does not change the single count row.
                commandsql_umumqount = "select count(*) from entry_actual_of_sales " & where_clause & " order by no_order,deli_date asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
                ' which_condition is reset to "1" before it is placed in the print description.
                which_condition = "1"
                ' The print-choice dialog is modal. Its two radio labels are set before it is
                ' shown, and its value is read after it closes.
                formvalue = New pilihan_cetak
                formvalue.RadioButton1.Text = "Not Show Detail"
                formvalue.RadioButton2.Text = "Show Detail"
                formvalue.ShowDialog()

                ' An empty value means no report is opened. The grid and the staging table keep
                ' the results of this run.
                If formvalue.value <> "" Then
                    ' The grouping is read again from ComboBox1, so the report chosen here matches
                    ' the grouping the staging rows were built with, unless the combo changed in
                    ' between.
                    sales_channel = ComboBox1.Text
                    If sales_channel = "Product" Then
                        If formvalue.value = "1" Then
                            ' The description has seven pipe-separated fields: title, report path,
                            ' an empty field, 5, periode, ket_limit and which_condition. Example:
                            ' Week 1 summary gives "Print Of Sales Analysis by
                            ' Product|<path>report_sales_analysis_product_set.rpt||5|1 , S -
                            ' E1|<ComboBox2> , S - E|1". A value other than "1" or "2" leaves Tag
                            ' unchanged, but the dialog is still shown.
                            form_cetak.Tag = "Print Of Sales Analysis by Product" & "|" & App_Path() & "report_sales_analysis_product_set.rpt" & "||5|" & periode & "|" & ket_limit & "|" & which_condition
                        ElseIf formvalue.value = "2" Then
                            form_cetak.Tag = "Print Of Sales Analysis by Product" & "|" & App_Path() & "report_sales_analysis_product_item.rpt" & "||5|" & periode & "|" & ket_limit & "|" & which_condition
                        End If
                        form_cetak.ShowDialog()
                    ElseIf sales_channel = "Salesperson" Then
                        ' Each salesperson kind has its own summary and detail report, named by
                        ' the suffix _asm, _tm, _db, _twoinone, _pd or _canvas. If ComboBox4 holds
                        ' none of these texts, no print dialog is shown.
                        sales_person = ComboBox4.Text
                        If sales_person = "ASM" Then
                            If formvalue.value = "1" Then
                                ' The ASM summary report. The other salesperson kinds below build
                                ' the same seven fields and differ only in the report file name.
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_set_asm.rpt" & "||5|" & periode & "|" & ket_limit & "|" & which_condition
                            ElseIf formvalue.value = "2" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_item_asm.rpt" & "||5|" & periode & "|" & ket_limit & "|" & which_condition
                            End If
                            form_cetak.ShowDialog()
                        ElseIf sales_person = "TM" Then
                            If formvalue.value = "1" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_set_tm.rpt" & "||5|" & periode & "|" & ket_limit & "|" & which_condition
                            ElseIf formvalue.value = "2" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_item_tm.rpt" & "||5|" & periode & "|" & ket_limit & "|" & which_condition
                            End If
                            form_cetak.ShowDialog()
                        ElseIf sales_person = "DB" Then
                            If formvalue.value = "1" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_set_db.rpt" & "||5|" & periode & "|" & ket_limit & "|" & which_condition
                            ElseIf formvalue.value = "2" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_item_db.rpt" & "||5|" & periode & "|" & ket_limit & "|" & which_condition
                            End If
                            form_cetak.ShowDialog()
                        ElseIf sales_person = "TwoinOne" Then
                            If formvalue.value = "1" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_set_twoinone.rpt" & "||5|" & periode & "|" & ket_limit & "|" & which_condition
                            ElseIf formvalue.value = "2" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_item_twoinone.rpt" & "||5|" & periode & "|" & ket_limit & "|" & which_condition
                            End If
                            form_cetak.ShowDialog()
                        ElseIf sales_person = "PD" Then
                            If formvalue.value = "1" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_set_pd.rpt" & "||5|" & periode & "|" & ket_limit & "|" & which_condition
                            ElseIf formvalue.value = "2" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_item_pd.rpt" & "||5|" & periode & "|" & ket_limit & "|" & which_condition
                            End If
                            form_cetak.ShowDialog()
                        ElseIf sales_person = "Canvas" Then
                            If formvalue.value = "1" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_set_canvas.rpt" & "||5|" & periode & "|" & ket_limit & "|" & which_condition
                            ElseIf formvalue.value = "2" Then
                                form_cetak.Tag = "Print Of Sales Analysis by Salesperson" & "|" & App_Path() & "report_sales_analysis_salesperson_item_canvas.rpt" & "||5|" & periode & "|" & ket_limit & "|" & which_condition
                            End If
                            form_cetak.ShowDialog()
                        End If
                    ElseIf sales_channel = "Area" Then
                        ' Provinsi and Kabupaten share one pair of area reports, which matches the
                        ' shared grouping columns of the staging rows.
                        If formvalue.value = "1" Then
                            form_cetak.Tag = "Print Of Sales Analysis by Area" & "|" & App_Path() & "report_sales_analysis_area_set.rpt" & "||5|" & periode & "|" & ket_limit & "|" & which_condition
                        ElseIf formvalue.value = "2" Then
                            form_cetak.Tag = "Print Of Sales Analysis by Area" & "|" & App_Path() & "report_sales_analysis_area_item.rpt" & "||5|" & periode & "|" & ket_limit & "|" & which_condition
                        End If
                        form_cetak.ShowDialog()
                    ElseIf sales_channel = "Customer" Then
                        If formvalue.value = "1" Then
                            ' Customer summary and detail reports, built with the same seven-field
                            ' description as the other groupings.
                            form_cetak.Tag = "Print Of Sales Analysis by Customer" & "|" & App_Path() & "report_sales_analysis_customer_set.rpt" & "||5|" & periode & "|" & ket_limit & "|" & which_condition
                        ElseIf formvalue.value = "2" Then
                            form_cetak.Tag = "Print Of Sales Analysis by Customer" & "|" & App_Path() & "report_sales_analysis_customer_item.rpt" & "||5|" & periode & "|" & ket_limit & "|" & which_condition
                        End If
                        ' As in the other branches, the dialog opens even when the value matched
                        ' neither "1" nor "2". In that case form_cetak keeps whatever Tag it held
                        ' before.
                        form_cetak.ShowDialog()
                    End If
                End If
            End If

        End If

    End Sub
End Class
