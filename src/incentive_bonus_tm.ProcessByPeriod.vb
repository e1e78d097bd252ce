Imports MySql.Data.MySqlClient
Partial Public Class incentive_bonus_tm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds both list views on every click and then runs the checked sections in order:
    ''' incentive, bonus of the period, bonus of the year, and finally the ListView2 totals. The
    ''' order matters. The later sections look up ListView2 rows by TM code and update them when an
    ''' earlier section created them, and the final pass sums whatever columns the sections filled.
    ''' A section is skipped entirely when ComboBox1 is empty, so with nothing chosen the handler
    ''' only clears the views.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' i mirrors ListView1's indexing. Before a section's title row is added, i equals
        ' ListView1.Items.Count, so ListView1.Items(i) is that title row. After that, every data
        ' row is added right after i is incremented, so Items(i) is always the newest row. Bold
        ' fonts, colours, the yearly interval indices and the copies into ListView2 all rely on
        ' this, so any new Add in this handler has to move i in step.
        Dim i As Integer = 0
        ' status tells later sections who owns the ListView2 rows. It is 0 until a section creates
        ' rows itself, 3 after the bonus-of-the-period section did, and 6 after the yearly section
        ' did. With rows present and status 0, or set by another section, a later section searches
        ' rows by TM code and fills only its own columns instead of appending new rows.
        Dim status As Byte = 0
        ' Both views are emptied so that i, which starts at 0, lines up with ListView1's indices
        ' again; rows left from an earlier click would shift every index-based read below.
        ListView1.Items.Clear()
        ListView2.Items.Clear()

        ' The period is rejected only when the first picker falls on a later calendar day than the
        ' second. Equal values skip the test, and a first value that is later only by time of day
        ' passes because both short date strings match. Example: 05/03 08:00 against 05/03 07:00
        ' compares greater but passes, while 06/03 against 05/03 shows the message and returns
        ' before any query runs.
        If DateTime.Compare(DateTimePicker1.Value, DateTimePicker2.Value) <> 0 Then
            If DateTime.Compare(DateTimePicker1.Value, DateTimePicker2.Value) > 0 Then
                If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then
                Else
                    MsgBox("Please Check Credit Note Date Period (The first date is greater than the second date)", MsgBoxStyle.Information, "Information")
                    Exit Sub
                End If
            End If
        End If

        ' Incentive section. For each TM it lists the products with sales or credit notes in the
        ' period. It pays a per-item incentive from scheme_incentive_tm when the TM's overall
        ' achievement percentage satisfies a scheme row of that product, then writes a total row
        ' and the ListView2 summary.
        If CheckBox1.Checked Then
            If ComboBox1.Text <> "" Then
                ' cmd and dr drive the outer query on conn3, cmd1 and dr1 the per-TM queries on
                ' conn, and cmd2 and dr2 the per-product queries on conn2. Readers on different
                ' levels are open at the same time, so each level keeps to its own connection.
                Dim cmd, cmd1, cmd2 As MySqlCommand
                Dim dr, dr1, dr2 As MySqlDataReader

                Dim penjualan, cn, produk_penjualan As String

                ' total_sales_tm and total_cn_tm hold the TM-wide sums for the period. The query
                ' loops only assign them when a row comes back, so a TM without sales or credit
                ' notes keeps whatever was there before. For that reason they are cleared at the
                ' end of each TM pass.
                Dim total_sales_tm As Double = 0
                Dim total_cn_tm As Double = 0
                Dim count_of_item_sales_tm As Integer = 0
                Dim total_sales_product_tm As Double = 0
                Dim count_of_item_cn_tm As Integer = 0
                Dim total_cn_product_tm As Double = 0
                ' incentive_bonus adds up the incentive amounts paid on the current TM's product
                ' rows. It is printed in the TM's total row and ListView2 row and then cleared for
                ' the next TM.
                Dim incentive_bonus As Double = 0
                Dim is_available_incentive As Boolean

                ' incentive is the target taken from scheme_incentive_tm_target and is the divisor
                ' of every achievement percentage: (sales - credit notes) / incentive * 100. It
                ' stays 0 when no target row exists. In that case the Double division yields
                ' Infinity for a positive net, negative Infinity for a negative net and NaN for a
                ' zero net, and NaN fails every comparison below.
                Dim incentive As Double = 0

                ' Title row of the section. i equals the row count here, so the bold font set
                ' through Items(i) lands on this row.
                item = ListView1.Items.Add("Incentive [ " & DateTimePicker1.Value.Date & " - " & DateTimePicker2.Value.Date & " ] :")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' Header row whose eleven texts fix the column layout that every product and total
                ' row follows: TM code, TM name, product code, product name, sold item count,
                ' sales total, credit-note item count, credit-note total, achievement, incentive
                ' per item and incentive amount. The increment after it makes Items(i) the header
                ' for the colours.
                item = ListView1.Items.Add("TM Code")
                item.SubItems.Add("TM Name")
                item.SubItems.Add("Product Code ")
                item.SubItems.Add("Product Name")
                item.SubItems.Add("Count Of Item")
                item.SubItems.Add("Total Of Sales")
                item.SubItems.Add("Count Of CN Item")
                item.SubItems.Add("Total Of CN")
                item.SubItems.Add("Total Of Achievement")
                item.SubItems.Add("Incentive @ Product")
                item.SubItems.Add("Total Incentive")
                i = i + 1
                ListView1.Items(i).BackColor = Color.BlueViolet
                ListView1.Items(i).ForeColor = Color.White
                ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' The literal "all" walks every sales_tm row ordered by kode_tm; any other text is
                ' taken as a single TM code, with Label2 supplying the name in that branch.
                If ComboBox1.Text = "all" Then
                    ' conn3 is opened only when it is not already open, because calling Open on an
                    ' open connection throws; a connection left open elsewhere is simply reused.
                    If conn3.State = ConnectionState.Open Then
                    Else
                        conn3.Open()
                    End If

                    ' Only the first row for the chosen incentive_number is read. Its incentive
                    ' column is read as text and converted with CDbl, which parses with the
                    ' current culture, so the stored text has to match that culture's number
                    ' format.
                    cmd = New MySqlCommand("select * from scheme_incentive_tm_target where incentive_number = @incentive_number ", conn3)
                    cmd.Parameters.AddWithValue("@incentive_number", ComboBox5.Text)
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        incentive = CDbl(dr.GetString("incentive"))
                    Else
                        incentive = 0
                    End If
                    dr.Close()
                    cmd.Dispose()

                    ' Outer TM loop. dr stays open on conn3 for the whole loop, which is why every
                    ' nested query here goes through conn or conn2, and why conn3 is closed only
                    ' after dr.
                    cmd = New MySqlCommand("select * from sales_tm order by kode_tm", conn3)
                    dr = cmd.ExecuteReader
                    Do While dr.Read

                        'SELL OUT TM 
                        If conn.State = ConnectionState.Open Then
                        Else
                            conn.Open()
                        End If
                        ' Sums b.total over sales lines whose header has status_actual_of_sales
                        ' '1' and a deli_date inside both picked dates inclusive. The dates go in
                        ' as quoted text from toSQLDate while the TM code is a parameter. Grouping
                        ' by tm_code yields one row, or none when the TM sold nothing in the
                        ' period.
                        penjualan = "select sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  (a.deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and a.deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "') and tm_code = @tm_code group by tm_code "
                        cmd1 = New MySqlCommand(penjualan, conn)
                        cmd1.Parameters.AddWithValue("@tm_code", dr.GetString("kode_tm"))
                        dr1 = cmd1.ExecuteReader
                        Do While dr1.Read
                            ' The sum arrives as text and is converted on assignment to the
                            ' Double. With no row the body never runs and the previous value
                            ' stays, which the reset at the end of the TM pass covers.
                            total_sales_tm = dr1.GetString("total_penjualan")
                        Loop
                        dr1.Close()
                        cmd1.Dispose()

                        'CN TM
                        cn = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.tm_code = @tm_code and (credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "') group by a.tm_code "
                        ' Credit-note total of the TM, joining entry_credit_notes to its items on
                        ' nomor and filtering credit_note_date on the same inclusive range.
                        ' GetDouble reads the sum directly, and with no credit notes the grouped
                        ' query returns no row and the value stays 0.
                        cmd1 = New MySqlCommand(cn, conn)
                        cmd1.Parameters.AddWithValue("@tm_code", dr.GetString("kode_tm"))
                        dr1 = cmd1.ExecuteReader
                        Do While dr1.Read
                            total_cn_tm = dr1.GetDouble("total_cn")
                        Loop
                        dr1.Close()
                        cmd1.Dispose()

                        ' Product list of the TM: products on status-'1' sales in the period,
                        ' united with products on status-'1' credit notes in the period. UNION
                        ' drops rows identical in both halves, so a product with both sales and
                        ' credit notes appears once when both halves return the same name. A
                        ' product with only credit notes still gets a row, so returns show up even
                        ' without sales.
                        produk_penjualan = "select tm_code, product_code, product_name from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  a.status_actual_of_sales = '1' and (a.deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and a.deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "') and tm_code = @tm_code group by tm_code,product_code union select tm_code, product_code, product_name from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor and a.status = '1' and (a.credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and a.credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "') and tm_code = @tm_code group by tm_code,product_code "
                        cmd1 = New MySqlCommand(produk_penjualan, conn)
                        cmd1.Parameters.AddWithValue("@tm_code", dr.GetString("kode_tm"))
                        dr1 = cmd1.ExecuteReader
                        Do While dr1.Read
                            ' i is advanced before the Add so it indexes the product row about to
                            ' be created.
                            i = i + 1
                            item = ListView1.Items.Add(dr1.GetString("tm_code"))
                            ' The TM name comes from the outer sales_tm reader, while the product
                            ' code and name come from the product list reader.
                            item.SubItems.Add(dr.GetString("nama_tm"))
                            item.SubItems.Add(dr1.GetString("product_code"))
                            item.SubItems.Add(dr1.GetString("product_name"))

                            ' conn2 is closed after every product, so it is reopened here for each
                            ' product.
                            If conn2.State = ConnectionState.Open Then
                            Else
                                conn2.Open()
                            End If
                            ' The flag is reused three times per product. It first marks whether
                            ' the sales query returned a row, then the credit-note query, then
                            ' whether a scheme row matched, and it is reset before each use. The
                            ' three counters are cleared so a product without rows shows and uses
                            ' zeros rather than the previous product's figures.
                            is_available_incentive = False
                            count_of_item_sales_tm = 0
                            total_sales_product_tm = 0

                            'SELL OUT TM PER PRODUCT
                            Dim sell_out_tm_per_product As String = "select tm_code, product_code, product_name, sum(b.quantity) as jumlah_item,sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  a.status_actual_of_sales = '1' and (a.deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and a.deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "') and tm_code = @tm_code and b.product_code = @product_code group by tm_code,product_code "
                            ' Per-product sales of the TM: quantity sum and total sum, with the
                            ' same status and date filters as the TM total. It runs on conn2
                            ' because dr1 still holds conn, and the grouping returns at most one
                            ' row.
                            cmd2 = New MySqlCommand(sell_out_tm_per_product, conn2)
                            cmd2.Parameters.AddWithValue("@tm_code", dr.GetString("kode_tm"))
                            cmd2.Parameters.AddWithValue("@product_code", dr1.GetString("product_code"))
                            dr2 = cmd2.ExecuteReader
                            Do While dr2.Read
                                is_available_incentive = True
                                ' Columns 4 and 5 receive the item count and the formatted sales
                                ' total. The count is also kept in count_of_item_sales_tm for the
                                ' incentive multiplication further down.
                                item.SubItems.Add(dr2.GetString("jumlah_item"))
                                count_of_item_sales_tm = dr2.GetString("jumlah_item")
                                item.SubItems.Add(format_currency(dr2.GetString("total_penjualan")))
                                total_sales_product_tm = dr2.GetString("total_penjualan")
                            Loop
                            dr2.Close()
                            cmd2.Dispose()
                            ' Without a sales row, columns 4 and 5 get "0" so the cells after them
                            ' keep their positions.
                            If is_available_incentive = False Then
                                item.SubItems.Add("0")
                                item.SubItems.Add("0")
                            End If

                            ' The same flag and counters are now prepared for the credit-note
                            ' step, so a product without credit notes uses 0 returned items.
                            is_available_incentive = False
                            count_of_item_cn_tm = 0
                            total_cn_product_tm = 0

                            'CN PER PRODUCCT TM 
                            Dim cn_tm_per_product As String
                            ' Quantity and total of this product on the TM's credit notes with
                            ' status '1' inside the period. The grouping by TM and product returns
                            ' at most one row.
                            cn_tm_per_product = "select sum(b.quantity) as jumlah_item,sum(b.total) as total_cn  from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.tm_code = @tm_code and (a.credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and a.credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "') and b.product_code = @product_code and a.status = '1' group by a.tm_code,b.product_code"
                            cmd2 = New MySqlCommand(cn_tm_per_product, conn2)
                            cmd2.Parameters.AddWithValue("@tm_code", dr.GetString("kode_tm"))
                            cmd2.Parameters.AddWithValue("@product_code", dr1.GetString("product_code"))
                            dr2 = cmd2.ExecuteReader
                            Do While dr2.Read
                                is_available_incentive = True
                                ' count_of_item_cn_tm is later subtracted from the sold count, so
                                ' returned items reduce the quantity the incentive is paid on.
                                ' Example: 40 sold and 5 returned give 35 paid items.
                                count_of_item_cn_tm = dr2.GetString("jumlah_item")
                                item.SubItems.Add(count_of_item_cn_tm)
                                item.SubItems.Add(format_currency(dr2.GetString("total_cn")))
                                total_cn_product_tm = dr2.GetString("total_cn")
                            Loop
                            dr2.Close()
                            cmd2.Dispose()
                            ' No credit notes for the product: columns 6 and 7 become "0".
                            If is_available_incentive = False Then
                                item.SubItems.Add("0")
                                item.SubItems.Add("0")
                            End If

                            ' From here on the flag means a scheme row matched; when none matches,
                            ' three placeholder cells are added after the loop.
                            is_available_incentive = False

                            'CHECK SCHEME
                            Dim scheme_str As String

                            ' Scheme rows are selected by the incentive number in ComboBox5 and
                            ' the product code. They are read in the order MySQL returns them,
                            ' with no ORDER BY, and the first row whose rule matches ends the loop
                            ' through Exit Do, so overlapping ranges pay only once per product.
                            scheme_str = "select * from scheme_incentive_tm where incentive_number = @incentive_number and product = @product_code "
                            cmd2 = New MySqlCommand(scheme_str, conn2)
                            cmd2.Parameters.AddWithValue("@incentive_number", ComboBox5.Text)
                            cmd2.Parameters.AddWithValue("@product_code", dr1.GetString("product_code"))
                            dr2 = cmd2.ExecuteReader
                            Do While dr2.Read

                                Dim operator_str As String
                                ' operator decides how the achievement percentage is compared with
                                ' mulai_achievement and sampai_achievement. The percentage is
                                ' always the TM-wide figure, so every product of a TM is judged
                                ' against the same number; only the paid item count differs per
                                ' product. An operator text other than the five handled below
                                ' never matches.
                                operator_str = dr2.GetString("operator")

                                ' '<' needs the percentage strictly between mulai_achievement and
                                ' sampai_achievement. Example: sales 115,000,000, credit notes
                                ' 5,000,000 and target 100,000,000 give 110. A row 100–120
                                ' matches, but a row 110–120 does not, because 110 is not strictly
                                ' above 110.
                                If operator_str = "<" Then
                                    If ((total_sales_tm - total_cn_tm) / incentive * 100) > dr2.GetDouble("mulai_achievement") And ((total_sales_tm - total_cn_tm) / incentive * 100) < dr2.GetDouble("sampai_achievement") Then
                                        item.SubItems.Add("")
                                        ' Column 8 stays empty on product rows. Column 9 shows the
                                        ' per-item incentive and column 10 that incentive times
                                        ' sold minus returned items. Example: 2,000 per item with
                                        ' 35 net items gives 70,000, which is also added to
                                        ' incentive_bonus.
                                        item.SubItems.Add(format_currency(dr2.GetString("incentive")))
                                        item.SubItems.Add(format_currency(Convert.ToDouble(dr2.GetString("incentive")) * (count_of_item_sales_tm - count_of_item_cn_tm)))
                                        incentive_bonus += Convert.ToDouble(dr2.GetString("incentive")) * (count_of_item_sales_tm - count_of_item_cn_tm)
                                        is_available_incentive = True
                                        Exit Do
                                    End If
                                ElseIf operator_str = ">" Then
                                    ' '>' ignores mulai_achievement and pays when the percentage
                                    ' is strictly above sampai_achievement. With a zero target, a
                                    ' positive net makes the percentage Infinity, which passes any
                                    ' finite bound.
                                    If ((total_sales_tm - total_cn_tm) / incentive * 100) > dr2.GetDouble("sampai_achievement") Then
                                        item.SubItems.Add("")
                                        item.SubItems.Add(format_currency(dr2.GetString("incentive")))
                                        item.SubItems.Add(format_currency(Convert.ToDouble(dr2.GetString("incentive")) * (count_of_item_sales_tm - count_of_item_cn_tm)))
                                        incentive_bonus += Convert.ToDouble(dr2.GetString("incentive")) * (count_of_item_sales_tm - count_of_item_cn_tm)
                                        is_available_incentive = True
                                        Exit Do
                                    End If
                                ElseIf operator_str = "<=" Then
                                    ' '<=' is the inclusive range test: both bounds count as
                                    ' inside. Example: at exactly 120 percent, a row 100–120
                                    ' matches here but would not match under '<'.
                                    If ((total_sales_tm - total_cn_tm) / incentive * 100) >= dr2.GetDouble("mulai_achievement") And ((total_sales_tm - total_cn_tm) / incentive * 100) <= dr2.GetDouble("sampai_achievement") Then
                                        item.SubItems.Add("")
                                        item.SubItems.Add(format_currency(dr2.GetString("incentive")))
                                        item.SubItems.Add(format_currency(Convert.ToDouble(dr2.GetString("incentive")) * (count_of_item_sales_tm - count_of_item_cn_tm)))
                                        incentive_bonus += Convert.ToDouble(dr2.GetString("incentive")) * (count_of_item_sales_tm - count_of_item_cn_tm)
                                        is_available_incentive = True
                                        Exit Do
                                    End If
                                ElseIf operator_str = ">=" Then
                                    ' '>=' pays at or above sampai_achievement and ignores
                                    ' mulai_achievement. Example: 120 percent matches a row whose
                                    ' sampai_achievement is 120.
                                    If ((total_sales_tm - total_cn_tm) / incentive * 100) >= dr2.GetDouble("sampai_achievement") Then
                                        item.SubItems.Add("")
                                        item.SubItems.Add(format_currency(dr2.GetString("incentive")))
                                        item.SubItems.Add(format_currency(Convert.ToDouble(dr2.GetString("incentive")) * (count_of_item_sales_tm - count_of_item_cn_tm)))
                                        incentive_bonus += Convert.ToDouble(dr2.GetString("incentive")) * (count_of_item_sales_tm - count_of_item_cn_tm)
                                        is_available_incentive = True
                                        Exit Do
                                    End If
                                ElseIf operator_str = "=" Then
                                    ' '=' matches only when the Double percentage equals either
                                    ' bound exactly. A computed 99.9999 does not match a bound of
                                    ' 100, so this rule suits only percentages that come out
                                    ' exact.
                                    If ((total_sales_tm - total_cn_tm) / incentive * 100) = dr2.GetDouble("mulai_achievement") Or ((total_sales_tm - total_cn_tm) / incentive * 100) = dr2.GetDouble("sampai_achievement") Then
                                        item.SubItems.Add("")
                                        item.SubItems.Add(format_currency(dr2.GetString("incentive")))
                                        item.SubItems.Add(format_currency(Convert.ToDouble(dr2.GetString("incentive")) * (count_of_item_sales_tm - count_of_item_cn_tm)))
                                        incentive_bonus += Convert.ToDouble(dr2.GetString("incentive")) * (count_of_item_sales_tm - count_of_item_cn_tm)
                                        is_available_incentive = True
                                        Exit Do
                                    End If
                                End If

                            Loop
                            ' The scheme reader is closed before conn2 so the connection is
                            ' released with no open reader; conn2 is reopened for the next
                            ' product.
                            dr2.Close()
                            cmd2.Dispose()
                            conn2.Close()

                            ' No scheme row matched: columns 8 to 10 get an empty cell and two
                            ' zeros, so the row keeps the eleven-column width of a matched row.
                            If is_available_incentive = False Then
                                item.SubItems.Add("")
                                item.SubItems.Add("0")
                                item.SubItems.Add("0")
                            End If
                        Loop

                        ' A total row and a ListView2 summary are written only when the TM had
                        ' sales in the period. A TM with only credit notes keeps its product rows
                        ' but gets neither, and the later sections then find no ListView2 row
                        ' carrying its code.
                        If total_sales_tm <> 0 Then

                            i = i + 1
                            item = ListView1.Items.Add(dr.GetString("kode_tm"))
                            item.SubItems.Add(dr.GetString("nama_tm"))
                            item.SubItems.Add("")
                            item.SubItems.Add("Total All")
                            item.SubItems.Add("")
                            item.SubItems.Add(format_currency(total_sales_tm))
                            item.SubItems.Add("")
                            item.SubItems.Add(format_currency(total_cn_tm))
                            ' Achievement column: net sales, meaning sales minus credit notes,
                            ' followed by its percentage of the incentive target with two decimals
                            ' in the current culture's format. Example: net 110,000,000 on a
                            ' 100,000,000 target shows the formatted amount followed by 110
                            ' percent.
                            item.SubItems.Add(format_currency(total_sales_tm - total_cn_tm) & " [" & FormatNumber(((total_sales_tm - total_cn_tm) / incentive * 100), 2, , , TriState.True) & "%]")
                            item.SubItems.Add("")
                            item.SubItems.Add(format_currency(incentive_bonus))

                            ' ListView2 row for the TM: code, name and the incentive total in
                            ' column 2, then seven blanks for columns 3 to 9. The
                            ' bonus-of-the-period section fills columns 4 to 6, the yearly section
                            ' column 8, and the final pass column 9.
                            item2 = ListView2.Items.Add(dr.GetString("kode_tm"))
                            item2.SubItems.Add(dr.GetString("nama_tm"))
                            item2.SubItems.Add(format_currency(incentive_bonus))
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")

                            ' i points at the total row here because it was incremented right
                            ' before that row was added.
                            ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                            ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)

                        End If
                        ' dr1 is the product reader, already read to its end. conn is closed per
                        ' TM and reopened at the top of the next pass.
                        dr1.Close()
                        cmd1.Dispose()
                        conn.Close()
                        ' Per-TM accumulators are cleared so the next TM starts from zero even
                        ' when its queries return no rows.
                        incentive_bonus = 0
                        total_sales_tm = 0
                        total_cn_tm = 0

                    Loop
                    ' The outer reader is closed before conn3 so the connection is closed with no
                    ' reader left open on it.
                    dr.Close()
                    cmd.Dispose()
                    conn3.Close()
                Else
                    ' Single-TM branch. It repeats the steps for the code in ComboBox1 and takes
                    ' the TM name from Label2, since no sales_tm row is read here.
                    If conn3.State = ConnectionState.Open Then
                    Else
                        conn3.Open()
                    End If

                    ' Target read as in the all-TM branch; conn3 is closed straight after because
                    ' no outer reader is needed here.
                    cmd = New MySqlCommand("select * from scheme_incentive_tm_target where incentive_number = @incentive_number ", conn3)
                    cmd.Parameters.AddWithValue("@incentive_number", ComboBox5.Text)
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        incentive = CDbl(dr.GetString("incentive"))
                    Else
                        incentive = 0
                    End If
                    dr.Close()
                    cmd.Dispose()
                    conn3.Close()

                    ' conn is opened only when closed and serves the TM totals and the product
                    ' list reader.
                    If conn.State = ConnectionState.Open Then
                    Else
                        conn.Open()
                    End If
                    ' Sales total of the one TM over the period, with the same status and date
                    ' filters as in the all-TM branch.
                    penjualan = "select sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  (a.deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and a.deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "') and tm_code = @tm_code group by tm_code "
                    cmd1 = New MySqlCommand(penjualan, conn)
                    cmd1.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                    dr1 = cmd1.ExecuteReader
                    Do While dr1.Read
                        ' Text converted on assignment; with no sales the variable keeps its
                        ' initial 0.
                        total_sales_tm = dr1.GetString("total_penjualan")
                    Loop
                    dr1.Close()
                    cmd1.Dispose()

                    'CN TM
                    cn = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.tm_code = @tm_code and (a.credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and a.credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "') group by a.tm_code "
                    ' Credit-note total of the TM over the same inclusive date range; with none
                    ' the value stays 0.
                    cmd1 = New MySqlCommand(cn, conn)
                    cmd1.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                    dr1 = cmd1.ExecuteReader
                    Do While dr1.Read
                        total_cn_tm = dr1.GetDouble("total_cn")
                    Loop
                    dr1.Close()
                    cmd1.Dispose()

                    ' The product list here comes from sales rows only, grouped by TM and product,
                    ' so a product with credit notes but no sales in the period gets no row in
                    ' this branch.
                    produk_penjualan = "select tm_code, product_code, product_name, sum(b.quantity) as jumlah_item,sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  (a.deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and a.deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "') and tm_code = @tm_code group by tm_code,product_code "
                    cmd1 = New MySqlCommand(produk_penjualan, conn)
                    cmd1.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                    dr1 = cmd1.ExecuteReader
                    Do While dr1.Read
                        i = i + 1
                        item = ListView1.Items.Add(dr1.GetString("tm_code"))
                        ' Label2.Text stands in the name column because this branch reads no
                        ' sales_tm row.
                        item.SubItems.Add(Label2.Text)
                        item.SubItems.Add(dr1.GetString("product_code"))
                        item.SubItems.Add(dr1.GetString("product_name"))

                        ' conn2 is opened per product because it is closed after each scheme check
                        ' below.
                        If conn2.State = ConnectionState.Open Then
                        Else
                            conn2.Open()
                        End If
                        is_available_incentive = False
                        count_of_item_sales_tm = 0
                        total_sales_product_tm = 0

                        ' Per-product quantity and sales total for the one TM, on conn2 while dr1
                        ' keeps conn busy.
                        Dim sell_out_tm_per_product As String = "select tm_code, product_code, product_name, sum(b.quantity) as jumlah_item,sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and (a.deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and a.deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "') and tm_code = @tm_code and b.product_code = @product_code group by tm_code,product_code "
                        cmd2 = New MySqlCommand(sell_out_tm_per_product, conn2)
                        cmd2.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                        cmd2.Parameters.AddWithValue("@product_code", dr1.GetString("product_code"))
                        dr2 = cmd2.ExecuteReader
                        Do While dr2.Read
                            is_available_incentive = True
                            item.SubItems.Add(dr2.GetString("jumlah_item"))
                            ' The sold count is kept for the incentive amount: sold items minus
                            ' returned items, times the per-item incentive.
                            count_of_item_sales_tm = dr2.GetString("jumlah_item")
                            item.SubItems.Add(format_currency(dr2.GetString("total_penjualan")))
                            total_sales_product_tm = dr2.GetString("total_penjualan")
                        Loop
                        dr2.Close()
                        cmd2.Dispose()
                        ' No sales row for the product: two "0" cells keep the columns aligned.
                        If is_available_incentive = False Then
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                        End If

                        is_available_incentive = False
                        count_of_item_cn_tm = 0
                        total_cn_product_tm = 0

                        'CN PER PRODUCCT TM 
                        Dim cn_tm_per_product As String
                        ' Credit notes with status '1' for this product in the period; with no
                        ' row, both counters stay at 0 and two "0" cells are added.
                        cn_tm_per_product = "select sum(b.quantity) as jumlah_item,sum(b.total) as total_cn  from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.tm_code = @tm_code and (a.credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and a.credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "') and b.product_code = @product_code and a.status = '1' group by a.tm_code,b.product_code"
                        cmd2 = New MySqlCommand(cn_tm_per_product, conn2)
                        cmd2.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                        cmd2.Parameters.AddWithValue("@product_code", dr1.GetString("product_code"))
                        dr2 = cmd2.ExecuteReader
                        Do While dr2.Read
                            is_available_incentive = True
                            count_of_item_cn_tm = dr2.GetString("jumlah_item")
                            item.SubItems.Add(count_of_item_cn_tm)
                            item.SubItems.Add(format_currency(dr2.GetString("total_cn")))
                            total_cn_product_tm = dr2.GetString("total_cn")
                        Loop
                        dr2.Close()
                        cmd2.Dispose()
                        If is_available_incentive = False Then
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                        End If

                        is_available_incentive = False

                        'CHECK SCHEME
                        Dim scheme_str As String

                        ' Scheme rows for the chosen incentive_number and product; the first
                        ' matching row ends the loop, so overlapping rows pay once.
                        scheme_str = "select * from scheme_incentive_tm where incentive_number = @incentive_number and product = @product_code "
                        cmd2 = New MySqlCommand(scheme_str, conn2)
                        cmd2.Parameters.AddWithValue("@incentive_number", ComboBox5.Text)
                        cmd2.Parameters.AddWithValue("@product_code", dr1.GetString("product_code"))
                        dr2 = cmd2.ExecuteReader
                        Do While dr2.Read

                            Dim operator_str As String
                            operator_str = dr2.GetString("operator")

                            ' Same rules as in the all-TM branch: '<' is a strict range, '>' is
                            ' strictly above sampai_achievement, '<=' is an inclusive range, '>='
                            ' is at or above sampai_achievement, and '=' is equality with either
                            ' bound. The percentage is the TM-wide one, so every product uses the
                            ' same figure.
                            If operator_str = "<" Then
                                If ((total_sales_tm - total_cn_tm) / incentive * 100) > dr2.GetDouble("mulai_achievement") And ((total_sales_tm - total_cn_tm) / incentive * 100) < dr2.GetDouble("sampai_achievement") Then
                                    item.SubItems.Add("")
                                    item.SubItems.Add(format_currency(dr2.GetString("incentive")))
                                    item.SubItems.Add(format_currency(Convert.ToDouble(dr2.GetString("incentive")) * (count_of_item_sales_tm - count_of_item_cn_tm)))
                                    incentive_bonus += Convert.ToDouble(dr2.GetString("incentive")) * (count_of_item_sales_tm - count_of_item_cn_tm)
                                    is_available_incentive = True
                                    Exit Do
                                End If
                            ElseIf operator_str = ">" Then
                                ' Example: net 250,000,000 on a 100,000,000 target gives 250
                                ' percent, so a '>' row with sampai_achievement 200 pays, whatever
                                ' its mulai_achievement.
                                If ((total_sales_tm - total_cn_tm) / incentive * 100) > dr2.GetDouble("sampai_achievement") Then
                                    item.SubItems.Add("")
                                    item.SubItems.Add(format_currency(dr2.GetString("incentive")))
                                    item.SubItems.Add(format_currency(Convert.ToDouble(dr2.GetString("incentive")) * (count_of_item_sales_tm - count_of_item_cn_tm)))
                                    incentive_bonus += Convert.ToDouble(dr2.GetString("incentive")) * (count_of_item_sales_tm - count_of_item_cn_tm)
                                    is_available_incentive = True
                                    Exit Do
                                End If
                            ElseIf operator_str = "<=" Then
                                ' Inclusive bounds: 100 percent matches a row 100–120.
                                If ((total_sales_tm - total_cn_tm) / incentive * 100) >= dr2.GetDouble("mulai_achievement") And ((total_sales_tm - total_cn_tm) / incentive * 100) <= dr2.GetDouble("sampai_achievement") Then
                                    item.SubItems.Add("")
                                    item.SubItems.Add(format_currency(dr2.GetString("incentive")))
                                    item.SubItems.Add(format_currency(Convert.ToDouble(dr2.GetString("incentive")) * (count_of_item_sales_tm - count_of_item_cn_tm)))
                                    incentive_bonus += Convert.ToDouble(dr2.GetString("incentive")) * (count_of_item_sales_tm - count_of_item_cn_tm)
                                    is_available_incentive = True
                                    Exit Do
                                End If
                            ElseIf operator_str = ">=" Then
                                ' At or above sampai_achievement, with mulai_achievement not
                                ' consulted.
                                If ((total_sales_tm - total_cn_tm) / incentive * 100) >= dr2.GetDouble("sampai_achievement") Then
                                    item.SubItems.Add("")
                                    item.SubItems.Add(format_currency(dr2.GetString("incentive")))
                                    item.SubItems.Add(format_currency(Convert.ToDouble(dr2.GetString("incentive")) * (count_of_item_sales_tm - count_of_item_cn_tm)))
                                    incentive_bonus += Convert.ToDouble(dr2.GetString("incentive")) * (count_of_item_sales_tm - count_of_item_cn_tm)
                                    is_available_incentive = True
                                    Exit Do
                                End If
                            ElseIf operator_str = "=" Then
                                ' Exact Double equality with mulai_achievement or
                                ' sampai_achievement.
                                If ((total_sales_tm - total_cn_tm) / incentive * 100) = dr2.GetDouble("mulai_achievement") Or ((total_sales_tm - total_cn_tm) / incentive * 100) = dr2.GetDouble("sampai_achievement") Then
                                    item.SubItems.Add("")
                                    item.SubItems.Add(format_currency(dr2.GetString("incentive")))
                                    item.SubItems.Add(format_currency(Convert.ToDouble(dr2.GetString("incentive")) * (count_of_item_sales_tm - count_of_item_cn_tm)))
                                    incentive_bonus += Convert.ToDouble(dr2.GetString("incentive")) * (count_of_item_sales_tm - count_of_item_cn_tm)
                                    is_available_incentive = True
                                    Exit Do
                                End If
                            End If
                        Loop
                        dr2.Close()
                        cmd2.Dispose()
                        conn2.Close()

                        ' Placeholder cells keep the row eleven columns wide when no scheme row
                        ' matched.
                        If is_available_incentive = False Then
                            item.SubItems.Add("")
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                        End If

                    Loop

                    ' Here the total row is added whether or not the TM had sales, and the
                    ' ListView2 row below as well.
                    i = i + 1
                    item = ListView1.Items.Add(ComboBox1.Text)
                    item.SubItems.Add(Label2.Text)
                    item.SubItems.Add("")
                    item.SubItems.Add("Total All")
                    item.SubItems.Add("")
                    item.SubItems.Add(format_currency(total_sales_tm))
                    item.SubItems.Add("")
                    item.SubItems.Add(format_currency(total_cn_tm))
                    ' Net amount with its percentage of the incentive target, two decimals in the
                    ' current culture's format.
                    item.SubItems.Add(format_currency(total_sales_tm - total_cn_tm) & " [" & FormatNumber(((total_sales_tm - total_cn_tm) / incentive * 100), 2, , , TriState.True) & "%]")
                    item.SubItems.Add("")
                    item.SubItems.Add(format_currency(incentive_bonus))
                    ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                    ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)

                    ' ListView2 summary row for the TM with the incentive total in column 2. Later
                    ' sections find it by matching ComboBox1.Text against its first column.
                    item2 = ListView2.Items.Add(ComboBox1.Text)
                    item2.SubItems.Add(Label2.Text)

                    item2.SubItems.Add(format_currency(incentive_bonus))
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")

                    ' Accumulators and connections are released before the section's closing
                    ' spacer row.
                    incentive_bonus = 0
                    total_sales_tm = 0
                    total_cn_tm = 0
                    dr1.Close()
                    cmd1.Dispose()
                    conn.Close()
                End If
                ' Blank spacer row. i is incremented before and after it, so afterwards i equals
                ' ListView1.Items.Count again, which the next section's title row depends on.
                i = i + 1
                item = ListView1.Items.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                i = i + 1
            End If
        End If

        ' Bonus-of-the-period section. It compares each TM's net sales over the period with a
        ' target from scheme_bonus_tm_target and pays fixed or percentage bonuses from
        ' scheme_bonus_tm. It also pays an extra amount that depends on how many pd_code and
        ' twoinone_code groups reached promotor_target.
        If CheckBox3.Checked Then
            If ComboBox1.Text <> "" Then
                'BONUS
                Dim cmd, cmd1, cmd2 As MySqlCommand
                Dim dr, dr1, dr2 As MySqlDataReader

                Dim total_bonus As Double = 0
                Dim total_bonus_prestasi As Double = 0
                Dim total_cn_tm As Double = 0
                Dim total_achievement_bonus_pencapaian As Double = 0
                Dim total_bonus_extra As Double = 0
                ' target, the bonus column of scheme_bonus_tm_target, is the divisor of the
                ' achievement percentage. promotor_target is the per-group sales threshold counted
                ' into promotor_target_value.
                Dim target As Double = 0
                Dim promotor_target As Double = 0
                ' Sum of sales over all pd_code and twoinone_code groups of the TM in the period;
                ' net achievement is this sum minus the TM's credit notes.
                Dim total_sales_tm_of_doktor_free As Double = 0
                ' Number of groups whose sales reached promotor_target. It is a Double holding a
                ' whole count; it is shown in column 7 and concatenated into the extra-bonus query
                ' as a limit on jumlah_promotor.
                Dim promotor_target_value As Double = 0
                ' Holds the persen_botton of the chosen scheme_bonus_tm_syarat_prestasi row, which
                ' is then looked up as a mulai_achievement value of the ordinary scheme rows.
                Dim bonus_extra As Double = 0

                ' is_bonus_prestasi reports whether an ordinary scheme row matched; is_bonus_extra
                ' reports whether any ordinary scheme row was read at all. Both decide the zero
                ' padding after the operator loop.
                Dim is_bonus_prestasi, is_bonus_extra As Boolean

                ' Set when the TM has at least one sales group in the period, and later reused as
                ' the found-row flag of the extra-bonus lookups.
                Dim is_available_bonus As Boolean

                ' Title row of the section; i equals the row count here, so Items(i) is this row.
                item = ListView1.Items.Add("Bonus Of Month [ " & DateTimePicker1.Value.Date & " " & DateTimePicker2.Value.Date & " ] :")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' Header: code, name, blank, achievement, bonus, bonus prestasi, bonus ekstra and
                ' the promotor count, padded to eleven columns. ListView2 later copies columns 4
                ' to 6 of each TM row.
                item = ListView1.Items.Add("TM Code")
                item.SubItems.Add("TM Name")
                item.SubItems.Add("")
                item.SubItems.Add("Total Of Achievement")
                item.SubItems.Add("Bonus")
                item.SubItems.Add("Bonus Prestasi")
                item.SubItems.Add("Bonus Ekstra")
                item.SubItems.Add("Jumlah Promotor Masuk Target")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                i = i + 1
                ListView1.Items(i).BackColor = Color.BlueViolet
                ListView1.Items(i).ForeColor = Color.White
                ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' "all" walks sales_tm on conn3; any other text is a single TM code handled in the
                ' Else branch.
                If ComboBox1.Text = "all" Then

                    If conn3.State = ConnectionState.Open Then
                    Else
                        conn3.Open()
                    End If

                    ' First target row for the bonus_number in ComboBox7, with both fields
                    ' converted from text by CDbl. Without a row both stay 0, which counts every
                    ' group with a non-negative total toward promotor_target_value and makes the
                    ' percentage non-finite.
                    cmd = New MySqlCommand("select * from scheme_bonus_tm_target where bonus_number = @bonus_number ", conn3)
                    cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        target = CDbl(dr.GetString("bonus"))
                        promotor_target = CDbl(dr.GetString("promotor_target"))
                    Else
                        target = 0
                        promotor_target = 0
                    End If
                    dr.Close()
                    cmd.Dispose()

                    ' Outer TM loop on conn3; per-TM queries use conn and the scheme queries use
                    ' conn2.
                    cmd = New MySqlCommand("select * from sales_tm order by kode_tm", conn3)
                    dr = cmd.ExecuteReader
                    Do While dr.Read

                        ' Per-TM values are reset at the start of each pass because the group loop
                        ' below adds to them with += instead of assigning.
                        total_sales_tm_of_doktor_free = 0
                        promotor_target_value = 0
                        is_available_bonus = False

                        If conn.State = ConnectionState.Open Then
                        Else
                            conn.Open()
                        End If
                        ' Cleared so a TM without credit notes does not inherit the previous TM's
                        ' total.
                        total_cn_tm = 0
                        'CN TM
                        Dim cn As String
                        ' Credit-note total of the TM over the inclusive date range.
                        cn = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.tm_code = @tm_code and (a.credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and a.credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "') group by a.tm_code "
                        cmd1 = New MySqlCommand(cn, conn)
                        cmd1.Parameters.AddWithValue("@tm_code", dr.GetString("kode_tm"))
                        dr1 = cmd1.ExecuteReader
                        Do While dr1.Read
                            total_cn_tm = dr1.GetDouble("total_cn")
                        Loop
                        dr1.Close()
                        cmd1.Dispose()

                        Dim achievement_bonus As String
                        ' One row per tm_code, pd_code and twoinone_code group with its sales
                        ' total. Each group adds to the TM's sales sum and counts once toward
                        ' promotor_target_value when its total is at least promotor_target.
                        ' Example: groups of 4,000,000, 6,000,000 and 9,000,000 with
                        ' promotor_target 5,000,000 give a sum of 19,000,000 and a count of 2.
                        achievement_bonus = "select twoinone_code,pd_code,tm_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  (a.deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and a.deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "') and tm_code = @tm_code group by tm_code,pd_code,twoinone_code "
                        cmd1 = New MySqlCommand(achievement_bonus, conn)
                        cmd1.Parameters.AddWithValue("@tm_code", dr.GetString("kode_tm"))
                        dr1 = cmd1.ExecuteReader
                        Do While dr1.Read
                            is_available_bonus = True
                            total_sales_tm_of_doktor_free += dr1.GetDouble("total_penjualan")
                            If dr1.GetDouble("total_penjualan") >= promotor_target Then
                                promotor_target_value += 1
                            End If
                        Loop
                        dr1.Close()
                        cmd1.Dispose()
                        conn.Close()

                        ' A TM with at least one sales group gets a computed row; any other TM
                        ' gets a row of zeros in the Else branch and no scheme lookup.
                        If is_available_bonus = True Then
                            i = i + 1
                            item = ListView1.Items.Add(dr.GetString("kode_tm"))
                            item.SubItems.Add(dr.GetString("nama_tm"))
                            item.SubItems.Add("")

                            ' Net achievement is the group sales minus credit notes. Example:
                            ' 19,000,000 minus 1,000,000 gives 18,000,000; with a target of
                            ' 20,000,000, column 3 shows the amount and 90 percent.
                            total_achievement_bonus_pencapaian = total_sales_tm_of_doktor_free - total_cn_tm
                            item.SubItems.Add(format_currency(total_achievement_bonus_pencapaian) & " [" & FormatNumber(((total_achievement_bonus_pencapaian / target) * 100), 2, , , TriState.True) & "%]")

                            ' conn2 carries the scheme reader for this TM and is closed after the
                            ' row is complete.
                            If conn2.State = ConnectionState.Open Then
                            Else
                                conn2.Open()
                            End If

                            Dim bonus_per_sales As String
                            ' The achievement percentage goes in as a prepared Double parameter,
                            ' so it reaches MySQL as a binary Double: as SQL text the Infinity or
                            ' NaN of a 0 target would be read as a column name. Infinity is at or
                            ' above every sampai_achievement, NaN at or above none. Rows with
                            ' acuan_nilai_tertinggi = '1' are tried first, and only their
                            ' sampai_achievement is compared. The first such row at or below the
                            ' percentage wins, and the operator rules are skipped. There is no
                            ' ORDER BY, so when several rows qualify, the first one MySQL returns
                            ' is used.
                            bonus_per_sales = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '1' and sampai_achievement <= @achievement"
                            cmd2 = New MySqlCommand(bonus_per_sales, conn2)
                            cmd2.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                            cmd2.Parameters.AddWithValue("@achievement", (total_achievement_bonus_pencapaian / target) * 100)
                            cmd2.Prepare()
                            dr2 = cmd2.ExecuteReader
                            ' A highest-reference row was found, so its amounts are written
                            ' directly and the operator rules below are not consulted.
                            If dr2.Read Then
                                ' nilai_persen "1" means a percentage bonus. bonus_persen has its
                                ' dot turned into a comma and goes through CType, which parses
                                ' with the current culture, so it reads as a fraction only where
                                ' the comma is the decimal separator. Example: "2.5" becomes 2.5,
                                ' and 2.5 / 100 * 18,000,000 gives 450,000 in column 4, with
                                ' columns 5 to 10 blank.
                                If dr2.GetString("nilai_persen") = "1" Then
                                    item.SubItems.Add(format_currency((CType(Replace(dr2.GetString("bonus_persen"), ".", ","), Double) / 100) * total_achievement_bonus_pencapaian))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    total_bonus += dr2.GetDouble("bonus")
                                Else
                                    ' Fixed amounts: bonus, bonus_prestasi and bonus_extra fill
                                    ' columns 4 to 6 as stored, and the promotor count goes into
                                    ' column 7, with no extra-bonus check on this path.
                                    item.SubItems.Add(format_currency(dr2.GetString("bonus")))
                                    item.SubItems.Add(format_currency(dr2.GetString("bonus_prestasi")))
                                    item.SubItems.Add(format_currency(dr2.GetString("bonus_extra")))
                                    item.SubItems.Add(promotor_target_value)
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    total_bonus += dr2.GetDouble("bonus")
                                    total_bonus_prestasi += dr2.GetDouble("bonus_prestasi")
                                    total_bonus_extra += dr2.GetDouble("bonus_extra")
                                End If

                            Else
                                ' No highest-reference row: the reader is closed and the command
                                ' disposed so conn2 can run the query for the ordinary scheme
                                ' rows.
                                dr2.Close()
                                cmd2.Dispose()

                                ' Cleared before the loop and set by any ordinary scheme row read;
                                ' when it stays False, the row is padded after the loop.
                                is_bonus_extra = False

                                ' Ordinary rows, with acuan_nilai_tertinggi '0', are tried in the
                                ' order MySQL returns them. The first whose operator rule matches
                                ' writes the row's cells and leaves through Exit Do.
                                bonus_per_sales = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' "
                                cmd2 = New MySqlCommand(bonus_per_sales, conn2)
                                cmd2.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                dr2 = cmd2.ExecuteReader
                                Do While dr2.Read
                                    is_bonus_extra = True
                                    ' Cleared per scheme row and set only on a match, so after the
                                    ' loop it tells whether any row paid.
                                    is_bonus_prestasi = False

                                    Dim operator_str As String
                                    ' The operator rules match those of the incentive section,
                                    ' applied to the achievement-over-target percentage of this
                                    ' section.
                                    operator_str = dr2.GetString("operator")

                                    ' '<' needs the percentage strictly between mulai_achievement
                                    ' and sampai_achievement. Example: 90 percent matches a row
                                    ' 80–100 but not a row 90–100.
                                    If operator_str = "<" Then
                                        If ((total_achievement_bonus_pencapaian / target) * 100) > dr2.GetDouble("mulai_achievement") And ((total_achievement_bonus_pencapaian / target) * 100) < dr2.GetDouble("sampai_achievement") Then
                                            ' A percentage bonus computed as for the
                                            ' highest-reference row, bonus_persen / 100 times net
                                            ' achievement; the extra-bonus check does not run for
                                            ' this kind of row.
                                            If dr2.GetString("nilai_persen") = "1" Then
                                                item.SubItems.Add(format_currency((CType(Replace(dr2.GetString("bonus_persen"), ".", ","), Double) / 100) * total_achievement_bonus_pencapaian))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_bonus += dr2.GetDouble("bonus")
                                            Else
                                                ' Fixed bonus and bonus prestasi fill columns 4 and
                                                ' 5; column 6 depends on the two extra-bonus lookups
                                                ' that follow.
                                                item.SubItems.Add(format_currency(dr2.GetString("bonus")))
                                                item.SubItems.Add(format_currency(dr2.GetString("bonus_prestasi")))

                                                ' conn was closed after the TM's sales queries, so
                                                ' it is reopened for the extra-bonus lookups and
                                                ' closed again once they end.
                                                If conn.State = ConnectionState.Open Then
                                                Else
                                                    conn.Open()
                                                End If
                                                ' is_available_bonus is reused as the found-row flag
                                                ' of the two lookups that follow.
                                                is_available_bonus = False

                                                bonus_extra = 0
                                                Dim scheme_bonus_tm_syarat_prestasi As String
                                                ' Picks the scheme_bonus_tm_syarat_prestasi row with
                                                ' the highest persen_botton not above the TM's
                                                ' percentage among rows whose jumlah_promotor is
                                                ' within the promotor count. The percentage is
                                                ' concatenated as text with any comma swapped for a
                                                ' dot so MySQL reads a decimal number. Example: 90.5
                                                ' percent and 3 counted groups pick the largest
                                                ' persen_botton at or below 90.5 among rows needing
                                                ' at most 3 promotors.
                                                scheme_bonus_tm_syarat_prestasi = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= " & Replace(((total_achievement_bonus_pencapaian / target) * 100), ",", ".") & " and jumlah_promotor <= " & promotor_target_value & " order by persen_botton desc limit 1"
                                                cmd1 = New MySqlCommand(scheme_bonus_tm_syarat_prestasi, conn)
                                                cmd1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                dr1 = cmd1.ExecuteReader
                                                Do While dr1.Read
                                                    is_available_bonus = True
                                                    ' ORDER BY persen_botton DESC LIMIT 1 returns at
                                                    ' most one row, so bonus_extra ends as that row's
                                                    ' persen_botton, or stays 0 when none qualifies.
                                                    bonus_extra = dr1.GetDouble("persen_botton")
                                                Loop
                                                dr1.Close()
                                                cmd1.Dispose()

                                                If is_available_bonus = True Then
                                                    is_available_bonus = False
                                                    ' Second check: the extra counts only if an ordinary
                                                    ' scheme row has a mulai_achievement equal to the
                                                    ' chosen persen_botton. The amount shown is the
                                                    ' bonus_extra of the currently matched row dr2, not
                                                    ' of the row found by this query.
                                                    scheme_bonus_tm_syarat_prestasi = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = " & bonus_extra
                                                    cmd1 = New MySqlCommand(scheme_bonus_tm_syarat_prestasi, conn)
                                                    cmd1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                    dr1 = cmd1.ExecuteReader
                                                    Do While dr1.Read
                                                        is_available_bonus = True
                                                    Loop
                                                    dr1.Close()
                                                    cmd1.Dispose()
                                                    ' Column 6 gets the matched row's bonus_extra when
                                                    ' both lookups found a row, and "0" otherwise.
                                                    If is_available_bonus = True Then
                                                        item.SubItems.Add(format_currency(dr2.GetString("bonus_extra")))
                                                    Else
                                                        item.SubItems.Add("0")
                                                    End If
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                                ' conn is closed after each extra-bonus check and
                                                ' reopened at its next use.
                                                conn.Close()

                                                ' Column 7 shows the promotor count, and three
                                                ' blanks complete the eleven columns.
                                                item.SubItems.Add(promotor_target_value)
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")

                                                total_bonus += dr2.GetDouble("bonus")
                                                total_bonus_prestasi += dr2.GetDouble("bonus_prestasi")
                                                total_bonus_extra += dr2.GetDouble("bonus_extra")

                                            End If
                                            ' Marks the TM as paid so the zero padding after the
                                            ' loop is skipped.
                                            is_bonus_prestasi = True

                                            Exit Do
                                        End If
                                    ElseIf operator_str = ">" Then
                                        ' '>' pays when the percentage is strictly above
                                        ' sampai_achievement. Example: 130 percent against a
                                        ' sampai_achievement of 120 passes, while exactly 120 does
                                        ' not.
                                        If ((total_achievement_bonus_pencapaian / target) * 100) > dr2.GetDouble("sampai_achievement") Then
                                            If dr2.GetString("nilai_persen") = "1" Then
                                                item.SubItems.Add(format_currency((CType(Replace(dr2.GetString("bonus_persen"), ".", ","), Double) / 100) * total_achievement_bonus_pencapaian))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_bonus += dr2.GetDouble("bonus")
                                            Else
                                                item.SubItems.Add(format_currency(dr2.GetString("bonus")))
                                                item.SubItems.Add(format_currency(dr2.GetString("bonus_prestasi")))

                                                If conn.State = ConnectionState.Open Then
                                                Else
                                                    conn.Open()
                                                End If
                                                is_available_bonus = False

                                                bonus_extra = 0
                                                Dim scheme_bonus_tm_syarat_prestasi As String
                                                ' Same extra-bonus selection, with the percentage
                                                ' passed as a prepared Double parameter instead of
                                                ' concatenated text; the promotor count is still
                                                ' concatenated.
                                                scheme_bonus_tm_syarat_prestasi = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= " & promotor_target_value & " order by persen_botton desc limit 1"
                                                cmd1 = New MySqlCommand(scheme_bonus_tm_syarat_prestasi, conn)
                                                cmd1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                cmd1.Parameters.AddWithValue("@achievement", (total_achievement_bonus_pencapaian / target) * 100)
                                                cmd1.Prepare()
                                                dr1 = cmd1.ExecuteReader
                                                Do While dr1.Read
                                                    is_available_bonus = True
                                                    bonus_extra = dr1.GetDouble("persen_botton")
                                                Loop
                                                dr1.Close()
                                                cmd1.Dispose()

                                                If is_available_bonus = True Then
                                                    is_available_bonus = False
                                                    scheme_bonus_tm_syarat_prestasi = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = " & bonus_extra
                                                    cmd1 = New MySqlCommand(scheme_bonus_tm_syarat_prestasi, conn)
                                                    cmd1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                    dr1 = cmd1.ExecuteReader
                                                    Do While dr1.Read
                                                        is_available_bonus = True
                                                    Loop
                                                    dr1.Close()
                                                    cmd1.Dispose()
                                                    If is_available_bonus = True Then
                                                        item.SubItems.Add(format_currency(dr2.GetString("bonus_extra")))
                                                    Else
                                                        item.SubItems.Add("0")
                                                    End If
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                                conn.Close()

                                                item.SubItems.Add(promotor_target_value)
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")

                                                total_bonus += dr2.GetDouble("bonus")
                                                total_bonus_prestasi += dr2.GetDouble("bonus_prestasi")
                                                total_bonus_extra += dr2.GetDouble("bonus_extra")

                                            End If
                                            is_bonus_prestasi = True

                                            Exit Do
                                        End If
                                    ElseIf operator_str = "<=" Then
                                        ' '<=' with both bounds inclusive: 100 percent matches a
                                        ' row 100–120.
                                        If ((total_achievement_bonus_pencapaian / target) * 100) >= dr2.GetDouble("mulai_achievement") And ((total_achievement_bonus_pencapaian / target) * 100) <= dr2.GetDouble("sampai_achievement") Then
                                            If dr2.GetString("nilai_persen") = "1" Then
                                                item.SubItems.Add(format_currency((CType(Replace(dr2.GetString("bonus_persen"), ".", ","), Double) / 100) * total_achievement_bonus_pencapaian))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_bonus += dr2.GetDouble("bonus")
                                            Else
                                                item.SubItems.Add(format_currency(dr2.GetString("bonus")))
                                                item.SubItems.Add(format_currency(dr2.GetString("bonus_prestasi")))

                                                If conn.State = ConnectionState.Open Then
                                                Else
                                                    conn.Open()
                                                End If
                                                is_available_bonus = False

                                                bonus_extra = 0
                                                Dim scheme_bonus_tm_syarat_prestasi As String
                                                ' Extra-bonus selection with the percentage
                                                ' concatenated as text and any comma replaced by a
                                                ' dot.
                                                scheme_bonus_tm_syarat_prestasi = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= " & Replace(((total_achievement_bonus_pencapaian / target) * 100), ",", ".") & " and jumlah_promotor <= " & promotor_target_value & " order by persen_botton desc limit 1"
                                                cmd1 = New MySqlCommand(scheme_bonus_tm_syarat_prestasi, conn)
                                                cmd1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                dr1 = cmd1.ExecuteReader
                                                Do While dr1.Read
                                                    is_available_bonus = True
                                                    bonus_extra = dr1.GetDouble("persen_botton")
                                                Loop
                                                dr1.Close()
                                                cmd1.Dispose()

                                                If is_available_bonus = True Then
                                                    is_available_bonus = False
                                                    scheme_bonus_tm_syarat_prestasi = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = " & bonus_extra
                                                    cmd1 = New MySqlCommand(scheme_bonus_tm_syarat_prestasi, conn)
                                                    cmd1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                    dr1 = cmd1.ExecuteReader
                                                    Do While dr1.Read
                                                        is_available_bonus = True
                                                    Loop
                                                    dr1.Close()
                                                    cmd1.Dispose()
                                                    If is_available_bonus = True Then
                                                        item.SubItems.Add(format_currency(dr2.GetString("bonus_extra")))
                                                    Else
                                                        item.SubItems.Add("0")
                                                    End If
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                                conn.Close()

                                                item.SubItems.Add(promotor_target_value)
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")

                                                total_bonus += dr2.GetDouble("bonus")
                                                total_bonus_prestasi += dr2.GetDouble("bonus_prestasi")
                                                total_bonus_extra += dr2.GetDouble("bonus_extra")

                                            End If
                                            is_bonus_prestasi = True

                                            Exit Do
                                        End If
                                    ElseIf operator_str = ">=" Then
                                        ' '>=' pays at or above sampai_achievement: 120 percent
                                        ' matches a row whose sampai_achievement is 120.
                                        If ((total_achievement_bonus_pencapaian / target) * 100) >= dr2.GetDouble("sampai_achievement") Then
                                            If dr2.GetString("nilai_persen") = "1" Then
                                                item.SubItems.Add(format_currency((CType(Replace(dr2.GetString("bonus_persen"), ".", ","), Double) / 100) * total_achievement_bonus_pencapaian))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_bonus += dr2.GetDouble("bonus")
                                            Else
                                                item.SubItems.Add(format_currency(dr2.GetString("bonus")))
                                                item.SubItems.Add(format_currency(dr2.GetString("bonus_prestasi")))

                                                If conn.State = ConnectionState.Open Then
                                                Else
                                                    conn.Open()
                                                End If
                                                is_available_bonus = False

                                                bonus_extra = 0
                                                Dim scheme_bonus_tm_syarat_prestasi As String
                                                ' Prepared-parameter form of the extra-bonus
                                                ' selection.
                                                scheme_bonus_tm_syarat_prestasi = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= " & promotor_target_value & " order by persen_botton desc limit 1"
                                                cmd1 = New MySqlCommand(scheme_bonus_tm_syarat_prestasi, conn)
                                                cmd1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                cmd1.Parameters.AddWithValue("@achievement", (total_achievement_bonus_pencapaian / target) * 100)
                                                cmd1.Prepare()
                                                dr1 = cmd1.ExecuteReader
                                                Do While dr1.Read
                                                    is_available_bonus = True
                                                    bonus_extra = dr1.GetDouble("persen_botton")
                                                Loop
                                                dr1.Close()
                                                cmd1.Dispose()

                                                If is_available_bonus = True Then
                                                    is_available_bonus = False
                                                    scheme_bonus_tm_syarat_prestasi = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = " & bonus_extra
                                                    cmd1 = New MySqlCommand(scheme_bonus_tm_syarat_prestasi, conn)
                                                    cmd1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                    dr1 = cmd1.ExecuteReader
                                                    Do While dr1.Read
                                                        is_available_bonus = True
                                                    Loop
                                                    dr1.Close()
                                                    cmd1.Dispose()
                                                    If is_available_bonus = True Then
                                                        item.SubItems.Add(format_currency(dr2.GetString("bonus_extra")))
                                                    Else
                                                        item.SubItems.Add("0")
                                                    End If
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                                conn.Close()

                                                item.SubItems.Add(promotor_target_value)
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")

                                                total_bonus += dr2.GetDouble("bonus")
                                                total_bonus_prestasi += dr2.GetDouble("bonus_prestasi")
                                                total_bonus_extra += dr2.GetDouble("bonus_extra")

                                            End If
                                            is_bonus_prestasi = True

                                            Exit Do
                                        End If
                                    ElseIf operator_str = "=" Then
                                        ' '=' compares the Double percentage for exact equality
                                        ' with either bound.
                                        If ((total_achievement_bonus_pencapaian / target) * 100) = dr2.GetDouble("mulai_achievement") Or ((total_achievement_bonus_pencapaian / target) * 100) = dr2.GetDouble("sampai_achievement") Then
                                            If dr2.GetString("nilai_persen") = "1" Then
                                                item.SubItems.Add(format_currency((CType(Replace(dr2.GetString("bonus_persen"), ".", ","), Double) / 100) * total_achievement_bonus_pencapaian))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_bonus += dr2.GetDouble("bonus")
                                            Else
                                                item.SubItems.Add(format_currency(dr2.GetString("bonus")))
                                                item.SubItems.Add(format_currency(dr2.GetString("bonus_prestasi")))

                                                If conn.State = ConnectionState.Open Then
                                                Else
                                                    conn.Open()
                                                End If
                                                is_available_bonus = False

                                                bonus_extra = 0
                                                Dim scheme_bonus_tm_syarat_prestasi As String
                                                ' Text form of the extra-bonus selection, ordered by
                                                ' persen_botton descending and limited to one row.
                                                scheme_bonus_tm_syarat_prestasi = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= " & Replace(((total_achievement_bonus_pencapaian / target) * 100), ",", ".") & " and jumlah_promotor <= " & promotor_target_value & " order by persen_botton desc limit 1"
                                                cmd1 = New MySqlCommand(scheme_bonus_tm_syarat_prestasi, conn)
                                                cmd1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                dr1 = cmd1.ExecuteReader
                                                Do While dr1.Read
                                                    is_available_bonus = True
                                                    bonus_extra = dr1.GetDouble("persen_botton")
                                                Loop
                                                dr1.Close()
                                                cmd1.Dispose()

                                                If is_available_bonus = True Then
                                                    is_available_bonus = False
                                                    scheme_bonus_tm_syarat_prestasi = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = " & bonus_extra
                                                    cmd1 = New MySqlCommand(scheme_bonus_tm_syarat_prestasi, conn)
                                                    cmd1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                    dr1 = cmd1.ExecuteReader
                                                    Do While dr1.Read
                                                        is_available_bonus = True
                                                    Loop
                                                    dr1.Close()
                                                    cmd1.Dispose()
                                                    If is_available_bonus = True Then
                                                        item.SubItems.Add(format_currency(dr2.GetString("bonus_extra")))
                                                    Else
                                                        item.SubItems.Add("0")
                                                    End If
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                                conn.Close()

                                                item.SubItems.Add(promotor_target_value)
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")

                                                total_bonus += dr2.GetDouble("bonus")
                                                total_bonus_prestasi += dr2.GetDouble("bonus_prestasi")
                                                total_bonus_extra += dr2.GetDouble("bonus_extra")

                                            End If
                                            is_bonus_prestasi = True

                                            Exit Do
                                        End If
                                    End If
                                Loop

                                ' Scheme rows existed but none matched: bonus, prestasi and extra
                                ' show 0, the promotor count still shows, and three blanks
                                ' complete the row.
                                If is_bonus_prestasi = False Then
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("0")
                                    item.SubItems.Add(promotor_target_value)
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                End If
                                ' No ordinary scheme row was read at all, so the row is padded
                                ' with seven cells of the same form.
                                If is_bonus_extra = False Then
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("0")
                                    item.SubItems.Add(promotor_target_value)
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                End If

                            End If
                            ' Closes whichever scheme reader is open on conn2, from either lookup
                            ' path, and then conn2.
                            dr2.Close()
                            cmd2.Dispose()
                            conn2.Close()
                        Else
                            ' TM without sales groups in the period: achievement and the bonus
                            ' columns show 0, and no scheme is consulted.
                            i = i + 1

                            item = ListView1.Items.Add(dr.GetString("kode_tm"))
                            item.SubItems.Add(dr.GetString("nama_tm"))
                            item.SubItems.Add("")
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                        End If

                        ' Copies columns 4 to 6 of the TM's ListView1 row into ListView2. Because
                        ' i points at that row, the copy must happen before any other ListView1
                        ' row is added.
                        If ListView2.Items.Count <> 0 Then
                            ' status 3 means this section created the ListView2 rows for earlier
                            ' TMs, so the current TM is appended as a new row too.
                            If status = 3 Then
                                item2 = ListView2.Items.Add(dr.GetString("kode_tm"))
                                item2.SubItems.Add(dr.GetString("nama_tm"))
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add(ListView1.Items(i).SubItems(4).Text)
                                item2.SubItems.Add(ListView1.Items(i).SubItems(5).Text)
                                item2.SubItems.Add(ListView1.Items(i).SubItems(6).Text)
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")

                            Else
                                ' Otherwise the rows came from the incentive section. The row
                                ' whose first column equals kode_tm gets columns 4 to 6, and a TM
                                ' without such a row receives nothing in ListView2.
                                For list As Integer = 0 To ListView2.Items.Count - 1
                                    If ListView2.Items(list).Text = dr.GetString("kode_tm") Then
                                        ListView2.Items(list).SubItems(4).Text = ListView1.Items(i).SubItems(4).Text
                                        ListView2.Items(list).SubItems(5).Text = ListView1.Items(i).SubItems(5).Text
                                        ListView2.Items(list).SubItems(6).Text = ListView1.Items(i).SubItems(6).Text
                                    End If
                                Next

                            End If
                        Else
                            ' With ListView2 empty, this section creates the row and sets status
                            ' to 3, so later TMs append instead of searching.
                            item2 = ListView2.Items.Add(dr.GetString("kode_tm"))
                            item2.SubItems.Add(dr.GetString("nama_tm"))
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add(ListView1.Items(i).SubItems(4).Text)
                            item2.SubItems.Add(ListView1.Items(i).SubItems(5).Text)
                            item2.SubItems.Add(ListView1.Items(i).SubItems(6).Text)
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            status = 3
                        End If

                        ' Closes the last reader used on conn and conn itself before the next TM
                        ' pass.
                        dr1.Close()
                        cmd1.Dispose()
                        conn.Close()
                        total_bonus = 0
                        total_bonus_prestasi = 0
                    Loop
                    dr.Close()
                    cmd.Dispose()
                    conn3.Close()
                Else
                    ' Single-TM branch of the section, using ComboBox1.Text as the code and
                    ' Label2.Text as the name; conn3 is needed only for the target.
                    If conn3.State = ConnectionState.Open Then
                    Else
                        conn3.Open()
                    End If

                    cmd = New MySqlCommand("select * from scheme_bonus_tm_target where bonus_number = @bonus_number ", conn3)
                    cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        target = CDbl(dr.GetString("bonus"))
                        promotor_target = CDbl(dr.GetString("promotor_target"))
                    Else
                        target = 0
                        promotor_target = 0
                    End If
                    dr.Close()
                    cmd.Dispose()
                    conn3.Close()

                    ' Per-TM values start from zero for the single TM.
                    total_sales_tm_of_doktor_free = 0
                    promotor_target_value = 0
                    is_available_bonus = False

                    If conn.State = ConnectionState.Open Then
                    Else
                        conn.Open()
                    End If
                    total_cn_tm = 0
                    'CN TM
                    Dim cn As String
                    ' Credit-note total of the one TM over the inclusive period.
                    cn = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.tm_code = @tm_code and (a.credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and a.credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "') group by a.tm_code "
                    cmd1 = New MySqlCommand(cn, conn)
                    cmd1.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                    dr1 = cmd1.ExecuteReader
                    Do While dr1.Read
                        total_cn_tm = dr1.GetDouble("total_cn")
                    Loop
                    dr1.Close()
                    cmd1.Dispose()

                    is_available_bonus = False
                    Dim achievement_bonus As String
                    ' Sales per pd_code and twoinone_code group for the one TM, summed and counted
                    ' against promotor_target as in the all-TM branch.
                    achievement_bonus = "select twoinone_code,pd_code,tm_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  (a.deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and a.deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "') and tm_code = @tm_code group by tm_code,pd_code,twoinone_code "
                    cmd1 = New MySqlCommand(achievement_bonus, conn)
                    cmd1.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                    dr1 = cmd1.ExecuteReader
                    Do While dr1.Read
                        is_available_bonus = True
                        total_sales_tm_of_doktor_free += dr1.GetDouble("total_penjualan")
                        If dr1.GetDouble("total_penjualan") >= promotor_target Then
                            promotor_target_value += 1
                        End If
                    Loop
                    dr1.Close()
                    cmd1.Dispose()
                    conn.Close()

                    ' With any sales group a computed row is written; otherwise the Else branch
                    ' writes zeros.
                    If is_available_bonus = True Then
                        i = i + 1
                        item = ListView1.Items.Add(ComboBox1.Text)
                        item.SubItems.Add(Label2.Text)
                        item.SubItems.Add("")

                        ' Net achievement and its percentage of the target, shown together in
                        ' column 3.
                        total_achievement_bonus_pencapaian = total_sales_tm_of_doktor_free - total_cn_tm
                        item.SubItems.Add(format_currency(total_achievement_bonus_pencapaian) & " [" & FormatNumber(((total_achievement_bonus_pencapaian / target) * 100), 2, , , TriState.True) & "%]")

                        ' conn2 carries the scheme lookups for this row and is closed once the row
                        ' is complete.
                        If conn2.State = ConnectionState.Open Then
                        Else
                            conn2.Open()
                        End If

                        Dim bonus_per_sales As String
                        ' Same highest-reference lookup as in the all-TM branch, with the
                        ' percentage as a prepared Double parameter.
                        bonus_per_sales = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '1' and sampai_achievement <= @achievement"
                        cmd2 = New MySqlCommand(bonus_per_sales, conn2)
                        cmd2.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                        cmd2.Parameters.AddWithValue("@achievement", (total_achievement_bonus_pencapaian / target) * 100)
                        cmd2.Prepare()
                        dr2 = cmd2.ExecuteReader
                        ' A highest-reference row was found: its fixed or percentage amounts are
                        ' written without consulting the operator rules.
                        If dr2.Read Then
                            If dr2.GetString("nilai_persen") = "1" Then
                                ' Percentage bonus: bonus_persen / 100 times net achievement,
                                ' after the dot is swapped for a comma so CType reads the decimal
                                ' under a comma culture.
                                item.SubItems.Add(format_currency((CType(Replace(dr2.GetString("bonus_persen"), ".", ","), Double) / 100) * total_achievement_bonus_pencapaian))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                total_bonus += dr2.GetDouble("bonus")
                            Else
                                ' Fixed bonus, prestasi and extra fill columns 4 to 6, with the
                                ' promotor count in column 7.
                                item.SubItems.Add(format_currency(dr2.GetString("bonus")))
                                item.SubItems.Add(format_currency(dr2.GetString("bonus_prestasi")))
                                item.SubItems.Add(format_currency(dr2.GetString("bonus_extra")))
                                item.SubItems.Add(promotor_target_value)
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                total_bonus += dr2.GetDouble("bonus")
                                total_bonus_prestasi += dr2.GetDouble("bonus_prestasi")
                                total_bonus_extra += dr2.GetDouble("bonus_extra")
                            End If

                        Else
                            ' Falls back to the ordinary scheme rows after closing the
                            ' highest-reference reader.
                            dr2.Close()
                            cmd2.Dispose()

                            ' Ordinary scheme rows are read in the order MySQL returns them.
                            bonus_per_sales = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' "
                            cmd2 = New MySqlCommand(bonus_per_sales, conn2)
                            cmd2.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                            dr2 = cmd2.ExecuteReader
                            ' Set when any ordinary row is read; the padding after the loop
                            ' depends on it.
                            is_bonus_extra = False
                            Do While dr2.Read
                                is_bonus_extra = True
                                is_bonus_prestasi = False

                                Dim operator_str As String
                                operator_str = dr2.GetString("operator")

                                ' Operator rules as in the all-TM branch; the first matching row
                                ' writes its amounts and exits the loop.
                                If operator_str = "<" Then
                                    If ((total_achievement_bonus_pencapaian / target) * 100) > dr2.GetDouble("mulai_achievement") And ((total_achievement_bonus_pencapaian / target) * 100) < dr2.GetDouble("sampai_achievement") Then
                                        If dr2.GetString("nilai_persen") = "1" Then
                                            item.SubItems.Add(format_currency((CType(Replace(dr2.GetString("bonus_persen"), ".", ","), Double) / 100) * total_achievement_bonus_pencapaian))
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_bonus += dr2.GetDouble("bonus")
                                        Else
                                            item.SubItems.Add(format_currency(dr2.GetString("bonus")))
                                            ' Fixed bonus and prestasi in columns 4 and 5; the
                                            ' extra depends on the lookups below.
                                            item.SubItems.Add(format_currency(dr2.GetString("bonus_prestasi")))

                                            If conn.State = ConnectionState.Open Then
                                            Else
                                                conn.Open()
                                            End If
                                            is_available_bonus = False

                                            bonus_extra = 0
                                            Dim scheme_bonus_tm_syarat_prestasi As String
                                            ' Highest persen_botton not above the percentage among
                                            ' rows within the promotor count; the percentage text
                                            ' uses a dot as the decimal mark.
                                            scheme_bonus_tm_syarat_prestasi = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= " & Replace(((total_achievement_bonus_pencapaian / target) * 100), ",", ".") & " and jumlah_promotor <= " & promotor_target_value & " order by persen_botton desc limit 1"
                                            cmd1 = New MySqlCommand(scheme_bonus_tm_syarat_prestasi, conn)
                                            cmd1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                            dr1 = cmd1.ExecuteReader
                                            Do While dr1.Read
                                                is_available_bonus = True
                                                bonus_extra = dr1.GetDouble("persen_botton")
                                            Loop
                                            dr1.Close()
                                            cmd1.Dispose()

                                            If is_available_bonus = True Then
                                                is_available_bonus = False
                                                ' The extra counts only when an ordinary scheme row
                                                ' starts at exactly that persen_botton.
                                                scheme_bonus_tm_syarat_prestasi = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = " & bonus_extra
                                                cmd1 = New MySqlCommand(scheme_bonus_tm_syarat_prestasi, conn)
                                                cmd1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                dr1 = cmd1.ExecuteReader
                                                Do While dr1.Read
                                                    is_available_bonus = True
                                                Loop
                                                dr1.Close()
                                                cmd1.Dispose()
                                                ' The current matched row's bonus_extra fills column
                                                ' 6 when both lookups found a row.
                                                If is_available_bonus = True Then
                                                    item.SubItems.Add(format_currency(dr2.GetString("bonus_extra")))
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                            Else
                                                item.SubItems.Add("0")
                                            End If
                                            conn.Close()

                                            item.SubItems.Add(promotor_target_value)
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")

                                            total_bonus += dr2.GetDouble("bonus")
                                            total_bonus_prestasi += dr2.GetDouble("bonus_prestasi")
                                            total_bonus_extra += dr2.GetDouble("bonus_extra")

                                        End If
                                        is_bonus_prestasi = True

                                        Exit Do
                                    End If
                                ElseIf operator_str = ">" Then
                                    ' Strictly above sampai_achievement, with mulai_achievement
                                    ' ignored.
                                    If ((total_achievement_bonus_pencapaian / target) * 100) > dr2.GetDouble("sampai_achievement") Then
                                        If dr2.GetString("nilai_persen") = "1" Then
                                            item.SubItems.Add(format_currency((CType(Replace(dr2.GetString("bonus_persen"), ".", ","), Double) / 100) * total_achievement_bonus_pencapaian))
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_bonus += dr2.GetDouble("bonus")
                                        Else
                                            item.SubItems.Add(format_currency(dr2.GetString("bonus")))
                                            item.SubItems.Add(format_currency(dr2.GetString("bonus_prestasi")))

                                            If conn.State = ConnectionState.Open Then
                                            Else
                                                conn.Open()
                                            End If
                                            is_available_bonus = False

                                            bonus_extra = 0
                                            Dim scheme_bonus_tm_syarat_prestasi As String
                                            ' Prepared-parameter version of the same extra-bonus
                                            ' lookup.
                                            scheme_bonus_tm_syarat_prestasi = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= " & promotor_target_value & " order by persen_botton desc limit 1"
                                            cmd1 = New MySqlCommand(scheme_bonus_tm_syarat_prestasi, conn)
                                            cmd1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                            cmd1.Parameters.AddWithValue("@achievement", (total_achievement_bonus_pencapaian / target) * 100)
                                            cmd1.Prepare()
                                            dr1 = cmd1.ExecuteReader
                                            Do While dr1.Read
                                                is_available_bonus = True
                                                bonus_extra = dr1.GetDouble("persen_botton")
                                            Loop
                                            dr1.Close()
                                            cmd1.Dispose()

                                            If is_available_bonus = True Then
                                                is_available_bonus = False
                                                scheme_bonus_tm_syarat_prestasi = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = " & bonus_extra
                                                cmd1 = New MySqlCommand(scheme_bonus_tm_syarat_prestasi, conn)
                                                cmd1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                dr1 = cmd1.ExecuteReader
                                                Do While dr1.Read
                                                    is_available_bonus = True
                                                Loop
                                                dr1.Close()
                                                cmd1.Dispose()
                                                If is_available_bonus = True Then
                                                    item.SubItems.Add(format_currency(dr2.GetString("bonus_extra")))
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                            Else
                                                item.SubItems.Add("0")
                                            End If
                                            conn.Close()

                                            item.SubItems.Add(promotor_target_value)
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")

                                            total_bonus += dr2.GetDouble("bonus")
                                            total_bonus_prestasi += dr2.GetDouble("bonus_prestasi")
                                            total_bonus_extra += dr2.GetDouble("bonus_extra")

                                        End If
                                        is_bonus_prestasi = True

                                        Exit Do
                                    End If
                                ElseIf operator_str = "<=" Then
                                    ' Inclusive range: both mulai_achievement and
                                    ' sampai_achievement count as inside.
                                    If ((total_achievement_bonus_pencapaian / target) * 100) >= dr2.GetDouble("mulai_achievement") And ((total_achievement_bonus_pencapaian / target) * 100) <= dr2.GetDouble("sampai_achievement") Then
                                        If dr2.GetString("nilai_persen") = "1" Then
                                            item.SubItems.Add(format_currency((CType(Replace(dr2.GetString("bonus_persen"), ".", ","), Double) / 100) * total_achievement_bonus_pencapaian))
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_bonus += dr2.GetDouble("bonus")
                                        Else
                                            item.SubItems.Add(format_currency(dr2.GetString("bonus")))
                                            item.SubItems.Add(format_currency(dr2.GetString("bonus_prestasi")))

                                            If conn.State = ConnectionState.Open Then
                                            Else
                                                conn.Open()
                                            End If
                                            is_available_bonus = False

                                            bonus_extra = 0
                                            Dim scheme_bonus_tm_syarat_prestasi As String
                                            ' Text form of the lookup, with the comma of a
                                            ' comma-culture number swapped for a dot.
                                            scheme_bonus_tm_syarat_prestasi = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= " & Replace(((total_achievement_bonus_pencapaian / target) * 100), ",", ".") & " and jumlah_promotor <= " & promotor_target_value & " order by persen_botton desc limit 1"
                                            cmd1 = New MySqlCommand(scheme_bonus_tm_syarat_prestasi, conn)
                                            cmd1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                            dr1 = cmd1.ExecuteReader
                                            Do While dr1.Read
                                                is_available_bonus = True
                                                bonus_extra = dr1.GetDouble("persen_botton")
                                            Loop
                                            dr1.Close()
                                            cmd1.Dispose()

                                            If is_available_bonus = True Then
                                                is_available_bonus = False
                                                scheme_bonus_tm_syarat_prestasi = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = " & bonus_extra
                                                cmd1 = New MySqlCommand(scheme_bonus_tm_syarat_prestasi, conn)
                                                cmd1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                dr1 = cmd1.ExecuteReader
                                                Do While dr1.Read
                                                    is_available_bonus = True
                                                Loop
                                                dr1.Close()
                                                cmd1.Dispose()
                                                If is_available_bonus = True Then
                                                    item.SubItems.Add(format_currency(dr2.GetString("bonus_extra")))
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                            Else
                                                item.SubItems.Add("0")
                                            End If
                                            conn.Close()

                                            item.SubItems.Add(promotor_target_value)
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")

                                            total_bonus += dr2.GetDouble("bonus")
                                            total_bonus_prestasi += dr2.GetDouble("bonus_prestasi")
                                            total_bonus_extra += dr2.GetDouble("bonus_extra")

                                        End If
                                        is_bonus_prestasi = True

                                        Exit Do
                                    End If
                                ElseIf operator_str = ">=" Then
                                    ' At or above sampai_achievement.
                                    If ((total_achievement_bonus_pencapaian / target) * 100) >= dr2.GetDouble("sampai_achievement") Then
                                        If dr2.GetString("nilai_persen") = "1" Then
                                            item.SubItems.Add(format_currency((CType(Replace(dr2.GetString("bonus_persen"), ".", ","), Double) / 100) * total_achievement_bonus_pencapaian))
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_bonus += dr2.GetDouble("bonus")
                                        Else
                                            item.SubItems.Add(format_currency(dr2.GetString("bonus")))
                                            item.SubItems.Add(format_currency(dr2.GetString("bonus_prestasi")))

                                            If conn.State = ConnectionState.Open Then
                                            Else
                                                conn.Open()
                                            End If
                                            is_available_bonus = False

                                            bonus_extra = 0
                                            Dim scheme_bonus_tm_syarat_prestasi As String
                                            ' Prepared-parameter form of the extra-bonus
                                            ' selection.
                                            scheme_bonus_tm_syarat_prestasi = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= " & promotor_target_value & " order by persen_botton desc limit 1"
                                            cmd1 = New MySqlCommand(scheme_bonus_tm_syarat_prestasi, conn)
                                            cmd1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                            cmd1.Parameters.AddWithValue("@achievement", (total_achievement_bonus_pencapaian / target) * 100)
                                            cmd1.Prepare()
                                            dr1 = cmd1.ExecuteReader
                                            Do While dr1.Read
                                                is_available_bonus = True
                                                bonus_extra = dr1.GetDouble("persen_botton")
                                            Loop
                                            dr1.Close()
                                            cmd1.Dispose()

                                            If is_available_bonus = True Then
                                                is_available_bonus = False
                                                scheme_bonus_tm_syarat_prestasi = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = " & bonus_extra
                                                cmd1 = New MySqlCommand(scheme_bonus_tm_syarat_prestasi, conn)
                                                cmd1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                dr1 = cmd1.ExecuteReader
                                                Do While dr1.Read
                                                    is_available_bonus = True
                                                Loop
                                                dr1.Close()
                                                cmd1.Dispose()
                                                If is_available_bonus = True Then
                                                    item.SubItems.Add(format_currency(dr2.GetString("bonus_extra")))
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                            Else
                                                item.SubItems.Add("0")
                                            End If
                                            conn.Close()

                                            item.SubItems.Add(promotor_target_value)
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")

                                            total_bonus += dr2.GetDouble("bonus")
                                            total_bonus_prestasi += dr2.GetDouble("bonus_prestasi")
                                            total_bonus_extra += dr2.GetDouble("bonus_extra")

                                        End If
                                        is_bonus_prestasi = True

                                        Exit Do
                                    End If
                                ElseIf operator_str = "=" Then
                                    ' Exact equality with either bound.
                                    If ((total_achievement_bonus_pencapaian / target) * 100) = dr2.GetDouble("mulai_achievement") Or ((total_achievement_bonus_pencapaian / target) * 100) = dr2.GetDouble("sampai_achievement") Then
                                        If dr2.GetString("nilai_persen") = "1" Then
                                            item.SubItems.Add(format_currency((CType(Replace(dr2.GetString("bonus_persen"), ".", ","), Double) / 100) * total_achievement_bonus_pencapaian))
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_bonus += dr2.GetDouble("bonus")
                                        Else
                                            item.SubItems.Add(format_currency(dr2.GetString("bonus")))
                                            item.SubItems.Add(format_currency(dr2.GetString("bonus_prestasi")))

                                            If conn.State = ConnectionState.Open Then
                                            Else
                                                conn.Open()
                                            End If
                                            is_available_bonus = False

                                            bonus_extra = 0
                                            Dim scheme_bonus_tm_syarat_prestasi As String
                                            ' Text form of the extra-bonus selection.
                                            scheme_bonus_tm_syarat_prestasi = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= " & Replace(((total_achievement_bonus_pencapaian / target) * 100), ",", ".") & " and jumlah_promotor <= " & promotor_target_value & " order by persen_botton desc limit 1"
                                            cmd1 = New MySqlCommand(scheme_bonus_tm_syarat_prestasi, conn)
                                            cmd1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                            dr1 = cmd1.ExecuteReader
                                            Do While dr1.Read
                                                is_available_bonus = True
                                                bonus_extra = dr1.GetDouble("persen_botton")
                                            Loop
                                            dr1.Close()
                                            cmd1.Dispose()

                                            If is_available_bonus = True Then
                                                is_available_bonus = False
                                                scheme_bonus_tm_syarat_prestasi = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = " & bonus_extra
                                                cmd1 = New MySqlCommand(scheme_bonus_tm_syarat_prestasi, conn)
                                                cmd1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                dr1 = cmd1.ExecuteReader
                                                Do While dr1.Read
                                                    is_available_bonus = True
                                                Loop
                                                dr1.Close()
                                                cmd1.Dispose()
                                                If is_available_bonus = True Then
                                                    item.SubItems.Add(format_currency(dr2.GetString("bonus_extra")))
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                            Else
                                                item.SubItems.Add("0")
                                            End If
                                            conn.Close()

                                            item.SubItems.Add(promotor_target_value)
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")

                                            total_bonus += dr2.GetDouble("bonus")
                                            total_bonus_prestasi += dr2.GetDouble("bonus_prestasi")
                                            total_bonus_extra += dr2.GetDouble("bonus_extra")

                                        End If
                                        is_bonus_prestasi = True

                                        Exit Do
                                    End If
                                End If
                            Loop

                            ' No row matched: zeros for the three bonus columns, then the promotor
                            ' count and three blanks.
                            If is_bonus_prestasi = False Then
                                item.SubItems.Add("0")
                                item.SubItems.Add("0")
                                item.SubItems.Add("0")
                                item.SubItems.Add(promotor_target_value)
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                            End If
                            ' No ordinary rows were read at all: the same seven-cell padding.
                            If is_bonus_extra = False Then
                                item.SubItems.Add("0")
                                item.SubItems.Add("0")
                                item.SubItems.Add("0")
                                item.SubItems.Add(promotor_target_value)
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                            End If

                        End If
                        ' Closes the scheme reader and conn2.
                        dr2.Close()
                        cmd2.Dispose()
                        conn2.Close()
                    Else
                        ' No sales groups for the TM: zeros and no scheme lookup.
                        i = i + 1

                        item = ListView1.Items.Add(ComboBox1.Text)
                        item.SubItems.Add(Label2.Text)
                        item.SubItems.Add("")
                        item.SubItems.Add("0")
                        item.SubItems.Add("0")
                        item.SubItems.Add("0")
                        item.SubItems.Add("0")
                        item.SubItems.Add("0")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                    End If

                    ' Same ListView2 rule as in the all-TM branch: append when this section
                    ' started the rows, otherwise update the row whose code equals ComboBox1.Text.
                    If ListView2.Items.Count <> 0 Then
                        If status = 3 Then
                            item2 = ListView2.Items.Add(ComboBox1.Text)
                            item2.SubItems.Add(Label2.Text)
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add(ListView1.Items(i).SubItems(4).Text)
                            item2.SubItems.Add(ListView1.Items(i).SubItems(5).Text)
                            item2.SubItems.Add(ListView1.Items(i).SubItems(6).Text)
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")

                        Else
                            ' Only a row whose first column equals ComboBox1.Text is updated; with
                            ' none, nothing is written.
                            For list As Integer = 0 To ListView2.Items.Count - 1
                                If ListView2.Items(list).Text = ComboBox1.Text Then
                                    ListView2.Items(list).SubItems(4).Text = ListView1.Items(i).SubItems(4).Text
                                    ListView2.Items(list).SubItems(5).Text = ListView1.Items(i).SubItems(5).Text
                                    ListView2.Items(list).SubItems(6).Text = ListView1.Items(i).SubItems(6).Text
                                End If
                            Next

                        End If
                    Else
                        ' First row in an empty ListView2; status 3 records that this section
                        ' created it.
                        item2 = ListView2.Items.Add(ComboBox1.Text)
                        item2.SubItems.Add(Label2.Text)
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add(ListView1.Items(i).SubItems(4).Text)
                        item2.SubItems.Add(ListView1.Items(i).SubItems(5).Text)
                        item2.SubItems.Add(ListView1.Items(i).SubItems(6).Text)
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        status = 3
                    End If
                    dr1.Close()
                    cmd1.Dispose()
                    conn.Close()
                    total_bonus = 0
                    total_bonus_prestasi = 0
                End If
                ' Spacer row; i ends equal to the row count, ready for the yearly section's title.
                i = i + 1
                item = ListView1.Items.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                i = i + 1
            End If
        End If


        ' Yearly bonus section. For each scheme_bonus_year_tm row it lists, for every month of two
        ' intervals, net sales against a monthly target. It then pays 6-month and 12-month bonuses
        ' by tier and carries the larger of the two into ListView2 column 8.
        If CheckBox6.Checked Then
            If ComboBox1.Text <> "" Then

                ' pencapaian_bonus_year_per_bulan_bersih_pencapaian, declared a few lines below,
                ' holds one month's net: that month's sales minus its credit notes.
                Dim pencapaian_bonus_year_bersih_pencapaian As Double = 0
                Dim s_box1 As Boolean = True
                ' is_all_target turns False when any month in the checked range shows "No Target";
                ' in the non-cumulative modes that withholds the bonus.
                Dim is_all_target As Boolean = True
                Dim sesudah_interval As Boolean = True
                ' 12-month sums over both intervals. The target adds every month's
                ' target_per_bulan value whether or not the month had sales, while the achievement
                ' adds only months that returned a sales row.
                Dim target_bonus_year_12_bulan_bersih_pencapaian As Double = 0
                Dim bonus_year_12_bulan_bersih_pencapaian As Double = 0
                ' bonus_year_6_bulan and bonus_year_12_bulan hold the amounts parsed back from the
                ' two total rows; the larger goes to ListView2.
                Dim bonus_year_6_bulan As Double = 0
                Dim bonus_year_12_bulan As Double = 0
                Dim total_cn_bulan As Double = 0
                Dim pencapaian_bonus_year_per_bulan_bersih_pencapaian As Double = 0
                Dim is_available_bonus_year As Boolean = False

                ' index_awal_year is i before the first monthly row of a scheme row and
                ' index_akhir_year is i after its last one, so the monthly rows are
                ' index_awal_year + 1 through index_akhir_year.
                Dim index_awal_year As Integer
                Dim index_akhir_year As Integer

                ' For the best 6-month window, sum_buttom_six_month keeps its target sum and
                ' bonus_year_6_bulan_bersih_pencapaian its achievement sum;
                ' bonus_year_6_bulan_kotor_pencapaian and target_6_bulan accumulate the window
                ' being examined.
                Dim sum_buttom_six_month As Double
                Dim bonus_year_6_bulan_bersih_pencapaian As Double
                Dim bonus_year_6_bulan_kotor_pencapaian As Double
                Dim target_6_bulan As Double

                ' Start and end of the interval being walked; tahun_awal_interval and
                ' bulan_awal_interval advance month by month as the walk proceeds.
                Dim tahun_awal_interval As Integer
                Dim tahun_akhir_interval As Integer
                Dim bulan_awal_interval As Integer
                Dim bulan_akhir_interval As Integer

                ' Title row of the section; i equals the row count here.
                item = ListView1.Items.Add("Bonus Of Year :")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' Header for the monthly rows: interval name in column 3, month in 4, year in 5,
                ' achievement in 6, target in 7, percentage in 8 and Target or No Target in 9. The
                ' 6-month and 12-month calculations read columns 6, 7 and 9 back from these rows.
                item = ListView1.Items.Add("TM Code")
                item.SubItems.Add("TM Name")
                item.SubItems.Add("")
                item.SubItems.Add("Interval")
                item.SubItems.Add("Month")
                item.SubItems.Add("Year")
                item.SubItems.Add("Achievement")
                item.SubItems.Add("Target")
                item.SubItems.Add("Persen(%)")
                item.SubItems.Add("Status")
                item.SubItems.Add("")
                i = i + 1
                ListView1.Items(i).BackColor = Color.BlueViolet
                ListView1.Items(i).ForeColor = Color.White
                ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' "all" walks sales_tm on conn3; any other text is one TM handled in the Else
                ' branch.
                If ComboBox1.Text = "all" Then

                    ' These are declared inside the branch; the single-TM branch declares its own
                    ' cmd1, cmd2, dr1 and dr2.
                    Dim cmd, cmd1, cmd2 As MySqlCommand
                    Dim dr, dr1, dr2 As MySqlDataReader

                    If conn3.State = ConnectionState.Open Then
                    Else
                        conn3.Open()
                    End If

                    ' Outer TM loop on conn3, ordered by kode_tm.
                    Dim str As String = "select * from sales_tm order by kode_tm"
                    cmd = New MySqlCommand(str, conn3)
                    dr = cmd.ExecuteReader
                    Do While dr.Read

                        bonus_year_12_bulan_bersih_pencapaian = 0
                        target_bonus_year_12_bulan_bersih_pencapaian = 0

                        ' conn2 carries the scheme reader dr2 across all scheme rows of the TM,
                        ' while conn serves the monthly credit-note and sales queries.
                        If conn2.State = ConnectionState.Open Then
                        Else
                            conn2.Open()
                        End If

                        ' Rows after index_awal_year, up to index_akhir_year, are the monthly
                        ' rows of this TM's scheme row (index_awal_year is taken again for each
                        ' scheme row). The 6-month and 12-month totals read them back from
                        ' ListView1 by index, so no other rows may be added in between.
                        index_awal_year = i

                        Dim str1 As String
                        ' Every scheme row of the bonus_number in ComboBox10 is processed in turn.
                        ' Each row carries two intervals, a monthly target per interval,
                        ' cumulative flags for the 6-month and 12-month rules, and three tier
                        ' amounts for each rule.
                        str1 = "select * from scheme_bonus_year_tm where bonus_number = @bonus_number "

                        cmd2 = New MySqlCommand(str1, conn2)
                        cmd2.Parameters.AddWithValue("@bonus_number", ComboBox10.Text)
                        dr2 = cmd2.ExecuteReader
                        Do While dr2.Read

                            ' The 12-month sums and the first row index restart for every scheme
                            ' row, so each pair of total rows covers only that row's two intervals.
                            bonus_year_12_bulan_bersih_pencapaian = 0
                            target_bonus_year_12_bulan_bersih_pencapaian = 0
                            index_awal_year = i

                            tahun_awal_interval = dr2.GetInt16("year_awal_interval1")
                            tahun_akhir_interval = dr2.GetInt16("year_akhir_interval1")
                            bulan_awal_interval = bulan(dr2.GetString("bulan_awal_interval1"), "huruf")
                            bulan_akhir_interval = bulan(dr2.GetString("bulan_akhir_interval1"), "huruf")

                            If conn.State = ConnectionState.Open Then
                            Else
                                conn.Open()
                            End If

                            ' A start and end in the same month and year take the single-month
                            ' path; anything else walks month by month.
                            If tahun_awal_interval = tahun_akhir_interval And bulan_awal_interval = bulan_akhir_interval Then
                                total_cn_bulan = 0

                                Dim cn_counts_a1 As String
                                ' Credit-note total of the TM for one calendar month, matched with
                                ' MONTH() and YEAR() on credit_note_date.
                                cn_counts_a1 = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.tm_code = @tm_code and month(a.credit_note_date) = '" & bulan_awal_interval & "' and year(a.credit_note_date) = '" & tahun_awal_interval & "' group by a.tm_code "
                                cmd1 = New MySqlCommand(cn_counts_a1, conn)
                                cmd1.Parameters.AddWithValue("@tm_code", dr.GetString("kode_tm"))
                                dr1 = cmd1.ExecuteReader
                                Do While dr1.Read
                                    total_cn_bulan = dr1.GetDouble("total_cn")
                                Loop
                                dr1.Close()
                                cmd1.Dispose()

                                is_available_bonus_year = False

                                Dim bonus_year_prestasi As String
                                ' Sales total of the TM for the same calendar month, with
                                ' status_actual_of_sales '1'.
                                bonus_year_prestasi = "select tm_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = '" & bulan_awal_interval & "' and year(a.deli_date) = '" & tahun_awal_interval & "' and tm_code = @tm_code group by tm_code "
                                cmd1 = New MySqlCommand(bonus_year_prestasi, conn)
                                cmd1.Parameters.AddWithValue("@tm_code", dr.GetString("kode_tm"))
                                ' The month's target is added before the sales reader runs, so
                                ' months without sales still count toward the 12-month target.
                                target_bonus_year_12_bulan_bersih_pencapaian += dr2.GetDouble("target_per_bulan_interval1")
                                dr1 = cmd1.ExecuteReader
                                Do While dr1.Read

                                    is_available_bonus_year = True
                                    i = i + 1
                                    item = ListView1.Items.Add(dr.GetString("kode_tm"))
                                    item.SubItems.Add(dr.GetString("nama_tm"))
                                    item.SubItems.Add("")

                                    item.SubItems.Add("Interval I")
                                    item.SubItems.Add(bulan(bulan_awal_interval, "angka"))
                                    item.SubItems.Add(tahun_awal_interval)

                                    ' Net for the month is sales minus that month's credit notes.
                                    ' Example: 55,000,000 sales, 2,000,000 credit notes and a
                                    ' target of 50,000,000 give 53,000,000, 106.00 percent and
                                    ' "Target".
                                    pencapaian_bonus_year_per_bulan_bersih_pencapaian = dr1.GetDouble("total_penjualan") - total_cn_bulan
                                    item.SubItems.Add(format_currency(pencapaian_bonus_year_per_bulan_bersih_pencapaian))

                                    item.SubItems.Add(format_currency(dr2.GetString("target_per_bulan_interval1")))
                                    item.SubItems.Add(FormatNumber(((pencapaian_bonus_year_per_bulan_bersih_pencapaian / dr2.GetDouble("target_per_bulan_interval1")) * 100), 2))
                                    ' The status needs the net strictly above the target; a net
                                    ' equal to the target shows "No Target".
                                    If pencapaian_bonus_year_per_bulan_bersih_pencapaian > dr2.GetDouble("target_per_bulan_interval1") Then
                                        item.SubItems.Add("Target")
                                    Else
                                        item.SubItems.Add("No Target")
                                        s_box1 = False
                                    End If
                                    item.SubItems.Add("")

                                    ' Only months with a sales row add to the 12-month
                                    ' achievement.
                                    bonus_year_12_bulan_bersih_pencapaian += pencapaian_bonus_year_per_bulan_bersih_pencapaian

                                Loop
                                dr1.Close()
                                cmd1.Dispose()

                                ' Month without sales: the row shows minus the credit notes, the
                                ' target, 0 percent and "No Target", and nothing is added to the
                                ' 12-month achievement.
                                If is_available_bonus_year = False Then
                                    i = i + 1
                                    item = ListView1.Items.Add(dr.GetString("kode_tm"))
                                    item.SubItems.Add(dr.GetString("nama_tm"))
                                    item.SubItems.Add("")

                                    item.SubItems.Add("Interval I")
                                    item.SubItems.Add(bulan(bulan_awal_interval, "angka"))
                                    item.SubItems.Add(tahun_awal_interval)

                                    item.SubItems.Add(format_currency(0 - total_cn_bulan))
                                    item.SubItems.Add(format_currency(dr2.GetString("target_per_bulan_interval1")))

                                    item.SubItems.Add("0")
                                    item.SubItems.Add("No Target")
                                    item.SubItems.Add("")

                                    s_box1 = False

                                    If bulan_awal_interval = 12 Then
                                        tahun_awal_interval += 1
                                        bulan_awal_interval = 1
                                    Else
                                        bulan_awal_interval += 1
                                    End If

                                End If

                            Else
                                ' Month walk. The stop flag is cleared when the current month
                                ' number equals bulan_akhir_interval, and that month is still
                                ' processed. Example: July 2019 to June 2020 covers July to
                                ' December 2019, wraps to January 2020 and stops after June,
                                ' twelve months. The end year is not compared, so the walk ends at
                                ' the first month carrying the end month's number.
                                sesudah_interval = True
                                Do While sesudah_interval
                                    If bulan_awal_interval = bulan_akhir_interval Then
                                        sesudah_interval = False
                                    End If

                                    total_cn_bulan = 0

                                    Dim cn_counts_a1 As String
                                    ' Credit notes of the current month of the walk, summed for
                                    ' the TM.
                                    cn_counts_a1 = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.tm_code = @tm_code and month(a.credit_note_date) = '" & bulan_awal_interval & "' and year(a.credit_note_date) = '" & tahun_awal_interval & "' group by a.tm_code "
                                    cmd1 = New MySqlCommand(cn_counts_a1, conn)
                                    cmd1.Parameters.AddWithValue("@tm_code", dr.GetString("kode_tm"))
                                    dr1 = cmd1.ExecuteReader
                                    Do While dr1.Read
                                        total_cn_bulan = dr1.GetDouble("total_cn")
                                    Loop
                                    dr1.Close()
                                    cmd1.Dispose()

                                    is_available_bonus_year = False

                                    Dim bonus_year_prestasi As String
                                    bonus_year_prestasi = "select tm_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = '" & bulan_awal_interval & "' and year(a.deli_date) = '" & tahun_awal_interval & "' and tm_code = @tm_code group by tm_code "
                                    cmd1 = New MySqlCommand(bonus_year_prestasi, conn)
                                    cmd1.Parameters.AddWithValue("@tm_code", dr.GetString("kode_tm"))
                                    ' Interval I's monthly target is added for every month of the
                                    ' walk.
                                    target_bonus_year_12_bulan_bersih_pencapaian += dr2.GetDouble("target_per_bulan_interval1")
                                    dr1 = cmd1.ExecuteReader
                                    Do While dr1.Read

                                        is_available_bonus_year = True
                                        i = i + 1
                                        item = ListView1.Items.Add(dr.GetString("kode_tm"))
                                        item.SubItems.Add(dr.GetString("nama_tm"))
                                        item.SubItems.Add("")

                                        item.SubItems.Add("Interval I")
                                        item.SubItems.Add(bulan(bulan_awal_interval, "angka"))
                                        item.SubItems.Add(tahun_awal_interval)

                                        ' Net of the walked month: its sales minus its credit
                                        ' notes.
                                        pencapaian_bonus_year_per_bulan_bersih_pencapaian = dr1.GetDouble("total_penjualan") - total_cn_bulan
                                        item.SubItems.Add(format_currency(pencapaian_bonus_year_per_bulan_bersih_pencapaian))

                                        item.SubItems.Add(format_currency(dr2.GetString("target_per_bulan_interval1")))
                                        item.SubItems.Add(FormatNumber(((pencapaian_bonus_year_per_bulan_bersih_pencapaian / dr2.GetDouble("target_per_bulan_interval1")) * 100), 2))
                                        If pencapaian_bonus_year_per_bulan_bersih_pencapaian > dr2.GetDouble("target_per_bulan_interval1") Then
                                            item.SubItems.Add("Target")
                                        Else
                                            item.SubItems.Add("No Target")
                                            s_box1 = False
                                        End If
                                        item.SubItems.Add("")

                                        bonus_year_12_bulan_bersih_pencapaian += pencapaian_bonus_year_per_bulan_bersih_pencapaian

                                    Loop
                                    dr1.Close()
                                    cmd1.Dispose()

                                    ' A walked month without sales gets the zero row, "No Target",
                                    ' and no addition to the 12-month achievement.
                                    If is_available_bonus_year = False Then
                                        i = i + 1
                                        item = ListView1.Items.Add(dr.GetString("kode_tm"))
                                        item.SubItems.Add(dr.GetString("nama_tm"))
                                        item.SubItems.Add("")

                                        item.SubItems.Add("Interval I")
                                        item.SubItems.Add(bulan(bulan_awal_interval, "angka"))
                                        item.SubItems.Add(tahun_awal_interval)

                                        item.SubItems.Add(format_currency(0 - total_cn_bulan))
                                        item.SubItems.Add(format_currency(dr2.GetString("target_per_bulan_interval1")))

                                        item.SubItems.Add("0")
                                        item.SubItems.Add("No Target")
                                        item.SubItems.Add("")

                                        s_box1 = False
                                    End If
                                    ' December wraps to January of the next year; any other month
                                    ' increases by one.
                                    If bulan_awal_interval = 12 Then
                                        tahun_awal_interval += 1
                                        bulan_awal_interval = 1
                                    Else
                                        bulan_awal_interval += 1
                                    End If
                                Loop
                            End If


                            tahun_awal_interval = dr2.GetInt16("year_awal_interval2")
                            tahun_akhir_interval = dr2.GetInt16("year_akhir_interval2")
                            bulan_awal_interval = bulan(dr2.GetString("bulan_awal_interval2"), "huruf")
                            bulan_akhir_interval = bulan(dr2.GetString("bulan_akhir_interval2"), "huruf")

                            ' Single month or month walk, decided as for Interval I.
                            If tahun_awal_interval = tahun_akhir_interval And bulan_awal_interval = bulan_akhir_interval Then
                                total_cn_bulan = 0

                                Dim cn_counts_a1 As String
                                cn_counts_a1 = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.tm_code = @tm_code and month(a.credit_note_date) = '" & bulan_awal_interval & "' and year(a.credit_note_date) = '" & tahun_awal_interval & "' group by a.tm_code "
                                cmd1 = New MySqlCommand(cn_counts_a1, conn)
                                cmd1.Parameters.AddWithValue("@tm_code", dr.GetString("kode_tm"))
                                dr1 = cmd1.ExecuteReader
                                Do While dr1.Read
                                    total_cn_bulan = dr1.GetDouble("total_cn")
                                Loop
                                dr1.Close()
                                cmd1.Dispose()

                                is_available_bonus_year = False

                                Dim bonus_year_prestasi As String
                                bonus_year_prestasi = "select tm_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = '" & bulan_awal_interval & "' and year(a.deli_date) = '" & tahun_awal_interval & "' and tm_code = @tm_code group by tm_code "
                                cmd1 = New MySqlCommand(bonus_year_prestasi, conn)
                                cmd1.Parameters.AddWithValue("@tm_code", dr.GetString("kode_tm"))
                                ' Interval II's target is added whether or not the month has
                                ' sales.
                                target_bonus_year_12_bulan_bersih_pencapaian += dr2.GetDouble("target_per_bulan_interval2")
                                dr1 = cmd1.ExecuteReader
                                Do While dr1.Read

                                    is_available_bonus_year = True
                                    i = i + 1
                                    item = ListView1.Items.Add(dr.GetString("kode_tm"))
                                    item.SubItems.Add(dr.GetString("nama_tm"))
                                    item.SubItems.Add("")

                                    item.SubItems.Add("Interval II")
                                    item.SubItems.Add(bulan(bulan_awal_interval, "angka"))
                                    item.SubItems.Add(tahun_awal_interval)

                                    ' Net of the month for Interval II, shown in column 6 and
                                    ' added to the 12-month achievement.
                                    pencapaian_bonus_year_per_bulan_bersih_pencapaian = dr1.GetDouble("total_penjualan") - total_cn_bulan
                                    item.SubItems.Add(format_currency(pencapaian_bonus_year_per_bulan_bersih_pencapaian))

                                    item.SubItems.Add(format_currency(dr2.GetString("target_per_bulan_interval2")))
                                    item.SubItems.Add(FormatNumber(((pencapaian_bonus_year_per_bulan_bersih_pencapaian / dr2.GetDouble("target_per_bulan_interval2")) * 100), 2))
                                    If pencapaian_bonus_year_per_bulan_bersih_pencapaian > dr2.GetDouble("target_per_bulan_interval2") Then
                                        item.SubItems.Add("Target")
                                    Else
                                        item.SubItems.Add("No Target")
                                        s_box1 = False
                                    End If
                                    item.SubItems.Add("")

                                    bonus_year_12_bulan_bersih_pencapaian += pencapaian_bonus_year_per_bulan_bersih_pencapaian

                                Loop
                                dr1.Close()
                                cmd1.Dispose()

                                If is_available_bonus_year = False Then
                                    i = i + 1
                                    item = ListView1.Items.Add(dr.GetString("kode_tm"))
                                    item.SubItems.Add(dr.GetString("nama_tm"))
                                    item.SubItems.Add("")

                                    item.SubItems.Add("Interval II")
                                    item.SubItems.Add(bulan(bulan_awal_interval, "angka"))
                                    item.SubItems.Add(tahun_awal_interval)

                                    item.SubItems.Add(format_currency(0 - total_cn_bulan))
                                    item.SubItems.Add(format_currency(dr2.GetString("target_per_bulan_interval2")))

                                    item.SubItems.Add("0")
                                    item.SubItems.Add("No Target")
                                    item.SubItems.Add("")

                                    s_box1 = False
                                End If
                            Else
                                ' Month walk for Interval II, stopping after the month whose
                                ' number equals bulan_akhir_interval.
                                sesudah_interval = True
                                Do While sesudah_interval
                                    If bulan_awal_interval = bulan_akhir_interval Then
                                        sesudah_interval = False
                                    End If

                                    total_cn_bulan = 0

                                    Dim cn_counts_a1 As String
                                    cn_counts_a1 = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.tm_code = @tm_code and month(a.credit_note_date) = '" & bulan_awal_interval & "' and year(a.credit_note_date) = '" & tahun_awal_interval & "' group by a.tm_code "
                                    cmd1 = New MySqlCommand(cn_counts_a1, conn)
                                    cmd1.Parameters.AddWithValue("@tm_code", dr.GetString("kode_tm"))
                                    dr1 = cmd1.ExecuteReader
                                    Do While dr1.Read
                                        total_cn_bulan = dr1.GetDouble("total_cn")
                                    Loop
                                    dr1.Close()
                                    cmd1.Dispose()

                                    is_available_bonus_year = False

                                    Dim bonus_year_prestasi As String
                                    bonus_year_prestasi = "select tm_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = '" & bulan_awal_interval & "' and year(a.deli_date) = '" & tahun_awal_interval & "' and tm_code = @tm_code group by tm_code "
                                    cmd1 = New MySqlCommand(bonus_year_prestasi, conn)
                                    cmd1.Parameters.AddWithValue("@tm_code", dr.GetString("kode_tm"))
                                    ' Each walked month adds target_per_bulan_interval2 to the
                                    ' 12-month target.
                                    target_bonus_year_12_bulan_bersih_pencapaian += dr2.GetDouble("target_per_bulan_interval2")
                                    dr1 = cmd1.ExecuteReader
                                    Do While dr1.Read

                                        is_available_bonus_year = True
                                        i = i + 1
                                        item = ListView1.Items.Add(dr.GetString("kode_tm"))
                                        item.SubItems.Add(dr.GetString("nama_tm"))
                                        item.SubItems.Add("")

                                        item.SubItems.Add("Interval II")
                                        item.SubItems.Add(bulan(bulan_awal_interval, "angka"))
                                        item.SubItems.Add(tahun_awal_interval)

                                        pencapaian_bonus_year_per_bulan_bersih_pencapaian = dr1.GetDouble("total_penjualan") - total_cn_bulan
                                        item.SubItems.Add(format_currency(pencapaian_bonus_year_per_bulan_bersih_pencapaian))

                                        item.SubItems.Add(format_currency(dr2.GetString("target_per_bulan_interval2")))
                                        item.SubItems.Add(FormatNumber(((pencapaian_bonus_year_per_bulan_bersih_pencapaian / dr2.GetDouble("target_per_bulan_interval2")) * 100), 2))
                                        If pencapaian_bonus_year_per_bulan_bersih_pencapaian > dr2.GetDouble("target_per_bulan_interval2") Then
                                            item.SubItems.Add("Target")
                                        Else
                                            item.SubItems.Add("No Target")
                                            s_box1 = False
                                        End If
                                        item.SubItems.Add("")

                                        bonus_year_12_bulan_bersih_pencapaian += pencapaian_bonus_year_per_bulan_bersih_pencapaian

                                    Loop
                                    dr1.Close()
                                    cmd1.Dispose()

                                    If is_available_bonus_year = False Then
                                        i = i + 1
                                        item = ListView1.Items.Add(dr.GetString("kode_tm"))
                                        item.SubItems.Add(dr.GetString("nama_tm"))
                                        item.SubItems.Add("")

                                        item.SubItems.Add("Interval II")
                                        item.SubItems.Add(bulan(bulan_awal_interval, "angka"))
                                        item.SubItems.Add(tahun_awal_interval)

                                        item.SubItems.Add(format_currency(0 - total_cn_bulan))
                                        item.SubItems.Add(format_currency(dr2.GetString("target_per_bulan_interval2")))

                                        item.SubItems.Add("0")
                                        item.SubItems.Add("No Target")
                                        item.SubItems.Add("")

                                        s_box1 = False
                                    End If
                                    If bulan_awal_interval = 12 Then
                                        tahun_awal_interval += 1
                                        bulan_awal_interval = 1
                                    Else
                                        bulan_awal_interval += 1
                                    End If
                                Loop
                            End If

                            ' index_akhir_year marks the last monthly row of this scheme row; the
                            ' rows after index_awal_year up to here are what both totals read.
                            index_akhir_year = i


                            ' Without monthly rows both totals show 0 and both parsed amounts are
                            ' set to 0.
                            If index_awal_year = index_akhir_year Then
                                i = i + 1
                                item = ListView1.Items.Add(dr.GetString("kode_tm"))
                                item.SubItems.Add(dr.GetString("nama_tm"))
                                item.SubItems.Add("")
                                item.SubItems.Add("")

                                item.SubItems.Add("Total Bonus Of Year [6 bulan]")

                                item.SubItems.Add("")
                                item.SubItems.Add("")

                                item.SubItems.Add("")

                                item.SubItems.Add("0")
                                item.SubItems.Add("")
                                item.SubItems.Add("")

                                ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)

                                i = i + 1
                                item = ListView1.Items.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")

                                item.SubItems.Add("Total Bonus Of Year [12 bulan]")

                                item.SubItems.Add("")
                                item.SubItems.Add("")

                                item.SubItems.Add("")

                                item.SubItems.Add("0")
                                item.SubItems.Add("")
                                item.SubItems.Add("")

                                ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)

                                bonus_year_6_bulan = 0
                                bonus_year_12_bulan = 0
                            Else
                                ' 6-month total row: the label sits in column 4, columns 5 to 8
                                ' are blank, and column 9 receives the "Bonus : amount" text.
                                i = i + 1
                                item = ListView1.Items.Add(dr.GetString("kode_tm"))
                                item.SubItems.Add(dr.GetString("nama_tm"))
                                item.SubItems.Add("")
                                item.SubItems.Add("")

                                item.SubItems.Add("Total Bonus Of Year [6 Month]")

                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")

                                ' masa_6bulan_value_cummulative "0" requires every month in a
                                ' window to have met its target; any other value sums windows
                                ' regardless of their status.
                                If dr2.GetString("masa_6bulan_value_cummulative") = "0" Then

                                    is_all_target = True

                                    bonus_year_6_bulan_bersih_pencapaian = 0
                                    bonus_year_6_bulan_kotor_pencapaian = 0
                                    sum_buttom_six_month = 0
                                    target_6_bulan = 0

                                    ' Sliding windows over the monthly rows. With N =
                                    ' index_akhir_year - index_awal_year rows, each window spans
                                    ' Int((N - 1) / 2) + 1 rows, and windows start at each row up
                                    ' to the last full one. Example: N = 12 and index_awal_year =
                                    ' 10 give windows of 6 rows starting at rows 11 through 17,
                                    ' seven windows in all.
                                    For x As Integer = index_awal_year + 1 To CInt(index_akhir_year - Int((index_akhir_year - (index_awal_year + 1)) / 2))
                                        If x - index_akhir_year - Int(index_awal_year / 2) <> 0 Then
                                            is_all_target = True
                                            ' Inner loop over one window; a "No Target" row ends
                                            ' the window early through the label below.
                                            For y As Integer = x To CInt(x + Int((index_akhir_year - (index_awal_year + 1)) / 2))
                                                'untuk pencapaian 6 bulan
                                                If ListView1.Items(y).SubItems(9).Text = "No Target" Then
                                                    is_all_target = False
                                                    GoTo NEXT_BONUS_YEAR
                                                Else
                                                    ' Achievement and target are read back from the
                                                    ' display text: dots are removed before Int, so
                                                    ' these sums rely on the formatted cells using dots
                                                    ' only as thousands separators. Example:
                                                    ' "53.000.000" gives 53000000.
                                                    bonus_year_6_bulan_kotor_pencapaian += Int(Replace(ListView1.Items(y).SubItems(6).Text, ".", ""))
                                                    target_6_bulan += Int(Replace(ListView1.Items(y).SubItems(7).Text, ".", ""))
                                                End If
                                            Next
NEXT_BONUS_YEAR:
                                            ' A window containing a missed month is discarded and
                                            ' its partial sums are cleared.
                                            If is_all_target = False Then
                                                bonus_year_6_bulan_kotor_pencapaian = 0
                                                target_6_bulan = 0
                                            Else
                                                ' Keeps the window with the best
                                                ' achievement-to-target ratio. While the kept target
                                                ' is 0, a window replaces it only with a larger
                                                ' achievement sum. After that, a window replaces it
                                                ' only with a strictly higher ratio. Example: a kept
                                                ' 330 over 300 (1.10) is replaced by 350 over 310
                                                ' (about 1.13).
                                                If sum_buttom_six_month = 0 Then
                                                    If bonus_year_6_bulan_kotor_pencapaian > bonus_year_6_bulan_bersih_pencapaian Then
                                                        bonus_year_6_bulan_bersih_pencapaian = bonus_year_6_bulan_kotor_pencapaian
                                                        sum_buttom_six_month = target_6_bulan
                                                    End If
                                                Else
                                                    If (bonus_year_6_bulan_kotor_pencapaian / target_6_bulan) > (bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) Then
                                                        bonus_year_6_bulan_bersih_pencapaian = bonus_year_6_bulan_kotor_pencapaian
                                                        sum_buttom_six_month = target_6_bulan
                                                    End If
                                                End If

                                                ' Clears the window sums before the next start row.
                                                bonus_year_6_bulan_kotor_pencapaian = 0
                                                target_6_bulan = 0
                                            End If

                                        Else
                                            GoTo EXIT_SUM_YEAR_6_BLN
                                        End If
                                    Next
EXIT_SUM_YEAR_6_BLN:

                                    ' A window is kept only if it met every month's target and had
                                    ' a positive achievement sum; without one, the 6-month bonus
                                    ' text is "Bonus : 0".
                                    If bonus_year_6_bulan_bersih_pencapaian <> 0 Then

                                        If sum_buttom_six_month = 0 Then
                                            If bonus_year_6_bulan_bersih_pencapaian * 100 >= 100 And bonus_year_6_bulan_bersih_pencapaian * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_100_bonus")))
                                            ElseIf (bonus_year_6_bulan_bersih_pencapaian * 100) * 100 >= 150 And bonus_year_6_bulan_bersih_pencapaian * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_150_bonus")))
                                            ElseIf bonus_year_6_bulan_bersih_pencapaian >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_200_bonus")))
                                            Else
                                                item.SubItems.Add("Bonus : 0")
                                            End If
                                        Else
                                            ' The kept window's ratio as a percentage picks the
                                            ' tier: 100 to below 150 pays masa_6bulan_100_bonus,
                                            ' 150 to below 200 masa_6bulan_150_bonus, and 200 or
                                            ' more masa_6bulan_200_bonus, with nothing below 100.
                                            ' Example: 660,000,000 over 600,000,000 is 110
                                            ' percent, the 100 tier.
                                            If ((bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) * 100) >= 100 And ((bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) * 100) < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_100_bonus")))
                                            ElseIf ((bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) * 100) >= 150 And ((bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) * 100) < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_150_bonus")))
                                            ElseIf ((bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) * 100) >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_200_bonus")))
                                            Else
                                                item.SubItems.Add("Bonus : 0")
                                            End If
                                        End If

                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                    End If

                                    item.SubItems.Add("")
                                Else
                                    ' Cumulative mode: every window is summed whatever the status
                                    ' of its months, and the best ratio is kept in the same way.
                                    bonus_year_6_bulan_bersih_pencapaian = 0
                                    bonus_year_6_bulan_kotor_pencapaian = 0
                                    sum_buttom_six_month = 0
                                    target_6_bulan = 0

                                    ' Same window bounds as in the non-cumulative mode: windows of
                                    ' Int((N - 1) / 2) + 1 rows, one per start row.
                                    For x As Integer = index_awal_year + 1 To CInt(index_akhir_year - Int((index_akhir_year - (index_awal_year + 1)) / 2))
                                        For y As Integer = x To CInt(x + Int((index_akhir_year - (index_awal_year + 1)) / 2))

                                            ' Cells parsed by removing dots and applying Int, as
                                            ' above.
                                            bonus_year_6_bulan_kotor_pencapaian += Int(Replace(ListView1.Items(y).SubItems(6).Text, ".", ""))
                                            target_6_bulan += Int(Replace(ListView1.Items(y).SubItems(7).Text, ".", ""))

                                        Next
                                        ' The best window is kept by ratio, as in the
                                        ' non-cumulative mode.
                                        If sum_buttom_six_month = 0 Then
                                            If bonus_year_6_bulan_kotor_pencapaian > bonus_year_6_bulan_bersih_pencapaian Then
                                                bonus_year_6_bulan_bersih_pencapaian = bonus_year_6_bulan_kotor_pencapaian
                                                sum_buttom_six_month = target_6_bulan
                                            End If
                                        Else
                                            If (bonus_year_6_bulan_kotor_pencapaian / target_6_bulan) > (bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) Then
                                                bonus_year_6_bulan_bersih_pencapaian = bonus_year_6_bulan_kotor_pencapaian
                                                sum_buttom_six_month = target_6_bulan
                                            End If
                                        End If
                                        bonus_year_6_bulan_kotor_pencapaian = 0
                                        target_6_bulan = 0

                                    Next

                                    ' In cumulative mode the kept window pays only when its
                                    ' achievement exceeds its target, then by the same percentage
                                    ' tiers.
                                    If bonus_year_6_bulan_bersih_pencapaian > sum_buttom_six_month Then
                                        If sum_buttom_six_month = 0 Then
                                            If bonus_year_6_bulan_bersih_pencapaian * 100 >= 100 And bonus_year_6_bulan_bersih_pencapaian * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_100_bonus")))
                                            ElseIf (bonus_year_6_bulan_bersih_pencapaian * 100) * 100 >= 150 And bonus_year_6_bulan_bersih_pencapaian * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_150_bonus")))
                                            ElseIf bonus_year_6_bulan_bersih_pencapaian >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_200_bonus")))
                                            Else
                                                item.SubItems.Add("Bonus : 0")
                                            End If
                                        Else
                                            ' Tiers: 100 to below 150, 150 to below 200, 200 or
                                            ' more, each paying the matching masa_6bulan amount.
                                            If (bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) * 100 >= 100 And ((bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) * 100) < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_100_bonus")))
                                            ElseIf (bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) * 100 >= 150 And ((bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) * 100) < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_150_bonus")))
                                            ElseIf (bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) * 100 >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_200_bonus")))
                                            Else
                                                item.SubItems.Add("Bonus : 0")
                                            End If
                                        End If

                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                    End If
                                    item.SubItems.Add("")

                                End If

                                ' The amount is parsed back from column 9: the text after " : "
                                ' has its dots removed and is converted to Double, so the row just
                                ' built must keep that "Bonus : amount" form.
                                bonus_year_6_bulan = CType(Replace(Split(ListView1.Items(i).SubItems(9).Text, " : ")(1), ".", ""), Double)
                                ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)

                                'Bonus Of Year[12 bulan]
                                i = i + 1
                                ' 12-month total row: the achievement and target sums of both
                                ' intervals go into columns 6 and 7, and their percentage into
                                ' column 8.
                                item = ListView1.Items.Add(dr.GetString("kode_tm"))
                                item.SubItems.Add(dr.GetString("nama_tm"))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Year [12 Month]")
                                item.SubItems.Add("")
                                item.SubItems.Add(format_currency(bonus_year_12_bulan_bersih_pencapaian))
                                item.SubItems.Add(format_currency(target_bonus_year_12_bulan_bersih_pencapaian))
                                ' With a zero 12-month target this percentage is a non-finite
                                ' Double, formatted as text.
                                item.SubItems.Add(FormatNumber(((bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100), 2))

                                ' Non-cumulative 12-month rule: every monthly row from
                                ' index_awal_year + 1 to index_akhir_year must show "Target";
                                ' otherwise the bonus is 0.
                                If dr2.GetString("masa_12bulan_value_cummulative") = "0" Then
                                    is_all_target = True
                                    For x As Integer = index_awal_year + 1 To index_akhir_year
                                        If ListView1.Items(x).SubItems(9).Text = "No Target" Then
                                            is_all_target = False
                                            GoTo NEXT_BONUS_YEAR_12_BULAN
                                        End If
                                    Next
NEXT_BONUS_YEAR_12_BULAN:

                                    ' All months met their targets, so the tiers below decide the
                                    ' amount.
                                    If is_all_target = True Then
                                        If target_bonus_year_12_bulan_bersih_pencapaian = 0 Then
                                            If bonus_year_12_bulan_bersih_pencapaian * 100 >= 100 And bonus_year_12_bulan_bersih_pencapaian * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_12bulan_100_bonus")))
                                            ElseIf bonus_year_12_bulan_bersih_pencapaian * 100 >= 150 And bonus_year_12_bulan_bersih_pencapaian * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_12bulan_150_bonus")))
                                            ElseIf bonus_year_12_bulan_bersih_pencapaian * 100 >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_12bulan_200_bonus")))
                                            Else
                                                item.SubItems.Add("Bonus : 0")
                                            End If
                                        Else
                                            ' Tiers on total achievement over total target: 100 to
                                            ' below 150, 150 to below 200, and 200 or more pay
                                            ' masa_12bulan_100_bonus, masa_12bulan_150_bonus and
                                            ' masa_12bulan_200_bonus. Example: 1,260,000,000 over
                                            ' 1,200,000,000 is 105 percent, the 100 tier.
                                            If (bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100 >= 100 And ((bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100) < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_12bulan_100_bonus")))
                                            ElseIf (bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100 >= 150 And ((bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100) < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_12bulan_150_bonus")))
                                            ElseIf (bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100 >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_12bulan_200_bonus")))
                                            Else
                                                item.SubItems.Add("Bonus : 0")
                                            End If
                                        End If

                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                    End If
                                    item.SubItems.Add("")
                                Else
                                    ' Cumulative 12-month rule: pays only when the total
                                    ' achievement exceeds the total target, then by tier.
                                    If bonus_year_12_bulan_bersih_pencapaian > target_bonus_year_12_bulan_bersih_pencapaian Then
                                        If target_bonus_year_12_bulan_bersih_pencapaian = 0 Then
                                            If bonus_year_12_bulan_bersih_pencapaian * 100 >= 100 And bonus_year_12_bulan_bersih_pencapaian * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_100_bonus")))
                                            ElseIf (bonus_year_12_bulan_bersih_pencapaian * 100) * 100 >= 150 And bonus_year_12_bulan_bersih_pencapaian * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_150_bonus")))
                                            ElseIf bonus_year_12_bulan_bersih_pencapaian >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_200_bonus")))
                                            Else
                                                item.SubItems.Add("Bonus : 0")
                                            End If
                                        Else
                                            ' Same three tiers on the 12-month percentage.
                                            If (bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100 >= 100 And (bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_12bulan_100_bonus")))
                                            ElseIf (bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100 >= 150 And (bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_12bulan_150_bonus")))
                                            ElseIf (bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100 >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_12bulan_200_bonus")))
                                            Else
                                                item.SubItems.Add("Bonus : 0")
                                            End If
                                        End If
                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                    End If
                                    item.SubItems.Add("")
                                End If

                                ' The 12-month amount is parsed back from column 9 in the same
                                ' way.
                                bonus_year_12_bulan = CType(Replace(Split(ListView1.Items(i).SubItems(9).Text, " : ")(1), ".", ""), Double)
                                ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)

                            End If

                        Loop

                        ' After all scheme rows, the last row's two amounts remain, and the larger
                        ' goes to ListView2 column 8; when they are equal, the 12-month amount is
                        ' used.
                        If ListView2.Items.Count <> 0 Then
                            ' status 6 means this section created the ListView2 rows, so each TM
                            ' is appended with only column 8 filled.
                            If status = 6 Then
                                item2 = ListView2.Items.Add(dr.GetString("kode_tm"))
                                item2.SubItems.Add(dr.GetString("nama_tm"))
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                ' The larger of the two amounts is written; with both 0 the cell
                                ' shows the formatted 0.
                                If bonus_year_6_bulan > bonus_year_12_bulan Then
                                    item2.SubItems.Add(format_currency(bonus_year_6_bulan))
                                Else
                                    item2.SubItems.Add(format_currency(bonus_year_12_bulan))
                                End If
                                item2.SubItems.Add("")
                            Else
                                ' Otherwise an earlier section created the rows, and the one whose
                                ' code equals kode_tm gets column 8 updated.
                                For list As Integer = 0 To ListView2.Items.Count - 1
                                    If ListView2.Items(list).Text = dr.GetString("kode_tm") Then
                                        If bonus_year_6_bulan > bonus_year_12_bulan Then
                                            ListView2.Items(list).SubItems(8).Text = format_currency(bonus_year_6_bulan)
                                        Else
                                            ListView2.Items(list).SubItems(8).Text = format_currency(bonus_year_12_bulan)
                                        End If
                                    End If
                                Next
                            End If
                        Else
                            ' Empty ListView2: the row is created here and status is set to 6.
                            item2 = ListView2.Items.Add(dr.GetString("kode_tm"))
                            item2.SubItems.Add(dr.GetString("nama_tm"))
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            If bonus_year_6_bulan > bonus_year_12_bulan Then
                                item2.SubItems.Add(format_currency(bonus_year_6_bulan))
                            Else
                                item2.SubItems.Add(format_currency(bonus_year_12_bulan))
                            End If
                            item2.SubItems.Add("")
                            status = 6
                        End If

                        ' conn stays open across the months of all scheme rows and is closed here
                        ' per TM, along with the scheme reader and conn2.
                        conn.Close()
                        dr2.Close()
                        cmd2.Dispose()
                        conn2.Close()

                    Loop
                    dr.Close()
                    cmd.Dispose()
                    conn3.Close()

                Else

                    ' Single-TM branch: the same month walks and totals for ComboBox1.Text, with
                    ' Label2.Text as the name.
                    Dim cmd1, cmd2 As MySqlCommand
                    Dim dr1, dr2 As MySqlDataReader

                    ' 12-month sums start at zero and are reset again for each scheme row.
                    bonus_year_12_bulan_bersih_pencapaian = 0
                    target_bonus_year_12_bulan_bersih_pencapaian = 0

                    If conn2.State = ConnectionState.Open Then
                    Else
                        conn2.Open()
                    End If

                    ' Monthly rows of the selected TM start after this index (taken again for each
                    ' scheme row), and the totals read them back by index.
                    index_awal_year = i

                    ' Scheme rows for the bonus_number in ComboBox10, each processed in turn.
                    Dim str1 As String
                    str1 = "select * from scheme_bonus_year_tm where bonus_number = @bonus_number "

                    cmd2 = New MySqlCommand(str1, conn2)
                    cmd2.Parameters.AddWithValue("@bonus_number", ComboBox10.Text)
                    dr2 = cmd2.ExecuteReader
                    Do While dr2.Read

                        ' Resets the 12-month sums and the first-row index for this scheme row.
                        bonus_year_12_bulan_bersih_pencapaian = 0
                        target_bonus_year_12_bulan_bersih_pencapaian = 0
                        index_awal_year = i

                        tahun_awal_interval = dr2.GetInt16("year_awal_interval1")
                        tahun_akhir_interval = dr2.GetInt16("year_akhir_interval1")
                        bulan_awal_interval = bulan(dr2.GetString("bulan_awal_interval1"), "huruf")
                        bulan_akhir_interval = bulan(dr2.GetString("bulan_akhir_interval1"), "huruf")

                        If conn.State = ConnectionState.Open Then
                        Else
                            conn.Open()
                        End If

                        ' Single month or month walk, as in the all-TM branch.
                        If tahun_awal_interval = tahun_akhir_interval And bulan_awal_interval = bulan_akhir_interval Then
                            total_cn_bulan = 0

                            Dim cn_counts_a1 As String
                            ' Credit notes of the single month for the chosen TM.
                            cn_counts_a1 = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.tm_code = @tm_code and month(a.credit_note_date) = '" & bulan_awal_interval & "' and year(a.credit_note_date) = '" & tahun_awal_interval & "' group by a.tm_code "
                            cmd1 = New MySqlCommand(cn_counts_a1, conn)
                            cmd1.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                            dr1 = cmd1.ExecuteReader
                            Do While dr1.Read
                                total_cn_bulan = dr1.GetDouble("total_cn")
                            Loop
                            dr1.Close()
                            cmd1.Dispose()

                            is_available_bonus_year = False

                            Dim bonus_year_prestasi As String
                            ' Sales of the single month for the chosen TM.
                            bonus_year_prestasi = "select tm_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = '" & bulan_awal_interval & "' and year(a.deli_date) = '" & tahun_awal_interval & "' and tm_code = @tm_code group by tm_code "
                            cmd1 = New MySqlCommand(bonus_year_prestasi, conn)
                            cmd1.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                            ' The target is counted even when the month has no sales.
                            target_bonus_year_12_bulan_bersih_pencapaian += dr2.GetDouble("target_per_bulan_interval1")
                            dr1 = cmd1.ExecuteReader
                            Do While dr1.Read

                                is_available_bonus_year = True
                                i = i + 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")

                                item.SubItems.Add("Interval I")
                                item.SubItems.Add(bulan(bulan_awal_interval, "angka"))
                                item.SubItems.Add(tahun_awal_interval)

                                ' Net of the month: sales minus credit notes.
                                pencapaian_bonus_year_per_bulan_bersih_pencapaian = dr1.GetDouble("total_penjualan") - total_cn_bulan
                                item.SubItems.Add(format_currency(pencapaian_bonus_year_per_bulan_bersih_pencapaian))

                                item.SubItems.Add(format_currency(dr2.GetString("target_per_bulan_interval1")))
                                item.SubItems.Add(FormatNumber(((pencapaian_bonus_year_per_bulan_bersih_pencapaian / dr2.GetDouble("target_per_bulan_interval1")) * 100), 2))
                                ' Only a net strictly above the target shows "Target".
                                If pencapaian_bonus_year_per_bulan_bersih_pencapaian > dr2.GetDouble("target_per_bulan_interval1") Then
                                    item.SubItems.Add("Target")
                                Else
                                    item.SubItems.Add("No Target")
                                    s_box1 = False
                                End If
                                item.SubItems.Add("")

                                bonus_year_12_bulan_bersih_pencapaian += pencapaian_bonus_year_per_bulan_bersih_pencapaian

                            Loop
                            dr1.Close()
                            cmd1.Dispose()

                            ' Month without sales: zero row with "No Target".
                            If is_available_bonus_year = False Then
                                i = i + 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")

                                item.SubItems.Add("Interval I")
                                item.SubItems.Add(bulan(bulan_awal_interval, "angka"))
                                item.SubItems.Add(tahun_awal_interval)

                                item.SubItems.Add(format_currency(0 - total_cn_bulan))
                                item.SubItems.Add(format_currency(dr2.GetString("target_per_bulan_interval1")))

                                item.SubItems.Add("0")
                                item.SubItems.Add("No Target")
                                item.SubItems.Add("")

                                s_box1 = False

                                If bulan_awal_interval = 12 Then
                                    tahun_awal_interval += 1
                                    bulan_awal_interval = 1
                                Else
                                    bulan_awal_interval += 1
                                End If

                            End If

                        Else
                            ' Walk until the month number equals bulan_akhir_interval, wrapping
                            ' December to January.
                            sesudah_interval = True
                            Do While sesudah_interval
                                If bulan_awal_interval = bulan_akhir_interval Then
                                    sesudah_interval = False
                                End If

                                total_cn_bulan = 0

                                Dim cn_counts_a1 As String
                                cn_counts_a1 = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.tm_code = @tm_code and month(a.credit_note_date) = '" & bulan_awal_interval & "' and year(a.credit_note_date) = '" & tahun_awal_interval & "' group by a.tm_code "
                                cmd1 = New MySqlCommand(cn_counts_a1, conn)
                                cmd1.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                                dr1 = cmd1.ExecuteReader
                                Do While dr1.Read
                                    total_cn_bulan = dr1.GetDouble("total_cn")
                                Loop
                                dr1.Close()
                                cmd1.Dispose()

                                is_available_bonus_year = False

                                Dim bonus_year_prestasi As String
                                bonus_year_prestasi = "select tm_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = '" & bulan_awal_interval & "' and year(a.deli_date) = '" & tahun_awal_interval & "' and tm_code = @tm_code group by tm_code "
                                cmd1 = New MySqlCommand(bonus_year_prestasi, conn)
                                cmd1.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                                ' The target is added for every walked month.
                                target_bonus_year_12_bulan_bersih_pencapaian += dr2.GetDouble("target_per_bulan_interval1")
                                dr1 = cmd1.ExecuteReader
                                Do While dr1.Read

                                    is_available_bonus_year = True
                                    i = i + 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("")

                                    item.SubItems.Add("Interval I")
                                    item.SubItems.Add(bulan(bulan_awal_interval, "angka"))
                                    item.SubItems.Add(tahun_awal_interval)

                                    ' Net of the walked month, shown and added to the 12-month
                                    ' achievement.
                                    pencapaian_bonus_year_per_bulan_bersih_pencapaian = dr1.GetDouble("total_penjualan") - total_cn_bulan
                                    item.SubItems.Add(format_currency(pencapaian_bonus_year_per_bulan_bersih_pencapaian))

                                    item.SubItems.Add(format_currency(dr2.GetString("target_per_bulan_interval1")))
                                    item.SubItems.Add(FormatNumber(((pencapaian_bonus_year_per_bulan_bersih_pencapaian / dr2.GetDouble("target_per_bulan_interval1")) * 100), 2))
                                    If pencapaian_bonus_year_per_bulan_bersih_pencapaian > dr2.GetDouble("target_per_bulan_interval1") Then
                                        item.SubItems.Add("Target")
                                    Else
                                        item.SubItems.Add("No Target")
                                        s_box1 = False
                                    End If
                                    item.SubItems.Add("")

                                    bonus_year_12_bulan_bersih_pencapaian += pencapaian_bonus_year_per_bulan_bersih_pencapaian

                                Loop
                                dr1.Close()
                                cmd1.Dispose()

                                ' A walked month without sales gets the zero row.
                                If is_available_bonus_year = False Then
                                    i = i + 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("")

                                    item.SubItems.Add("Interval I")
                                    item.SubItems.Add(bulan(bulan_awal_interval, "angka"))
                                    item.SubItems.Add(tahun_awal_interval)

                                    item.SubItems.Add(format_currency(0 - total_cn_bulan))
                                    item.SubItems.Add(format_currency(dr2.GetString("target_per_bulan_interval1")))

                                    item.SubItems.Add("0")
                                    item.SubItems.Add("No Target")
                                    item.SubItems.Add("")

                                    s_box1 = False
                                End If
                                ' December wraps to January of the next year.
                                If bulan_awal_interval = 12 Then
                                    tahun_awal_interval += 1
                                    bulan_awal_interval = 1
                                Else
                                    bulan_awal_interval += 1
                                End If
                            Loop
                        End If


                        ' Interval II bounds; its monthly rows follow those of Interval I.
                        tahun_awal_interval = dr2.GetInt16("year_awal_interval2")
                        tahun_akhir_interval = dr2.GetInt16("year_akhir_interval2")
                        bulan_awal_interval = bulan(dr2.GetString("bulan_awal_interval2"), "huruf")
                        bulan_akhir_interval = bulan(dr2.GetString("bulan_akhir_interval2"), "huruf")

                        ' Single month or month walk for Interval II.
                        If tahun_awal_interval = tahun_akhir_interval And bulan_awal_interval = bulan_akhir_interval Then
                            total_cn_bulan = 0

                            Dim cn_counts_a1 As String
                            cn_counts_a1 = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.tm_code = @tm_code and month(a.credit_note_date) = '" & bulan_awal_interval & "' and year(a.credit_note_date) = '" & tahun_awal_interval & "' group by a.tm_code "
                            cmd1 = New MySqlCommand(cn_counts_a1, conn)
                            cmd1.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                            dr1 = cmd1.ExecuteReader
                            Do While dr1.Read
                                total_cn_bulan = dr1.GetDouble("total_cn")
                            Loop
                            dr1.Close()
                            cmd1.Dispose()

                            is_available_bonus_year = False

                            Dim bonus_year_prestasi As String
                            bonus_year_prestasi = "select tm_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = '" & bulan_awal_interval & "' and year(a.deli_date) = '" & tahun_awal_interval & "' and tm_code = @tm_code group by tm_code "
                            cmd1 = New MySqlCommand(bonus_year_prestasi, conn)
                            cmd1.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                            ' Interval II's target is added before its sales reader runs.
                            target_bonus_year_12_bulan_bersih_pencapaian += dr2.GetDouble("target_per_bulan_interval2")
                            dr1 = cmd1.ExecuteReader
                            Do While dr1.Read

                                is_available_bonus_year = True
                                i = i + 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")

                                item.SubItems.Add("Interval II")
                                item.SubItems.Add(bulan(bulan_awal_interval, "angka"))
                                item.SubItems.Add(tahun_awal_interval)

                                pencapaian_bonus_year_per_bulan_bersih_pencapaian = dr1.GetDouble("total_penjualan") - total_cn_bulan
                                item.SubItems.Add(format_currency(pencapaian_bonus_year_per_bulan_bersih_pencapaian))

                                item.SubItems.Add(format_currency(dr2.GetString("target_per_bulan_interval2")))
                                item.SubItems.Add(FormatNumber(((pencapaian_bonus_year_per_bulan_bersih_pencapaian / dr2.GetDouble("target_per_bulan_interval2")) * 100), 2))
                                If pencapaian_bonus_year_per_bulan_bersih_pencapaian > dr2.GetDouble("target_per_bulan_interval2") Then
                                    item.SubItems.Add("Target")
                                Else
                                    item.SubItems.Add("No Target")
                                    s_box1 = False
                                End If
                                item.SubItems.Add("")

                                bonus_year_12_bulan_bersih_pencapaian += pencapaian_bonus_year_per_bulan_bersih_pencapaian

                            Loop
                            dr1.Close()
                            cmd1.Dispose()

                            ' Month without sales in Interval II: zero row and "No Target".
                            If is_available_bonus_year = False Then
                                i = i + 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")

                                item.SubItems.Add("Interval II")
                                item.SubItems.Add(bulan(bulan_awal_interval, "angka"))
                                item.SubItems.Add(tahun_awal_interval)

                                item.SubItems.Add(format_currency(0 - total_cn_bulan))
                                item.SubItems.Add(format_currency(dr2.GetString("target_per_bulan_interval2")))

                                item.SubItems.Add("0")
                                item.SubItems.Add("No Target")
                                item.SubItems.Add("")

                                s_box1 = False
                            End If
                        Else
                            ' Month walk for Interval II.
                            sesudah_interval = True
                            Do While sesudah_interval
                                If bulan_awal_interval = bulan_akhir_interval Then
                                    sesudah_interval = False
                                End If

                                total_cn_bulan = 0

                                Dim cn_counts_a1 As String
                                cn_counts_a1 = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.tm_code = @tm_code and month(a.credit_note_date) = '" & bulan_awal_interval & "' and year(a.credit_note_date) = '" & tahun_awal_interval & "' group by a.tm_code "
                                cmd1 = New MySqlCommand(cn_counts_a1, conn)
                                cmd1.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                                dr1 = cmd1.ExecuteReader
                                Do While dr1.Read
                                    total_cn_bulan = dr1.GetDouble("total_cn")
                                Loop
                                dr1.Close()
                                cmd1.Dispose()

                                is_available_bonus_year = False

                                Dim bonus_year_prestasi As String
                                bonus_year_prestasi = "select tm_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = '" & bulan_awal_interval & "' and year(a.deli_date) = '" & tahun_awal_interval & "' and tm_code = @tm_code group by tm_code "
                                cmd1 = New MySqlCommand(bonus_year_prestasi, conn)
                                cmd1.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                                ' Target added per walked month of Interval II.
                                target_bonus_year_12_bulan_bersih_pencapaian += dr2.GetDouble("target_per_bulan_interval2")
                                dr1 = cmd1.ExecuteReader
                                Do While dr1.Read

                                    is_available_bonus_year = True
                                    i = i + 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("")

                                    item.SubItems.Add("Interval II")
                                    item.SubItems.Add(bulan(bulan_awal_interval, "angka"))
                                    item.SubItems.Add(tahun_awal_interval)

                                    pencapaian_bonus_year_per_bulan_bersih_pencapaian = dr1.GetDouble("total_penjualan") - total_cn_bulan
                                    item.SubItems.Add(format_currency(pencapaian_bonus_year_per_bulan_bersih_pencapaian))

                                    item.SubItems.Add(format_currency(dr2.GetString("target_per_bulan_interval2")))
                                    item.SubItems.Add(FormatNumber(((pencapaian_bonus_year_per_bulan_bersih_pencapaian / dr2.GetDouble("target_per_bulan_interval2")) * 100), 2))
                                    If pencapaian_bonus_year_per_bulan_bersih_pencapaian > dr2.GetDouble("target_per_bulan_interval2") Then
                                        item.SubItems.Add("Target")
                                    Else
                                        item.SubItems.Add("No Target")
                                        s_box1 = False
                                    End If
                                    item.SubItems.Add("")

                                    bonus_year_12_bulan_bersih_pencapaian += pencapaian_bonus_year_per_bulan_bersih_pencapaian

                                Loop
                                dr1.Close()
                                cmd1.Dispose()

                                If is_available_bonus_year = False Then
                                    i = i + 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("")

                                    item.SubItems.Add("Interval II")
                                    item.SubItems.Add(bulan(bulan_awal_interval, "angka"))
                                    item.SubItems.Add(tahun_awal_interval)

                                    item.SubItems.Add(format_currency(0 - total_cn_bulan))
                                    item.SubItems.Add(format_currency(dr2.GetString("target_per_bulan_interval2")))

                                    item.SubItems.Add("0")
                                    item.SubItems.Add("No Target")
                                    item.SubItems.Add("")

                                    s_box1 = False
                                End If
                                If bulan_awal_interval = 12 Then
                                    tahun_awal_interval += 1
                                    bulan_awal_interval = 1
                                Else
                                    bulan_awal_interval += 1
                                End If
                            Loop
                        End If

                        ' Last monthly row index for this scheme row.
                        index_akhir_year = i


                        ' No monthly rows: both totals shown as 0.
                        If index_awal_year = index_akhir_year Then
                            i = i + 1
                            item = ListView1.Items.Add(ComboBox1.Text)
                            item.SubItems.Add(Label2.Text)
                            item.SubItems.Add("")
                            item.SubItems.Add("")

                            item.SubItems.Add("Total Bonus Of Year [6 bulan]")

                            item.SubItems.Add("")
                            item.SubItems.Add("")

                            item.SubItems.Add("")

                            item.SubItems.Add("0")
                            item.SubItems.Add("")
                            item.SubItems.Add("")

                            ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                            ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)

                            i = i + 1
                            item = ListView1.Items.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")

                            item.SubItems.Add("Total Bonus Of Year [12 bulan]")

                            item.SubItems.Add("")
                            item.SubItems.Add("")

                            item.SubItems.Add("")

                            item.SubItems.Add("0")
                            item.SubItems.Add("")
                            item.SubItems.Add("")

                            ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                            ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)

                            bonus_year_6_bulan = 0
                            bonus_year_12_bulan = 0
                        Else
                            ' 6-month total row for the chosen TM, with its bonus text in column
                            ' 9.
                            i = i + 1
                            item = ListView1.Items.Add(ComboBox1.Text)
                            item.SubItems.Add(Label2.Text)
                            item.SubItems.Add("")
                            item.SubItems.Add("")

                            item.SubItems.Add("Total Bonus Of Year [6 Month]")

                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")

                            ' Non-cumulative 6-month rule: windows containing a "No Target" month
                            ' are discarded.
                            If dr2.GetString("masa_6bulan_value_cummulative") = "0" Then

                                is_all_target = True

                                bonus_year_6_bulan_bersih_pencapaian = 0
                                bonus_year_6_bulan_kotor_pencapaian = 0
                                sum_buttom_six_month = 0
                                target_6_bulan = 0

                                ' Same sliding windows over the rows between index_awal_year and
                                ' index_akhir_year.
                                For x As Integer = index_awal_year + 1 To CInt(index_akhir_year - Int((index_akhir_year - (index_awal_year + 1)) / 2))
                                    If x - index_akhir_year - Int(index_awal_year / 2) <> 0 Then
                                        is_all_target = True
                                        ' Rows of one window; a "No Target" row jumps past the
                                        ' rest of the window.
                                        For y As Integer = x To CInt(x + Int((index_akhir_year - (index_awal_year + 1)) / 2))
                                            'untuk pencapaian 6 bulan
                                            If ListView1.Items(y).SubItems(9).Text = "No Target" Then
                                                is_all_target = False
                                                GoTo NEXT_BONUS_YEAR_3
                                            Else
                                                ' Cells parsed by removing dots and applying Int.
                                                bonus_year_6_bulan_kotor_pencapaian += Int(Replace(ListView1.Items(y).SubItems(6).Text, ".", ""))
                                                target_6_bulan += Int(Replace(ListView1.Items(y).SubItems(7).Text, ".", ""))
                                            End If
                                        Next
NEXT_BONUS_YEAR_3:
                                        If is_all_target = False Then
                                            bonus_year_6_bulan_kotor_pencapaian = 0
                                            target_6_bulan = 0
                                        Else
                                            ' The best ratio is kept, as in the all-TM branch.
                                            If sum_buttom_six_month = 0 Then
                                                If bonus_year_6_bulan_kotor_pencapaian > bonus_year_6_bulan_bersih_pencapaian Then
                                                    bonus_year_6_bulan_bersih_pencapaian = bonus_year_6_bulan_kotor_pencapaian
                                                    sum_buttom_six_month = target_6_bulan
                                                End If
                                            Else
                                                If (bonus_year_6_bulan_kotor_pencapaian / target_6_bulan) > (bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) Then
                                                    bonus_year_6_bulan_bersih_pencapaian = bonus_year_6_bulan_kotor_pencapaian
                                                    sum_buttom_six_month = target_6_bulan
                                                End If
                                            End If

                                            bonus_year_6_bulan_kotor_pencapaian = 0
                                            target_6_bulan = 0
                                        End If

                                    Else
                                        GoTo EXIT_SUM_YEAR_6_BLN_3
                                    End If
                                Next
EXIT_SUM_YEAR_6_BLN_3:

                                ' No kept window means "Bonus : 0".
                                If bonus_year_6_bulan_bersih_pencapaian <> 0 Then

                                    If sum_buttom_six_month = 0 Then
                                        If (bonus_year_6_bulan_bersih_pencapaian * 100) >= 100 And (bonus_year_6_bulan_bersih_pencapaian * 100) < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_100_bonus")))
                                        ElseIf (bonus_year_6_bulan_bersih_pencapaian * 100) * 100 >= 150 And (bonus_year_6_bulan_bersih_pencapaian * 100) < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_150_bonus")))
                                        ElseIf bonus_year_6_bulan_bersih_pencapaian >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_200_bonus")))
                                        Else
                                            item.SubItems.Add("Bonus : 0")
                                        End If
                                    Else
                                        ' Tiers: 100 to below 150, 150 to below 200, 200 or more.
                                        If ((bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) * 100) >= 100 And ((bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) * 100) < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_100_bonus")))
                                        ElseIf ((bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) * 100) >= 150 And ((bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) * 100) < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_150_bonus")))
                                        ElseIf ((bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) * 100) >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_200_bonus")))
                                        Else
                                            item.SubItems.Add("Bonus : 0")
                                        End If
                                    End If

                                Else
                                    item.SubItems.Add("Bonus : 0")
                                End If

                                item.SubItems.Add("")
                            Else
                                ' Cumulative mode: sums start at zero for this scheme row.
                                bonus_year_6_bulan_bersih_pencapaian = 0
                                bonus_year_6_bulan_kotor_pencapaian = 0
                                sum_buttom_six_month = 0
                                target_6_bulan = 0

                                ' Every window summed, regardless of month status.
                                For x As Integer = index_awal_year + 1 To CInt(index_akhir_year - Int((index_akhir_year - (index_awal_year + 1)) / 2))
                                    For y As Integer = x To CInt(x + Int((index_akhir_year - (index_awal_year + 1)) / 2))

                                        bonus_year_6_bulan_kotor_pencapaian += Int(Replace(ListView1.Items(y).SubItems(6).Text, ".", ""))
                                        target_6_bulan += Int(Replace(ListView1.Items(y).SubItems(7).Text, ".", ""))

                                    Next
                                    ' Keeps the window with the best ratio.
                                    If sum_buttom_six_month = 0 Then
                                        If bonus_year_6_bulan_kotor_pencapaian > bonus_year_6_bulan_bersih_pencapaian Then
                                            bonus_year_6_bulan_bersih_pencapaian = bonus_year_6_bulan_kotor_pencapaian
                                            sum_buttom_six_month = target_6_bulan
                                        End If
                                    Else
                                        If (bonus_year_6_bulan_kotor_pencapaian / target_6_bulan) > (bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) Then
                                            bonus_year_6_bulan_bersih_pencapaian = bonus_year_6_bulan_kotor_pencapaian
                                            sum_buttom_six_month = target_6_bulan
                                        End If
                                    End If
                                    bonus_year_6_bulan_kotor_pencapaian = 0
                                    target_6_bulan = 0

                                Next

                                ' Pays only when the kept window's achievement exceeds its target.
                                If bonus_year_6_bulan_bersih_pencapaian > sum_buttom_six_month Then
                                    If sum_buttom_six_month = 0 Then
                                        If (bonus_year_6_bulan_bersih_pencapaian * 100) >= 100 And (bonus_year_6_bulan_bersih_pencapaian * 100) < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_100_bonus")))
                                        ElseIf (bonus_year_6_bulan_bersih_pencapaian * 100) * 100 >= 150 And (bonus_year_6_bulan_bersih_pencapaian * 100) < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_150_bonus")))
                                        ElseIf bonus_year_6_bulan_bersih_pencapaian >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_200_bonus")))
                                        Else
                                            item.SubItems.Add("Bonus : 0")
                                        End If
                                    Else
                                        ' Tier chosen by the kept window's percentage.
                                        If (bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) * 100 >= 100 And (bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) * 100 < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_100_bonus")))
                                        ElseIf (bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) * 100 >= 150 And (bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) * 100 < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_150_bonus")))
                                        ElseIf (bonus_year_6_bulan_bersih_pencapaian / sum_buttom_six_month) * 100 >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_200_bonus")))
                                        Else
                                            item.SubItems.Add("Bonus : 0")
                                        End If
                                    End If

                                Else
                                    item.SubItems.Add("Bonus : 0")
                                End If
                                item.SubItems.Add("")

                            End If

                            ' Amount parsed back from the 6-month row's column 9.
                            bonus_year_6_bulan = CType(Replace(Split(ListView1.Items(i).SubItems(9).Text, " : ")(1), ".", ""), Double)
                            ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                            ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)

                            'Bonus Of Year[12 bulan]
                            i = i + 1
                            ' 12-month total row for the chosen TM.
                            item = ListView1.Items.Add(ComboBox1.Text)
                            item.SubItems.Add(Label2.Text)
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("Total Bonus Of Year [12 Month]")
                            item.SubItems.Add("")
                            item.SubItems.Add(format_currency(bonus_year_12_bulan_bersih_pencapaian))
                            item.SubItems.Add(format_currency(target_bonus_year_12_bulan_bersih_pencapaian))
                            ' Percentage of total achievement over total target.
                            item.SubItems.Add(FormatNumber(((bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100), 2))

                            ' Non-cumulative rule: every monthly row must show "Target".
                            If dr2.GetString("masa_12bulan_value_cummulative") = "0" Then
                                is_all_target = True
                                For x As Integer = index_awal_year + 1 To index_akhir_year
                                    If ListView1.Items(x).SubItems(9).Text = "No Target" Then
                                        is_all_target = False
                                        GoTo NEXT_BONUS_YEAR_12_BULAN_2
                                    End If
                                Next
NEXT_BONUS_YEAR_12_BULAN_2:

                                ' All months met their targets, so the tiers decide.
                                If is_all_target = True Then
                                    If target_bonus_year_12_bulan_bersih_pencapaian = 0 Then
                                        If (bonus_year_12_bulan_bersih_pencapaian * 100) >= 100 And (bonus_year_12_bulan_bersih_pencapaian * 100) < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_12bulan_100_bonus")))
                                        ElseIf (bonus_year_12_bulan_bersih_pencapaian * 100) >= 150 And (bonus_year_12_bulan_bersih_pencapaian * 100) < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_12bulan_150_bonus")))
                                        ElseIf (bonus_year_12_bulan_bersih_pencapaian * 100) >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_12bulan_200_bonus")))
                                        Else
                                            item.SubItems.Add("Bonus : 0")
                                        End If
                                    Else
                                        ' Tiers on the 12-month percentage using the masa_12bulan
                                        ' amounts.
                                        If ((bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100) >= 100 And ((bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100) < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_12bulan_100_bonus")))
                                        ElseIf ((bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100) >= 150 And ((bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100) < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_12bulan_150_bonus")))
                                        ElseIf ((bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100) >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_12bulan_200_bonus")))
                                        Else
                                            item.SubItems.Add("Bonus : 0")
                                        End If
                                    End If

                                Else
                                    item.SubItems.Add("Bonus : 0")
                                End If
                                item.SubItems.Add("")
                            Else
                                ' Cumulative rule: pays only above the total target.
                                If bonus_year_12_bulan_bersih_pencapaian > target_bonus_year_12_bulan_bersih_pencapaian Then
                                    If target_bonus_year_12_bulan_bersih_pencapaian = 0 Then
                                        If (bonus_year_12_bulan_bersih_pencapaian * 100) >= 100 And (bonus_year_12_bulan_bersih_pencapaian * 100) < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_100_bonus")))
                                        ElseIf (bonus_year_12_bulan_bersih_pencapaian * 100) * 100 >= 150 And (bonus_year_12_bulan_bersih_pencapaian * 100) < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_150_bonus")))
                                        ElseIf bonus_year_12_bulan_bersih_pencapaian >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_6bulan_200_bonus")))
                                        Else
                                            item.SubItems.Add("Bonus : 0")
                                        End If
                                    Else
                                        ' Same three tiers on the 12-month percentage.
                                        If ((bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100) >= 100 And ((bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100) < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_12bulan_100_bonus")))
                                        ElseIf ((bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100) >= 150 And ((bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100) < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_12bulan_150_bonus")))
                                        ElseIf ((bonus_year_12_bulan_bersih_pencapaian / target_bonus_year_12_bulan_bersih_pencapaian) * 100) >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(dr2.GetString("masa_12bulan_200_bonus")))
                                        Else
                                            item.SubItems.Add("Bonus : 0")
                                        End If
                                    End If
                                Else
                                    item.SubItems.Add("Bonus : 0")
                                End If
                                item.SubItems.Add("")
                            End If

                            ' Amount parsed back from the 12-month row's column 9.
                            bonus_year_12_bulan = CType(Replace(Split(ListView1.Items(i).SubItems(9).Text, " : ")(1), ".", ""), Double)
                            ListView1.Items(i).BackColor = Color.FromArgb(223, 237, 254)
                            ListView1.Items(i).Font = New Font(ListView1.Font, FontStyle.Bold)

                        End If

                    Loop

                    ' Same ListView2 rule: append when this section started the rows, otherwise
                    ' update the row whose code equals ComboBox1.Text.
                    If ListView2.Items.Count <> 0 Then
                        ' status 6 means this section created the rows, so the TM is appended.
                        If status = 6 Then
                            item2 = ListView2.Items.Add(ComboBox1.Text)
                            item2.SubItems.Add(Label2.Text)
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            If bonus_year_6_bulan > bonus_year_12_bulan Then
                                item2.SubItems.Add(format_currency(bonus_year_6_bulan))
                            Else
                                item2.SubItems.Add(format_currency(bonus_year_12_bulan))
                            End If
                            item2.SubItems.Add("")
                        Else
                            ' Updates column 8 of the row carrying the chosen code.
                            For list As Integer = 0 To ListView2.Items.Count - 1
                                If ListView2.Items(list).Text = ComboBox1.Text Then
                                    If bonus_year_6_bulan > bonus_year_12_bulan Then
                                        ListView2.Items(list).SubItems(8).Text = format_currency(bonus_year_6_bulan)
                                    Else
                                        ListView2.Items(list).SubItems(8).Text = format_currency(bonus_year_12_bulan)
                                    End If
                                End If
                            Next
                        End If
                    Else
                        ' Creates the row in an empty ListView2 and sets status to 6.
                        item2 = ListView2.Items.Add(ComboBox1.Text)
                        item2.SubItems.Add(Label2.Text)
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        If bonus_year_6_bulan > bonus_year_12_bulan Then
                            item2.SubItems.Add(format_currency(bonus_year_6_bulan))
                        Else
                            item2.SubItems.Add(format_currency(bonus_year_12_bulan))
                        End If
                        item2.SubItems.Add("")
                        status = 6
                    End If

                    ' Releases conn, the scheme reader and conn2.
                    conn.Close()
                    dr2.Close()
                    cmd2.Dispose()
                    conn2.Close()

                End If
                ' Spacer row closing the section.
                i = i + 1
                item = ListView1.Items.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                i = i + 1
            End If
        End If

        ' Final pass: blank cells in columns 2 to 8 become "0" so each can be parsed, and column 9
        ' then gets their total. It runs after all sections, so rows built by any combination of
        ' sections are totalled.
        If ListView2.Items.Count <> 0 Then
            For list As Integer = 0 To ListView2.Items.Count - 1
                ' Declared inside the loop, so each row's total starts at 0.
                Dim total_income As Double = 0

                ' Columns that no section filled for this row are still empty here; each is set to
                ' "0" before parsing.
                If ListView2.Items(list).SubItems(2).Text = "" Then
                    ListView2.Items(list).SubItems(2).Text = "0"
                End If

                If ListView2.Items(list).SubItems(3).Text = "" Then
                    ListView2.Items(list).SubItems(3).Text = "0"
                End If

                If ListView2.Items(list).SubItems(4).Text = "" Then
                    ListView2.Items(list).SubItems(4).Text = "0"
                End If

                If ListView2.Items(list).SubItems(5).Text = "" Then
                    ListView2.Items(list).SubItems(5).Text = "0"
                End If

                If ListView2.Items(list).SubItems(6).Text = "" Then
                    ListView2.Items(list).SubItems(6).Text = "0"
                End If

                If ListView2.Items(list).SubItems(7).Text = "" Then
                    ListView2.Items(list).SubItems(7).Text = "0"
                End If

                If ListView2.Items(list).SubItems(8).Text = "" Then
                    ListView2.Items(list).SubItems(8).Text = "0"
                End If

                ' Each cell has its dots removed and is turned into a number by Int, which drops
                ' any fraction. A cell whose text does not parse as a number makes the conversion
                ' throw. Example: "1.500.000" and "250.000" give 1,500,000 plus 250,000, a total
                ' of 1,750,000.
                total_income = CType(Int(Replace(ListView2.Items(list).SubItems(2).Text, ".", "")) + Int(Replace(ListView2.Items(list).SubItems(3).Text, ".", "")) + Int(Replace(ListView2.Items(list).SubItems(4).Text, ".", "")) + Int(Replace(ListView2.Items(list).SubItems(5).Text, ".", "")) + Int(Replace(ListView2.Items(list).SubItems(6).Text, ".", "")) + Int(Replace(ListView2.Items(list).SubItems(7).Text, ".", "")) + Int(Replace(ListView2.Items(list).SubItems(8).Text, ".", "")), Double)
                ' Column 9 shows the total in the same currency format as the other cells.
                ListView2.Items(list).SubItems(9).Text = format_currency(total_income)
            Next
        End If

    End Sub

End Class
