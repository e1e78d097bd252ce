' Builds an incentive and bonus report for one manager code, or for every manager, when Button1 is
' clicked. Detail rows go to ListView1 and one summary row per manager goes to ListView2. The
' checked boxes choose the sections, which run in a fixed order: monthly incentive, other
' incentive, monthly bonus, semester bonus and yearly bonus. Each section reads sales lines of
' entry_actual_of_sales with status "1", grouped by the month and year of deli_date, and compares
' them with scheme rows picked in the combo boxes. The counter j follows ListView1's row indices
' so styling and read-backs can use ListView1.Items(j), and counta tells later sections whether to
' add ListView2 rows or fill existing ones. The handler ends by totalling each ListView2 row and
' padding every ListView1 row.
Imports MySql.Data.MySqlClient

Partial Public Class incentive_bonus_tm
    Inherits Form

    ''' <summary>
    ''' Rebuilds the whole report on each click. Each section is guarded first by its check box and
    ''' then by a non-empty ComboBox1, whose text is either "all" or one manager code. The "all"
    ''' branches loop over sales_tm and take code and name from it; the single-manager branches take
    ''' the code from ComboBox1 and the name from Label2. A section writes a bold title row, a
    ''' header row, detail rows, highlighted total rows and two blank spacer rows, in that order.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Each command is paired with its own connection: cmd7 runs on conn3 for targets and the
        ' manager list, cmd on conn for sales totals and promoter checks, and cmdincent on conn2
        ' for scheme rows. The split is needed because the manager reader and the scheme reader
        ' stay open while other queries run, and a MySqlConnection can carry only one open data
        ' reader at a time.
        Dim cmd, cmdincent, cmd7 As MySqlCommand
        Dim baris, incentive_menu, baris_tm As String
        ' j is the ListView1 index used to style rows and read them back. At the start of every
        ' section j equals ListView1's row count, so the section's title row lands at index j.
        ' After that, j is raised by one for each added row, so ListView1.Items(j) is the row just
        ' added. The two spacer rows at the end of a section leave j equal to the row count again.
        Dim j As Integer = 0
        ' counta records which section first created the ListView2 rows: 0 when none has, 3 after
        ' the monthly bonus section added them itself, and 6 after the yearly section did. A
        ' section that finds ListView2 filled by an earlier section updates the matching rows
        ' instead of adding new ones.
        Dim counta As Byte = 0
        ' Both lists are cleared first, because j starts at 0 and counta at 0 on the assumption
        ' that ListView1 and ListView2 are empty.
        ListView1.Items.Clear()
        ListView2.Items.Clear()
        ' dr reads sales on conn, drincent reads scheme rows on conn2 and dr7 reads targets or the
        ' manager list on conn3. A reader is closed before the next one is opened on the same
        ' connection.
        Dim dr, drincent, dr7 As MySqlDataReader

        ' untuk incentive
        Dim total_incentive As Double
        ' L records whether a band of scheme_incentive_tm matched the current product row. When
        ' none did, three blank cells are added so the row still reaches nine cells like the
        ' header.
        Dim found, L As Boolean
        ' targetto is the monthly target of the incentive scheme picked in ComboBox5.
        ' totalpenjualan is the manager's whole monthly sales, and their ratio times 100 is the
        ' achievement tested against every product's bands.
        Dim targetto, totalpenjualan As Double
        ' found2 marks that the first other-incentive row of a product has been written into the
        ' product's own line. Any further matching rows then get lines of their own.
        Dim found2 As Boolean
        Dim total_incentives As Double ' for other incentive
        ' L2 is True once any other-incentive row matched the product. When it stays False, four
        ' blank cells fill the row out to nine cells.
        Dim L2 As Boolean

        ' untuk bonus
        Dim total_incentivesa, bonus_extra, bonus_prestasi, persen_botton, jumlah_promotor As Double
        ' sesudah_bonus is a reused flag. It first marks that the manager has sales rows, then
        ' that a band matched, and in between that the promoter requirement and its band were
        ' found.
        Dim sesudah_bonus As Boolean
        ' target is the monthly bonus target, promotor_target the per-group threshold, and total
        ' the manager's monthly sales used for the bonus achievement.
        Dim target, promotor_target, total As Double
        ' counts and counts1 walk ListView2 when the monthly bonus cells are copied into rows that
        ' an earlier section created.
        Dim counts, counts1 As Integer

        ' semester
        Dim total_semester As Double
        ' bulan1 is the month being processed while a semester range is walked, and bulan2 is the
        ' range's last month. Both are month numbers compared with MySQL's month().
        Dim bulan2, bulan1 As Integer
        ' sesudah_interval keeps the month walk going until the last month has been processed.
        ' nilai_cummulative stays True only while every month of the semester is on target.
        Dim sesudah_interval, nilai_cummulative As Boolean
        ' sesudah_databulan is 1 when the month has sales for the manager and 0 when it has none.
        ' It chooses between a real month row and a zero row.
        Dim sesudah_databulan As Integer
        ' total_penjualan2 and target_bulan1 add up the sales and the per-month targets over one
        ' semester, and feed the semester's total row.
        Dim total_penjualan2, target_bulan1 As Double
        ' x2 is the year of the month being processed and x1 the semester's end year. sebelum_j
        ' and sesudah_j bound the yearly month rows in ListView1.
        Dim x1, x2, sebelum_j, sesudah_j As Integer

        ' year
        Dim total_year As Double
        ' bulan3 and bulan4 play the roles of bulan1 and bulan2 for the two intervals of the
        ' yearly bonus.
        Dim bulan4, bulan3 As Integer
        ' nilai_cummulative2 is cleared by any month below target. L3 marks whether every month in
        ' a 6-month window, or in the whole year, is on target.
        Dim sesudah_interval2, nilai_cummulative2, L3 As Boolean
        ' j2 and j3 are ListView1 indices for the window scans over the yearly month rows, and j2
        ' also walks ListView2. sesudah_databulan2 is the 1 or 0 data flag of the yearly months.
        Dim j2, j3, sesudah_databulan2 As Integer
        ' achievement_interval1 and target_interval1 sum sales and targets over both intervals of
        ' one scheme row. cummulative_first1 and cummulative_second1 hold the 6-month and 12-month
        ' bonus amounts read back from the summary rows.
        Dim achievement_interval1, target_interval1, cummulative_second1, cummulative_first1 As Double
        Dim y1, y2 As Integer
        ' first1 and second1 sum achievement and target over one window. interval1 and interval2
        ' keep the sums of the best window found so far. total_all is a ListView2 row's grand
        ' total.
        Dim interval2, second1, interval1, first1, total_all As Double
        Dim jn As Integer
        Dim operator_str As String

        '--------------------------------------------------------'
        If CheckBox1.Checked = True Then
            ' With ComboBox1 empty this section writes nothing. The text "all" selects every
            ' manager in sales_tm; any other text is used as the manager code.
            If ComboBox1.Text <> "" Then
                ' These three values are cleared so a previous click cannot carry into this
                ' section's totals.
                totalpenjualan = 0
                total_incentive = 0
                targetto = 0
                ' The title row names the month and year the incentive is computed for, taken from
                ' ComboBox11 and TextBox2, the same values passed to the sales queries below.
                item = ListView1.Items.Add("Incentive [ " & ComboBox11.Text & " " & TextBox2.Text & " ] :")
                ' Eight blank cells bring the title row to the nine cells of the header that
                ' follows.
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                ' j still equals the index of the title row here, because it equalled the row
                ' count before the Add.
                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' The header's nine cells match the product rows below: product columns in cells 2
                ' to 5, then per-item incentive, total incentive and a blank from the band that
                ' matched.
                item = ListView1.Items.Add("TM Code")
                item.SubItems.Add("TM Name")
                item.SubItems.Add("Product Code ")
                item.SubItems.Add("Product Name")
                item.SubItems.Add("Count Of Item")
                item.SubItems.Add("Total Of Achievement")
                item.SubItems.Add("Incentive @ Product")
                item.SubItems.Add("Total Incentive ")
                item.SubItems.Add("")
                ' j now points at the header row, which is styled below.
                j = j + 1
                ListView1.Items(j).BackColor = Color.BlueViolet
                ListView1.Items(j).ForeColor = Color.White
                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' In the "all" branch one target from the scheme is shared by every manager, while
                ' sales totals and bands are worked out manager by manager.
                If ComboBox1.Text = "all" Then
                    ' The state test lets the same connection serve whether or not an earlier step
                    ' left it open.
                    If conn3.State <> ConnectionState.Open Then conn3.Open()
                    ' Only the first row returned is read, and its incentive column is taken as
                    ' the monthly target.
                    baris_tm = "select * from scheme_incentive_tm_target where incentive_number = @incentive_number "
                    cmd7 = New MySqlCommand(baris_tm, conn3)
                    cmd7.Parameters.AddWithValue("@incentive_number", ComboBox5.Text)
                    dr7 = cmd7.ExecuteReader
                    If dr7.Read = True Then
                        ' GetString returns text, and assigning it to the Double converts it, so
                        ' the column must hold a number the current culture can parse. Example:
                        ' "50000000" becomes 50,000,000. Without a target row targetto is 0, and
                        ' every achievement below becomes Infinity, or NaN when the total is also
                        ' 0.
                        targetto = dr7.GetString("incentive")
                    Else
                        targetto = 0
                    End If
                    ' The target reader is closed before conn3 runs the manager list, because
                    ' conn3 can hold only one open reader.
                    dr7.Close()
                    cmd7.Dispose()

                    ' sales_tm supplies kode_tm and nama_tm for every manager. Ordering by kode_tm
                    ' fixes the order of the manager blocks in ListView1 and of the rows added to
                    ' ListView2.
                    baris_tm = "select * from sales_tm order by kode_tm"
                    cmd7 = New MySqlCommand(baris_tm, conn3)
                    dr7 = cmd7.ExecuteReader
                    ' dr7 stays open on conn3 for the whole loop, which is why the sales queries
                    ' go through conn and the band lookups through conn2.
                    Do While dr7.Read

                        ' conn is opened at the start of each manager and closed after that
                        ' manager's total row, so the state test reopens it on the next pass.
                        If conn.State <> ConnectionState.Open Then conn.Open()
                        ' This is the manager's month total. Only sales with status "1" count,
                        ' bucketed by the month and year of deli_date. Grouping by tm_code with
                        ' one tm_code gives at most one row, so the loop only copies it. With no
                        ' sales, totalpenjualan keeps the 0 it had at the start of the manager.
                        ' It sums unit_price, as the product rows and the one-manager branch do.
                        baris = "select sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code "
                        cmd = New MySqlCommand(baris, conn)
                        cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                        cmd.Parameters.AddWithValue("@tahun", TextBox2.Text)
                        cmd.Parameters.AddWithValue("@tm_code", dr7.GetString("kode_tm"))
                        dr = cmd.ExecuteReader
                        Do While dr.Read
                            ' The sum comes back as text and the assignment converts it to a
                            ' Double.
                            totalpenjualan = dr.GetString("total_penjualan")
                        Loop
                        ' The total reader must be closed before the product query below opens a
                        ' new reader on conn.
                        dr.Close()
                        cmd.Dispose()

                        ' This gives one row per product of the manager in the month. jumlah_item
                        ' counts the item lines and total_penjualan sums their unit_price.
                        ' Example: three lines of one product at 5,000,000 each give jumlah_item 3
                        ' and 15,000,000.
                        baris = "select tm_code, product_code, product_name, count(product_code) as jumlah_item,sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code,product_code "
                        cmd = New MySqlCommand(baris, conn)
                        cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                        cmd.Parameters.AddWithValue("@tahun", TextBox2.Text)
                        cmd.Parameters.AddWithValue("@tm_code", dr7.GetString("kode_tm"))
                        dr = cmd.ExecuteReader
                        ' Each product row becomes one ListView1 line, and the band that pays it
                        ' is chosen from the manager's whole monthly achievement, not from the
                        ' product's own sales.
                        Do While dr.Read
                            ' j is raised before the Add so the row-count rule for j holds when
                            ' the total row is styled after the loop.
                            j = j + 1
                            item = ListView1.Items.Add(dr.GetString("tm_code"))
                            ' The name comes from the manager row still current in dr7, since the
                            ' sales rows carry only the code.
                            item.SubItems.Add(dr7.GetString("nama_tm"))

                            item.SubItems.Add(dr.GetString("product_code"))
                            item.SubItems.Add(dr.GetString("product_name"))
                            item.SubItems.Add(dr.GetString("jumlah_item"))
                            ' Cell 5 shows the product's own sales sum. The achievement tested
                            ' below uses totalpenjualan, the manager's whole month.
                            item.SubItems.Add(format_currency(dr.GetString("total_penjualan")))
                            '------------------------------------------------------
                            If conn2.State <> ConnectionState.Open Then conn2.Open()
                            found = False
                            ' L is cleared per product so a match on the previous product does not
                            ' stop the blank cells from being added for this one.
                            L = False

                            ' These are the bands of the incentive scheme in ComboBox5 for this
                            ' product. The query has no ORDER BY, so bands are tested in the order
                            ' MySQL returns them, and the first one whose test passes pays.
                            incentive_menu = "select * from scheme_incentive_tm where incentive_number = @incentive_number and product = @product "
                            cmdincent = New MySqlCommand(incentive_menu, conn2)
                            cmdincent.Parameters.AddWithValue("@incentive_number", ComboBox5.Text)
                            cmdincent.Parameters.AddWithValue("@product", dr.GetString("product_code"))
                            drincent = cmdincent.ExecuteReader
                            Do While drincent.Read
                                found = True
                                ' The band's operator decides how the achievement is compared with
                                ' its mulai_achievement and sampai_achievement bounds. An operator
                                ' text other than the five tested here matches nothing.
                                operator_str = drincent.GetString("operator")
                                If operator_str = "<" Then
                                    ' "<" pays only strictly inside the bounds. Example:
                                    ' 45,000,000 sales against a 50,000,000 target gives 90, which
                                    ' falls inside a band from 80 to 100, while exactly 80 does
                                    ' not.
                                    If totalpenjualan / targetto * 100 > drincent.GetDouble("mulai_achievement") And totalpenjualan / targetto * 100 < drincent.GetDouble("sampai_achievement") Then
                                        ' The three cells are the per-item incentive, that
                                        ' incentive times the item count, and a blank. Example:
                                        ' 25,000 per item over 12 items gives 300,000, which is
                                        ' also added to total_incentive.
                                        item.SubItems.Add(format_currency(drincent.GetString("incentive")))
                                        item.SubItems.Add(format_currency(drincent.GetDouble("incentive") * dr.GetDouble("jumlah_item")))
                                        item.SubItems.Add("")
                                        total_incentive = total_incentive + (drincent.GetDouble("incentive") * dr.GetDouble("jumlah_item"))
                                        L = True
                                        ' Exit Do stops at the first matching band, so a product
                                        ' is paid by at most one band.
                                        Exit Do
                                    End If
                                ElseIf operator_str = ">" Then
                                    ' ">" ignores mulai_achievement and pays when the achievement
                                    ' is strictly above sampai_achievement. Example: 105 passes a
                                    ' band with sampai 100. An Infinity achievement from a zero
                                    ' target passes too.
                                    If totalpenjualan / targetto * 100 > drincent.GetDouble("sampai_achievement") Then
                                        item.SubItems.Add(format_currency(drincent.GetString("incentive")))
                                        item.SubItems.Add(format_currency(drincent.GetDouble("incentive") * dr.GetDouble("jumlah_item")))
                                        total_incentive = total_incentive + (drincent.GetDouble("incentive") * dr.GetDouble("jumlah_item"))
                                        item.SubItems.Add("")
                                        L = True
                                        Exit Do
                                    End If
                                ElseIf operator_str = "<=" Then
                                    ' "<=" is the inclusive version of "<": both bounds count.
                                    ' Example: 80 and 100 both pass a band from 80 to 100.
                                    If totalpenjualan / targetto * 100 >= drincent.GetDouble("mulai_achievement") And totalpenjualan / targetto * 100 <= drincent.GetDouble("sampai_achievement") Then
                                        item.SubItems.Add(format_currency(drincent.GetString("incentive")))
                                        item.SubItems.Add(format_currency(drincent.GetDouble("incentive") * dr.GetDouble("jumlah_item")))
                                        total_incentive = total_incentive + (drincent.GetDouble("incentive") * dr.GetDouble("jumlah_item"))
                                        item.SubItems.Add("")
                                        L = True
                                        Exit Do
                                    End If
                                ElseIf operator_str = ">=" Then
                                    ' ">=" pays when the achievement is at or above
                                    ' sampai_achievement. Example: exactly 100 passes a band with
                                    ' sampai 100, where ">" would not.
                                    If totalpenjualan / targetto * 100 >= drincent.GetDouble("sampai_achievement") Then
                                        item.SubItems.Add(format_currency(drincent.GetString("incentive")))
                                        item.SubItems.Add(format_currency(drincent.GetDouble("incentive") * dr.GetDouble("jumlah_item")))
                                        total_incentive = total_incentive + (drincent.GetDouble("incentive") * dr.GetDouble("jumlah_item"))
                                        item.SubItems.Add("")
                                        L = True
                                        Exit Do
                                    End If
                                ElseIf operator_str = "=" Then
                                    ' "=" pays only when the achievement exactly equals either
                                    ' bound. The Doubles are compared exactly, so 99.999 does not
                                    ' equal 100.
                                    If totalpenjualan / targetto * 100 = drincent.GetDouble("mulai_achievement") Or totalpenjualan / targetto * 100 = drincent.GetDouble("sampai_achievement") Then
                                        item.SubItems.Add(format_currency(drincent.GetString("incentive")))
                                        item.SubItems.Add(format_currency(drincent.GetDouble("incentive") * dr.GetDouble("jumlah_item")))
                                        total_incentive = total_incentive + (drincent.GetDouble("incentive") * dr.GetDouble("jumlah_item"))
                                        item.SubItems.Add("")
                                        L = True
                                        Exit Do
                                    End If
                                End If
                            Loop
                            ' The band reader is closed and conn2 released before the next
                            ' product's search opens a new reader.
                            drincent.Close()
                            cmdincent.Dispose()
                            conn2.Close()
                            ' With no matching band, three blank cells keep the product row
                            ' aligned with the nine header cells.
                            If L = False Then
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                            End If
                        Loop

                        ' After the last product comes the manager's total row, and j moves to it
                        ' for the highlighting below.
                        j = j + 1
                        item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                        item.SubItems.Add(dr7.GetString("nama_tm"))
                        item.SubItems.Add("")
                        item.SubItems.Add("Total All")
                        item.SubItems.Add("")
                        ' Cell 5 shows the manager's whole monthly sales and cell 7 the sum of the
                        ' product incentives, under the matching header columns.
                        item.SubItems.Add(format_currency(totalpenjualan))
                        item.SubItems.Add("")
                        item.SubItems.Add(format_currency(total_incentive))
                        item.SubItems.Add("")

                        ' ListView2 gets a row per manager: code, name, the incentive in column 2
                        ' and seven blanks, ten cells in all. Later sections find this row by its
                        ' code to fill columns 4 to 6 and 8, and the final loop writes the total
                        ' into column 9.
                        item2 = ListView2.Items.Add(dr7.GetString("kode_tm"))
                        item2.SubItems.Add(dr7.GetString("nama_tm"))
                        item2.SubItems.Add(format_currency(total_incentive))
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")

                        ' j is the manager's total row here, so only that row is highlighted and
                        ' set bold.
                        ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                        ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                        ' The product reader is closed after the total row, and conn is closed
                        ' with it; the next manager reopens conn through the state test.
                        dr.Close()
                        cmd.Dispose()
                        conn.Close()

                        ' Both totals are cleared so the next manager starts from 0.
                        total_incentive = 0
                        totalpenjualan = 0
                    Loop

                    ' The manager reader closes only after the loop, because the loop read every
                    ' manager through it.
                    dr7.Close()
                    cmd7.Dispose()
                    conn3.Close()

                Else '----------byid---------------'

                    ' The single-manager branch reads the same scheme target as the "all" branch.
                    If conn3.State <> ConnectionState.Open Then conn3.Open()
                    baris_tm = "select * from scheme_incentive_tm_target where incentive_number = @incentive_number "
                    cmd7 = New MySqlCommand(baris_tm, conn3)
                    cmd7.Parameters.AddWithValue("@incentive_number", ComboBox5.Text)
                    dr7 = cmd7.ExecuteReader
                    If dr7.Read = True Then
                        targetto = dr7.GetString("incentive")
                    Else
                        targetto = 0
                    End If
                    dr7.Close()
                    cmd7.Dispose()
                    ' conn3 can close at once here, since no manager list is needed when ComboBox1
                    ' names one code.
                    conn3.Close()

                    If conn.State <> ConnectionState.Open Then conn.Open()
                    ' This is the same monthly total query as in the "all" branch, with the
                    ' manager code taken from ComboBox1.
                    baris = "select sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code "
                    cmd = New MySqlCommand(baris, conn)
                    cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                    cmd.Parameters.AddWithValue("@tahun", TextBox2.Text)
                    cmd.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                    dr = cmd.ExecuteReader
                    Do While dr.Read
                        totalpenjualan = dr.GetString("total_penjualan")
                    Loop
                    dr.Close()
                    cmd.Dispose()

                    ' This is the per-product query for the chosen manager; each row below becomes
                    ' one ListView1 line.
                    baris = "select tm_code, product_code, product_name, count(product_code) as jumlah_item,sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code,product_code "
                    cmd = New MySqlCommand(baris, conn)
                    cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                    cmd.Parameters.AddWithValue("@tahun", TextBox2.Text)
                    cmd.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                    dr = cmd.ExecuteReader
                    Do While dr.Read
                        j = j + 1

                        item = ListView1.Items.Add(dr.GetString("tm_code"))
                        ' Label2's text stands in for the manager name, since only the code is
                        ' chosen in ComboBox1.
                        item.SubItems.Add(Label2.Text)
                        item.SubItems.Add(dr.GetString("product_code"))
                        item.SubItems.Add(dr.GetString("product_name"))
                        item.SubItems.Add(dr.GetString("jumlah_item"))
                        item.SubItems.Add(format_currency(dr.GetString("total_penjualan")))

                        'from ById'
                        '------------------------------------------------------
                        If conn2.State <> ConnectionState.Open Then conn2.Open()
                        ' L is cleared per product, so the blank cells are added for any product
                        ' without a matching band.
                        L = False

                        incentive_menu = "select * from scheme_incentive_tm where incentive_number = @incentive_number and product = @product "
                        cmdincent = New MySqlCommand(incentive_menu, conn2)
                        cmdincent.Parameters.AddWithValue("@incentive_number", ComboBox5.Text)
                        cmdincent.Parameters.AddWithValue("@product", dr.GetString("product_code"))
                        drincent = cmdincent.ExecuteReader
                        ' The band tests repeat those of the "all" branch: each operator compares
                        ' the same achievement with the band bounds, and the first band that
                        ' passes pays and ends the search.
                        Do While drincent.Read
                            operator_str = drincent.GetString("operator")
                            If operator_str = "<" Then
                                ' "<" pays strictly between mulai_achievement and
                                ' sampai_achievement. Example: 90 lies inside a band from 80 to
                                ' 100.
                                If totalpenjualan / targetto * 100 > drincent.GetDouble("mulai_achievement") And totalpenjualan / targetto * 100 < drincent.GetDouble("sampai_achievement") Then
                                    item.SubItems.Add(format_currency(drincent.GetString("incentive")))
                                    item.SubItems.Add(format_currency(drincent.GetDouble("incentive") * dr.GetDouble("jumlah_item")))
                                    item.SubItems.Add("")
                                    total_incentive = total_incentive + (drincent.GetDouble("incentive") * dr.GetDouble("jumlah_item"))
                                    L = True
                                    Exit Do
                                End If
                            ElseIf operator_str = ">" Then
                                ' ">" pays above sampai_achievement alone.
                                If totalpenjualan / targetto * 100 > drincent.GetDouble("sampai_achievement") Then
                                    item.SubItems.Add(format_currency(drincent.GetString("incentive")))
                                    item.SubItems.Add(format_currency(drincent.GetDouble("incentive") * dr.GetDouble("jumlah_item")))
                                    item.SubItems.Add("")
                                    total_incentive = total_incentive + (drincent.GetDouble("incentive") * dr.GetDouble("jumlah_item"))
                                    L = True
                                    Exit Do
                                End If
                            ElseIf operator_str = "<=" Then
                                ' "<=" pays with both bounds included.
                                If totalpenjualan / targetto * 100 >= drincent.GetDouble("mulai_achievement") And totalpenjualan / targetto * 100 <= drincent.GetDouble("sampai_achievement") Then
                                    item.SubItems.Add(format_currency(drincent.GetString("incentive")))
                                    item.SubItems.Add(format_currency(drincent.GetDouble("incentive") * dr.GetDouble("jumlah_item")))
                                    item.SubItems.Add("")
                                    total_incentive = total_incentive + (drincent.GetDouble("incentive") * dr.GetDouble("jumlah_item"))
                                    L = True
                                    Exit Do
                                End If
                            ElseIf operator_str = ">=" Then
                                ' ">=" pays at or above sampai_achievement.
                                If totalpenjualan / targetto * 100 >= drincent.GetDouble("sampai_achievement") Then
                                    item.SubItems.Add(format_currency(drincent.GetString("incentive")))
                                    item.SubItems.Add(format_currency(drincent.GetDouble("incentive") * dr.GetDouble("jumlah_item")))
                                    item.SubItems.Add("")
                                    total_incentive = total_incentive + (drincent.GetDouble("incentive") * dr.GetDouble("jumlah_item"))
                                    L = True
                                    Exit Do
                                End If
                            ElseIf operator_str = "=" Then
                                ' "=" pays on exact equality with either bound.
                                If totalpenjualan / targetto * 100 = drincent.GetDouble("mulai_achievement") Or totalpenjualan / targetto * 100 = drincent.GetDouble("sampai_achievement") Then
                                    item.SubItems.Add(format_currency(drincent.GetString("incentive")))
                                    item.SubItems.Add(format_currency(drincent.GetDouble("incentive") * dr.GetDouble("jumlah_item")))
                                    item.SubItems.Add("")
                                    total_incentive = total_incentive + (drincent.GetDouble("incentive") * dr.GetDouble("jumlah_item"))
                                    L = True
                                    Exit Do
                                End If
                            End If
                        Loop
                        ' conn2 is released after each product so the next product's search opens
                        ' a fresh reader.
                        drincent.Close()
                        cmdincent.Dispose()
                        conn2.Close()
                        ' Three blank cells keep a product row without a band nine cells wide.
                        If L = False Then
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                        End If
                    Loop

                    ' The total row repeats the chosen code and Label2's name.
                    j = j + 1
                    item = ListView1.Items.Add(ComboBox1.Text)
                    item.SubItems.Add(Label2.Text)
                    item.SubItems.Add("")
                    item.SubItems.Add("Total All")
                    item.SubItems.Add("")
                    item.SubItems.Add(format_currency(totalpenjualan))
                    item.SubItems.Add("")
                    item.SubItems.Add(format_currency(total_incentive))
                    item.SubItems.Add("")

                    ' The single manager's ListView2 row has the same ten-cell layout as in the
                    ' "all" branch, so later sections can find it by the code in ComboBox1.
                    item2 = ListView2.Items.Add(ComboBox1.Text)
                    item2.SubItems.Add(Label2.Text)
                    item2.SubItems.Add(format_currency(total_incentive))
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")

                    ' The total row is at index j and is highlighted here.
                    ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                    ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                    ' The totals are cleared after use, as at the end of each manager in the "all"
                    ' branch.
                    total_incentive = 0
                    totalpenjualan = 0

                    ' The product reader stayed open until the totals were written; conn closes
                    ' with it.
                    dr.Close()
                    cmd.Dispose()
                    conn.Close()
                End If
                ' Two blank spacer rows close the section. j is raised before each Add and once
                ' more after, leaving it equal to the row count for the next section's title row.
                j = j + 1
                item = ListView1.Items.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                j = j + 1
                item = ListView1.Items.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                j = j + 1
            End If
        End If
        '--------------------------------------------------------'
        If CheckBox2.Checked = True Then
            ' This section pays fixed amounts per item from scheme_incentive_lain_tm with no
            ' achievement test, so no target is read. It uses its own month, year and scheme
            ' controls: ComboBox12, TextBox3 and ComboBox6.
            If ComboBox1.Text <> "" Then
                ' The total is cleared before the section starts.
                total_incentives = 0
                total_incentives = 0
                ' The title row gets eight blank cells to match the nine-cell header.
                item = ListView1.Items.Add("Other Incentive :")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                ' As in the first section, j equals the index of the title row just added.
                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' Cell 5 holds the name of the incentive instead of the sales total, and cells 6
                ' and 7 hold the per-item amount and its product with the count.
                item = ListView1.Items.Add("TM Code")
                item.SubItems.Add("TM Name")
                item.SubItems.Add("Product Code ")
                item.SubItems.Add("Product Name")
                item.SubItems.Add("Count Of Item")
                item.SubItems.Add("Name Of Incentive")
                item.SubItems.Add("Incentive @ Product")
                item.SubItems.Add("Total Incentive")
                item.SubItems.Add("")
                j = j + 1
                ListView1.Items(j).BackColor = Color.BlueViolet
                ListView1.Items(j).ForeColor = Color.White
                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' In the "all" branch every manager in sales_tm gets its own product lines and its
                ' own total row.
                If ComboBox1.Text = "all" Then
                    If conn3.State <> ConnectionState.Open Then conn3.Open()
                    baris_tm = "select * from sales_tm order by kode_tm"
                    cmd7 = New MySqlCommand(baris_tm, conn3)
                    dr7 = cmd7.ExecuteReader
                    Do While dr7.Read

                        If conn.State <> ConnectionState.Open Then conn.Open()
                        ' One row per product of the manager in the month, as in the first
                        ' section; only jumlah_item is used here, as the multiplier.
                        baris = "select tm_code, product_code, product_name, count(product_code) as jumlah_item,sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code,product_code "
                        cmd = New MySqlCommand(baris, conn)
                        ' Month and year come from ComboBox12 and TextBox3, so this section can
                        ' cover a different month than the incentive section.
                        cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox12.Text, "huruf"))
                        cmd.Parameters.AddWithValue("@tahun", TextBox3.Text)
                        cmd.Parameters.AddWithValue("@tm_code", dr7.GetString("kode_tm"))
                        dr = cmd.ExecuteReader
                        ' Each product row starts one ListView1 line with cells 0 to 4; the
                        ' incentive cells are added below.
                        Do While dr.Read
                            j = j + 1
                            item = ListView1.Items.Add(dr.GetString("tm_code"))
                            item.SubItems.Add(dr7.GetString("nama_tm"))
                            item.SubItems.Add(dr.GetString("product_code"))
                            item.SubItems.Add(dr.GetString("product_name"))
                            item.SubItems.Add(dr.GetString("jumlah_item"))

                            '------------------------------------------------------
                            If conn2.State <> ConnectionState.Open Then conn2.Open()
                            ' Both flags are cleared per product, so each product starts with its
                            ' own line and its own blank-cell check.
                            found2 = False
                            L2 = False

                            ' Every row of scheme_incentive_lain_tm for the scheme and product
                            ' pays; there is no operator or bound test.
                            incentive_menu = "select * from scheme_incentive_lain_tm where incentive_number = @incentive_number and product = @product "
                            cmdincent = New MySqlCommand(incentive_menu, conn2)
                            cmdincent.Parameters.AddWithValue("@incentive_number", ComboBox6.Text)
                            cmdincent.Parameters.AddWithValue("@product", dr.GetString("product_code"))
                            drincent = cmdincent.ExecuteReader
                            ' All matching rows are read, with no Exit Do, so one product can
                            ' collect several incentives.
                            Do While drincent.Read
                                L2 = True 'di tambahin
                                ' The first matching row fills the product's own line: title,
                                ' per-item amount, amount times count and a blank. Example: 10,000
                                ' per item over 7 items gives 70,000.
                                If found2 = False Then
                                    item.SubItems.Add(drincent.GetString("title_incentive"))
                                    item.SubItems.Add(format_currency(drincent.GetString("incentive")))

                                    ' The count comes back as text; CDbl turns it into the
                                    ' multiplier.
                                    item.SubItems.Add(format_currency(drincent.GetDouble("incentive") * CDbl(dr.GetString("jumlah_item"))))
                                    'di tambahin
                                    item.SubItems.Add("")
                                    total_incentives = total_incentives + (drincent.GetDouble("incentive") * CDbl(dr.GetString("jumlah_item")))
                                    found2 = True
                                Else
                                    j = j + 1
                                    item = ListView1.Items.Add(dr.GetString("tm_code"))
                                    item.SubItems.Add(dr7.GetString("nama_tm"))
                                    item.SubItems.Add(dr.GetString("product_code"))
                                    item.SubItems.Add(dr.GetString("product_name"))
                                    item.SubItems.Add(dr.GetString("jumlah_item"))
                                    item.SubItems.Add(drincent.GetString("title_incentive"))
                                    item.SubItems.Add(format_currency(drincent.GetString("incentive")))

                                    item.SubItems.Add(format_currency(drincent.GetDouble("incentive") * CDbl(dr.GetString("jumlah_item"))))
                                    item.SubItems.Add("")
                                    total_incentives = total_incentives + (drincent.GetDouble("incentive") * CDbl(dr.GetString("jumlah_item")))
                                End If

                            Loop
                            ' The reader and conn2 are released before the next product.
                            drincent.Close()
                            cmdincent.Dispose()
                            conn2.Close()
                            'di tambahin
                            If L2 = False Then
                                ' With no matching row, four blank cells fill cells 5 to 8.
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                            End If
                        Loop

                        ' The manager's total row puts the label in cell 6 and the summed amount
                        ' in cell 7, under the incentive columns.
                        j = j + 1
                        item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                        item.SubItems.Add(dr7.GetString("nama_tm"))
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("Total Other Incentive")
                        item.SubItems.Add(format_currency(total_incentives))
                        item.SubItems.Add("")

                        ' j is the total row here, so it alone is highlighted.
                        ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                        ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                        ' The product reader closes only after the loop, and conn closes with it
                        ' until the next manager.
                        dr.Close()
                        cmd.Dispose()
                        conn.Close()

                        ' The total is cleared so the next manager starts from 0. Nothing from
                        ' this section is written to ListView2.
                        total_incentives = 0
                    Loop

                    ' The manager list is done, so its reader and conn3 close.
                    dr7.Close()
                    cmd7.Dispose()
                    conn3.Close()

                Else '----------byid---------------'

                    ' The single-manager branch runs the same product query with the code from
                    ' ComboBox1.
                    If conn.State <> ConnectionState.Open Then conn.Open()
                    baris = "select tm_code, product_code, product_name, count(product_code) as jumlah_item,sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code,product_code "
                    cmd = New MySqlCommand(baris, conn)
                    cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox12.Text, "huruf"))
                    cmd.Parameters.AddWithValue("@tahun", TextBox3.Text)
                    cmd.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                    dr = cmd.ExecuteReader
                    ' Each product row opens one ListView1 line, and Label2 supplies the name.
                    Do While dr.Read
                        j = j + 1
                        item = ListView1.Items.Add(dr.GetString("tm_code"))
                        item.SubItems.Add(Label2.Text)
                        item.SubItems.Add(dr.GetString("product_code"))
                        item.SubItems.Add(dr.GetString("product_name"))
                        item.SubItems.Add(dr.GetString("jumlah_item"))

                        'from ById'
                        '------------------------------------------------------
                        If conn2.State <> ConnectionState.Open Then conn2.Open()
                        ' The flags are cleared for each product before its rows are read.
                        found2 = False
                        L2 = False

                        ' Every scheme row for this scheme and product pays, as in the "all"
                        ' branch.
                        incentive_menu = "select * from scheme_incentive_lain_tm where incentive_number = @incentive_number and product = @product "
                        cmdincent = New MySqlCommand(incentive_menu, conn2)
                        cmdincent.Parameters.AddWithValue("@incentive_number", ComboBox6.Text)
                        cmdincent.Parameters.AddWithValue("@product", dr.GetString("product_code"))
                        drincent = cmdincent.ExecuteReader
                        Do While drincent.Read
                            L2 = True 'di tambahin
                            ' The first row goes on the product's line. Any later row gets a new
                            ' line with the product columns repeated and j raised.
                            If found2 = False Then
                                item.SubItems.Add(drincent.GetString("title_incentive"))
                                item.SubItems.Add(format_currency(drincent.GetString("incentive")))

                                item.SubItems.Add(format_currency(drincent.GetDouble("incentive") * CDbl(dr.GetString("jumlah_item"))))
                                'di tambahin
                                item.SubItems.Add("")
                                total_incentives = total_incentives + (drincent.GetDouble("incentive") * CDbl(dr.GetString("jumlah_item")))
                                found2 = True
                            Else
                                j = j + 1
                                item = ListView1.Items.Add(dr.GetString("tm_code"))
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add(dr.GetString("product_code"))
                                item.SubItems.Add(dr.GetString("product_name"))
                                item.SubItems.Add(dr.GetString("jumlah_item"))
                                item.SubItems.Add(drincent.GetString("title_incentive"))
                                item.SubItems.Add(format_currency(drincent.GetString("incentive")))

                                item.SubItems.Add(format_currency(drincent.GetDouble("incentive") * CDbl(dr.GetString("jumlah_item"))))
                                item.SubItems.Add("")
                                total_incentives = total_incentives + (drincent.GetDouble("incentive") * CDbl(dr.GetString("jumlah_item")))
                            End If

                        Loop
                        found2 = False
                        ' The reader and conn2 are released before the next product.
                        drincent.Close()
                        cmdincent.Dispose()
                        conn2.Close()
                        'di tambahin
                        If L2 = False Then
                            ' Four blank cells fill a product line that got no incentive row.
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                        End If
                    Loop

                    ' The total row sums every incentive line of the chosen manager.
                    j = j + 1
                    item = ListView1.Items.Add(ComboBox1.Text)
                    item.SubItems.Add(Label2.Text)
                    item.SubItems.Add("")
                    item.SubItems.Add("")
                    item.SubItems.Add("")
                    item.SubItems.Add("")
                    item.SubItems.Add("Total Other Incentive")
                    item.SubItems.Add(format_currency(total_incentives))
                    item.SubItems.Add("")

                    ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                    ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                    ' The product reader and conn close after the total row.
                    dr.Close()
                    cmd.Dispose()
                    conn.Close()

                    ' The total is cleared after the section.
                    total_incentives = 0
                End If
                ' Two spacer rows end the section, leaving j equal to the row count.
                j = j + 1
                item = ListView1.Items.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                j = j + 1
                item = ListView1.Items.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                j = j + 1
            End If
        End If
        '--------------------------------------------------------'
        If CheckBox3.Checked = True Then
            ' The monthly bonus uses ComboBox13 and TextBox4 for the period and ComboBox7 for the
            ' scheme. Each manager gets one row whose bonus cells are copied into ListView2
            ' columns 4 to 6.
            If ComboBox1.Text <> "" Then

                ' All bonus values are cleared before the section, so nothing from an earlier
                ' click or section carries over.
                total_incentivesa = 0
                bonus_prestasi = 0
                bonus_extra = 0
                target = 0
                promotor_target = 0
                total = 0
                jumlah_promotor = 0
                persen_botton = 0
                ' The title names the bonus month and year shown in ComboBox13 and TextBox4.
                item = ListView1.Items.Add("Bonus Of Month [ " & ComboBox13.Text & " " & TextBox4.Text & " ] :")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                ' j equals the index of the title row here.
                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' The header's cells 2 to 5 hold total, bonus, prestasi bonus and extra bonus; the
                ' ListView2 copy reads cells 3 to 5 of each manager row.
                item = ListView1.Items.Add("TM Code")
                item.SubItems.Add("TM Name")
                item.SubItems.Add("Total Of Achievement")
                item.SubItems.Add("Bonus")
                item.SubItems.Add("Bonus Prestasi")
                item.SubItems.Add("Bonus Ekstra")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")

                j = j + 1
                ListView1.Items(j).BackColor = Color.BlueViolet
                ListView1.Items(j).ForeColor = Color.White
                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' In the "all" branch the target and promotor_target are read once and shared by
                ' every manager.
                If ComboBox1.Text = "all" Then

                    If conn3.State <> ConnectionState.Open Then conn3.Open()
                    ' Only the first row of scheme_bonus_tm_target for the scheme is read.
                    baris_tm = "select * from scheme_bonus_tm_target where bonus_number = @bonus_number "
                    cmd7 = New MySqlCommand(baris_tm, conn3)
                    cmd7.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                    dr7 = cmd7.ExecuteReader

                    ' target is the monthly target of the scheme in ComboBox7, and
                    ' promotor_target is the per-group sales threshold. Without a target row both
                    ' are 0. Every achievement below then becomes Infinity, or NaN when the total
                    ' is also 0.
                    If dr7.Read = True Then
                        ' Both columns come back as text and are converted by the assignment, so
                        ' they must parse as numbers.
                        target = dr7.GetString("bonus")
                        promotor_target = dr7.GetString("promotor_target")
                    Else
                        target = 0
                        promotor_target = 0
                    End If

                    ' The target reader closes before conn3 runs the manager list.
                    dr7.Close()
                    cmd7.Dispose()
                    '--------------------------------------------'
                    baris_tm = "select * from sales_tm order by kode_tm"
                    cmd7 = New MySqlCommand(baris_tm, conn3)
                    dr7 = cmd7.ExecuteReader
                    ' total, jumlah_promotor and sesudah_bonus start fresh for each manager.
                    ' sesudah_bonus first means "the manager has sales rows" and is later reused
                    ' as a match flag.
                    Do While dr7.Read
                        total = 0
                        jumlah_promotor = 0
                        sesudah_bonus = False

                        ' conn is opened for each manager's sales query and closed after it; the
                        ' band code below reopens it when it needs the promoter lookup.
                        If conn.State <> ConnectionState.Open Then conn.Open()
                        ' This returns one row per pd_code and twoinone_code pair of the manager.
                        ' The manager's total is the sum of these rows, and jumlah_promotor counts
                        ' the rows that reach promotor_target. Example: rows of 12,000,000,
                        ' 8,000,000 and 15,000,000 with promotor_target 10,000,000 give a total of
                        ' 35,000,000 and jumlah_promotor 2.
                        baris = "select twoinone_code,pd_code,tm_code, sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code,pd_code,twoinone_code "
                        cmd = New MySqlCommand(baris, conn)
                        ' The month and year come from ComboBox13 and TextBox4.
                        cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox13.Text, "huruf"))
                        cmd.Parameters.AddWithValue("@tahun", TextBox4.Text)
                        cmd.Parameters.AddWithValue("@tm_code", dr7.GetString("kode_tm"))
                        dr = cmd.ExecuteReader

                        Do While dr.Read
                            sesudah_bonus = True
                            total = total + dr.GetDouble("total_penjualan")
                            ' The comparison is inclusive, so a group whose sum equals
                            ' promotor_target exactly also counts toward jumlah_promotor.
                            If dr.GetDouble("total_penjualan") >= promotor_target Then
                                jumlah_promotor = jumlah_promotor + 1
                            End If
                        Loop
                        ' conn is closed because the sales reader is done. The promoter lookups
                        ' below reopen it, since conn2 will be busy with the band reader.
                        dr.Close()
                        cmd.Dispose()
                        conn.Close()

                        'di tambahin
                        If sesudah_bonus = True Then
                            ' j moves to the manager's bonus row, which stays at
                            ' ListView1.Items(j) until the ListView2 copy below reads cells 3 to 5
                            ' from it.
                            j = j + 1
                            item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                            item.SubItems.Add(dr7.GetString("nama_tm"))
                            ' Column 2 shows the raw total. The achievement used below is total /
                            ' target * 100, so 35,000,000 against a target of 50,000,000
                            ' gives 70.
                            item.SubItems.Add(format_currency(total))

                            ' conn2 carries the band readers for this manager and is closed after
                            ' them.
                            If conn2.State <> ConnectionState.Open Then conn2.Open()
                            ' Rows with acuan_nilai_tertinggi "1" are checked first: any such row
                            ' whose sampai_achievement is at or below the achievement pays, ahead
                            ' of the operator bands. With no ORDER BY, only the first row MySQL
                            ' returns is used. Example: an achievement of 70 qualifies rows with
                            ' sampai 50 and 60, and whichever comes first pays.
                            incentive_menu = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '1' and sampai_achievement <= @achievement"
                            cmdincent = New MySqlCommand(incentive_menu, conn2)
                            cmdincent.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                            ' The achievement goes in as a Double parameter, so the comparison
                            ' with sampai_achievement is done by MySQL. Prepare sends it as a
                            ' binary Double: as SQL text the Infinity or NaN of a 0 target would
                            ' be read as a column name. Infinity is at or above every
                            ' sampai_achievement, NaN at or above none.
                            cmdincent.Parameters.AddWithValue("@achievement", total / target * 100)
                            cmdincent.Prepare()
                            drincent = cmdincent.ExecuteReader

                            ' When such a row exists, its bonus, prestasi bonus and extra bonus
                            ' are shown as stored, without the promoter requirement the operator
                            ' bands check.
                            If drincent.Read = True Then
                                'percentage
                                If drincent.GetString("nilai_persen") = "1" Then

                                    ' With nilai_persen "1" the bonus is bonus_persen percent of
                                    ' the total. The dot is swapped for a comma before the text is
                                    ' converted, so the conversion expects a culture with a comma
                                    ' decimal separator. Example: "2.5" becomes 2.5, and 2.5 / 100
                                    ' * 35,000,000 = 875,000; FormatNumber rounds to whole units.
                                    item.SubItems.Add(format_currency(FormatNumber((Replace(drincent.GetString("bonus_persen"), ".", ",") / 100) * total, 0)))
                                    ' Five blanks fill cells 4 to 8, leaving prestasi and extra
                                    ' empty for a percentage bonus.
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    ' The running total adds the row's bonus column.
                                    total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                Else
                                    ' A fixed-amount row shows its three stored amounts in cells 3
                                    ' to 5, followed by three blanks.
                                    item.SubItems.Add(format_currency(drincent.GetString("bonus")))
                                    item.SubItems.Add(format_currency(drincent.GetString("bonus_prestasi")))
                                    item.SubItems.Add(format_currency(drincent.GetString("bonus_extra")))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                    bonus_prestasi = bonus_prestasi + drincent.GetDouble("bonus_prestasi")
                                    bonus_extra = bonus_extra + drincent.GetDouble("bonus_extra")
                                End If

                            Else '------------------------------------------------------------'
                                ' The empty reader must be closed before the band query below
                                ' opens a new one on conn2.
                                drincent.Close()
                                cmdincent.Dispose()

                                ' From here sesudah_bonus means "an operator band matched", and
                                ' after the loop it decides whether blank cells are needed.
                                sesudah_bonus = False
                                ' Rows with acuan_nilai_tertinggi "0" are the operator bands, each
                                ' with its own operator, bounds and amounts.
                                incentive_menu = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' "
                                cmdincent = New MySqlCommand(incentive_menu, conn2)
                                cmdincent.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                drincent = cmdincent.ExecuteReader
                                ' Bands are tried in the order returned until one passes, and that
                                ' one pays.
                                Do While drincent.Read
                                    ' The operator chooses the comparison, as in the incentive
                                    ' section, but the achievement here is total / target * 100.
                                    operator_str = drincent.GetString("operator")
                                    If operator_str = "<" Then
                                        ' "<" pays strictly between the bounds. Example: 70 passes
                                        ' a band from 60 to 80.
                                        If total / target * 100 > drincent.GetDouble("mulai_achievement") And total / target * 100 < drincent.GetDouble("sampai_achievement") Then
                                            'percentage
                                            If drincent.GetString("nilai_persen") = "1" Then

                                                ' A percentage band pays bonus_persen percent of the
                                                ' total, with the same comma conversion as the first
                                                ' query.
                                                item.SubItems.Add(format_currency(FormatNumber((Replace(drincent.GetString("bonus_persen"), ".", ",") / 100) * total, 0)))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                            Else
                                                ' Cell 3 gets the band's bonus before the promoter
                                                ' check decides cell 4.
                                                item.SubItems.Add(format_currency(drincent.GetString("bonus")))
                                                'syarat jumlah promotor
                                                If conn.State <> ConnectionState.Open Then conn.Open()
                                                sesudah_bonus = False
                                                ' persen_botton starts at 0 so a failed lookup
                                                ' leaves no value from an earlier manager.
                                                persen_botton = 0
                                                ' This finds the highest persen_botton the manager
                                                ' has reached whose jumlah_promotor requirement is
                                                ' met by the count in jumlah_promotor. Example: achievement 112
                                                ' with 3 qualifying groups, and requirement rows
                                                ' (100, 2 promoters) and (110, 4 promoters). Only
                                                ' the first row passes, so persen_botton becomes 100. With no
                                                ' passing row, persen_botton stays 0 and sesudah_bonus stays
                                                ' False.
                                                baris = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= @jumlah_promotor order by persen_botton desc limit 1"
                                                cmd = New MySqlCommand(baris, conn)
                                                cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                cmd.Parameters.AddWithValue("@achievement", total / target * 100)
                                                ' jumlah_promotor holds a count of qualifying
                                                ' groups. It is compared with the scheme's
                                                ' jumlah_promotor column.
                                                cmd.Parameters.AddWithValue("@jumlah_promotor", jumlah_promotor)
                                                dr = cmd.ExecuteReader
                                                Do While dr.Read
                                                    sesudah_bonus = True
                                                    persen_botton = dr.GetDouble("persen_botton")
                                                Loop
                                                ' The requirement reader must close before conn
                                                ' opens the band-existence reader below.
                                                dr.Close()
                                                cmd.Dispose()

                                                ' The prestasi bonus also needs a band row whose
                                                ' mulai_achievement equals persen_botton exactly. The amount
                                                ' shown is still the bonus_prestasi of the band that
                                                ' matched in the outer loop; this second query only
                                                ' checks that a band starting at persen_botton exists.
                                                If sesudah_bonus = True Then
                                                    sesudah_bonus = False
                                                    baris = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = @mulai_achievement"
                                                    cmd = New MySqlCommand(baris, conn)
                                                    cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                    cmd.Parameters.AddWithValue("@mulai_achievement", persen_botton)
                                                    dr = cmd.ExecuteReader
                                                    Do While dr.Read
                                                        sesudah_bonus = True
                                                    Loop
                                                    dr.Close()
                                                    cmd.Dispose()

                                                    If sesudah_bonus = True Then
                                                        ' The amount comes from drincent, the outer band
                                                        ' that matched, not from the row found by the
                                                        ' existence check.
                                                        item.SubItems.Add(format_currency(drincent.GetString("bonus_prestasi")))
                                                    Else
                                                        ' "0" is shown when no band starts exactly at
                                                        ' persen_botton.
                                                        item.SubItems.Add("0")
                                                    End If
                                                Else
                                                    ' "0" is shown when no promoter requirement was met.
                                                    item.SubItems.Add("0")
                                                End If
                                                ' conn is closed after the lookups and reopened by
                                                ' the state test the next time it is needed.
                                                conn.Close()
                                                ' The extra bonus is shown whatever the promoter
                                                ' check found.
                                                item.SubItems.Add(format_currency(drincent.GetString("bonus_extra")))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                ' The accumulators add the band's stored amounts,
                                                ' including bonus_prestasi even when cell 4 shows
                                                ' "0".
                                                total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                                bonus_prestasi = bonus_prestasi + drincent.GetDouble("bonus_prestasi")
                                                bonus_extra = bonus_extra + drincent.GetDouble("bonus_extra")
                                            End If
                                            ' The promoter lookup reuses sesudah_bonus and may
                                            ' leave it False, so it is set True again here;
                                            ' otherwise six blank cells would be added after the
                                            ' loop to a row that already has its amounts.
                                            sesudah_bonus = True
                                            ' Exit Do stops at the first paying band.
                                            Exit Do
                                        End If
                                    ElseIf operator_str = ">" Then
                                        ' ">" pays above sampai_achievement; mulai_achievement is
                                        ' not used.
                                        If total / target * 100 > drincent.GetDouble("sampai_achievement") Then

                                            'percentage
                                            If drincent.GetString("nilai_persen") = "1" Then

                                                ' The percentage amount of this band goes in cell 3.
                                                item.SubItems.Add(format_currency(FormatNumber((Replace(drincent.GetString("bonus_persen"), ".", ",") / 100) * total, 0)))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                            Else
                                                ' A fixed-amount band under ">" shows its bonus,
                                                ' then goes through the same promoter check as "<".
                                                item.SubItems.Add(format_currency(drincent.GetString("bonus")))
                                                'syarat jumlah promotor
                                                If conn.State <> ConnectionState.Open Then conn.Open()
                                                sesudah_bonus = False
                                                persen_botton = 0
                                                baris = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= @jumlah_promotor order by persen_botton desc limit 1"
                                                cmd = New MySqlCommand(baris, conn)
                                                cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                cmd.Parameters.AddWithValue("@achievement", total / target * 100)
                                                cmd.Parameters.AddWithValue("@jumlah_promotor", jumlah_promotor)
                                                ' Prepare sends the parameters in binary form before
                                                ' the requirement query runs.
                                                cmd.Prepare()
                                                dr = cmd.ExecuteReader
                                                Do While dr.Read
                                                    sesudah_bonus = True
                                                    persen_botton = dr.GetDouble("persen_botton")
                                                Loop
                                                dr.Close()
                                                cmd.Dispose()

                                                ' The prestasi bonus needs both a met requirement
                                                ' and a band starting at its persen_botton.
                                                If sesudah_bonus = True Then
                                                    sesudah_bonus = False
                                                    baris = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = @mulai_achievement"
                                                    cmd = New MySqlCommand(baris, conn)
                                                    cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                    cmd.Parameters.AddWithValue("@mulai_achievement", persen_botton)
                                                    dr = cmd.ExecuteReader
                                                    Do While dr.Read
                                                        sesudah_bonus = True
                                                    Loop
                                                    dr.Close()
                                                    cmd.Dispose()

                                                    If sesudah_bonus = True Then
                                                        item.SubItems.Add(format_currency(drincent.GetString("bonus_prestasi")))
                                                    Else
                                                        item.SubItems.Add("0")
                                                    End If
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                                conn.Close()
                                                item.SubItems.Add(format_currency(drincent.GetString("bonus_extra")))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                                bonus_prestasi = bonus_prestasi + drincent.GetDouble("bonus_prestasi")
                                                bonus_extra = bonus_extra + drincent.GetDouble("bonus_extra")
                                            End If
                                            ' The match flag is set again after the promoter
                                            ' lookup, as in the "<" case.
                                            sesudah_bonus = True
                                            Exit Do
                                        End If
                                    ElseIf operator_str = "<=" Then
                                        ' "<=" pays with both bounds included. Example: 80 passes
                                        ' a band from 60 to 80.
                                        If total / target * 100 >= drincent.GetDouble("mulai_achievement") And total / target * 100 <= drincent.GetDouble("sampai_achievement") Then

                                            'percentage
                                            If drincent.GetString("nilai_persen") = "1" Then

                                                ' The percentage amount for an inclusive band.
                                                item.SubItems.Add(format_currency(FormatNumber((Replace(drincent.GetString("bonus_persen"), ".", ",") / 100) * total, 0)))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                            Else
                                                ' A fixed-amount inclusive band, with the promoter
                                                ' check that follows.
                                                item.SubItems.Add(format_currency(drincent.GetString("bonus")))
                                                'syarat jumlah promotor
                                                If conn.State <> ConnectionState.Open Then conn.Open()
                                                sesudah_bonus = False
                                                persen_botton = 0
                                                baris = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= @jumlah_promotor order by persen_botton desc limit 1"
                                                cmd = New MySqlCommand(baris, conn)
                                                cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                cmd.Parameters.AddWithValue("@achievement", total / target * 100)
                                                cmd.Parameters.AddWithValue("@jumlah_promotor", jumlah_promotor)
                                                dr = cmd.ExecuteReader
                                                Do While dr.Read
                                                    sesudah_bonus = True
                                                    persen_botton = dr.GetDouble("persen_botton")
                                                Loop
                                                dr.Close()
                                                cmd.Dispose()

                                                If sesudah_bonus = True Then
                                                    sesudah_bonus = False
                                                    baris = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = @mulai_achievement"
                                                    cmd = New MySqlCommand(baris, conn)
                                                    cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                    cmd.Parameters.AddWithValue("@mulai_achievement", persen_botton)
                                                    dr = cmd.ExecuteReader
                                                    Do While dr.Read
                                                        sesudah_bonus = True
                                                    Loop
                                                    dr.Close()
                                                    cmd.Dispose()

                                                    If sesudah_bonus = True Then
                                                        item.SubItems.Add(format_currency(drincent.GetString("bonus_prestasi")))
                                                    Else
                                                        item.SubItems.Add("0")
                                                    End If
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                                conn.Close()
                                                item.SubItems.Add(format_currency(drincent.GetString("bonus_extra")))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                                bonus_prestasi = bonus_prestasi + drincent.GetDouble("bonus_prestasi")
                                                bonus_extra = bonus_extra + drincent.GetDouble("bonus_extra")
                                            End If
                                            ' The match flag is restored before leaving the loop.
                                            sesudah_bonus = True
                                            Exit Do
                                        End If
                                    ElseIf operator_str = ">=" Then
                                        ' ">=" pays at or above sampai_achievement. Example:
                                        ' exactly 100 passes a band with sampai 100.
                                        If total / target * 100 >= drincent.GetDouble("sampai_achievement") Then

                                            'percentage
                                            If drincent.GetString("nilai_persen") = "1" Then

                                                ' The percentage amount for an at-or-above band.
                                                item.SubItems.Add(format_currency(FormatNumber((Replace(drincent.GetString("bonus_persen"), ".", ",") / 100) * total, 0)))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                            Else
                                                ' A fixed-amount at-or-above band, with the promoter
                                                ' check that follows.
                                                item.SubItems.Add(format_currency(drincent.GetString("bonus")))
                                                'syarat jumlah promotor
                                                If conn.State <> ConnectionState.Open Then conn.Open()
                                                sesudah_bonus = False
                                                persen_botton = 0
                                                baris = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= @jumlah_promotor order by persen_botton desc limit 1"
                                                cmd = New MySqlCommand(baris, conn)
                                                cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                cmd.Parameters.AddWithValue("@achievement", total / target * 100)
                                                cmd.Parameters.AddWithValue("@jumlah_promotor", jumlah_promotor)
                                                cmd.Prepare()
                                                dr = cmd.ExecuteReader
                                                Do While dr.Read
                                                    sesudah_bonus = True
                                                    persen_botton = dr.GetDouble("persen_botton")
                                                Loop
                                                dr.Close()
                                                cmd.Dispose()

                                                If sesudah_bonus = True Then
                                                    sesudah_bonus = False
                                                    baris = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = @mulai_achievement"
                                                    cmd = New MySqlCommand(baris, conn)
                                                    cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                    cmd.Parameters.AddWithValue("@mulai_achievement", persen_botton)
                                                    dr = cmd.ExecuteReader
                                                    Do While dr.Read
                                                        sesudah_bonus = True
                                                    Loop
                                                    dr.Close()
                                                    cmd.Dispose()

                                                    If sesudah_bonus = True Then
                                                        item.SubItems.Add(format_currency(drincent.GetString("bonus_prestasi")))
                                                    Else
                                                        item.SubItems.Add("0")
                                                    End If
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                                conn.Close()
                                                item.SubItems.Add(format_currency(drincent.GetString("bonus_extra")))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                                bonus_prestasi = bonus_prestasi + drincent.GetDouble("bonus_prestasi")
                                                bonus_extra = bonus_extra + drincent.GetDouble("bonus_extra")
                                            End If
                                            ' The match flag is restored before leaving the loop.
                                            sesudah_bonus = True
                                            Exit Do
                                        End If
                                    ElseIf operator_str = "=" Then

                                        ' "=" pays only on exact equality with either bound; the
                                        ' Doubles are compared exactly.
                                        If total / target * 100 = drincent.GetDouble("mulai_achievement") Or total / target * 100 = drincent.GetDouble("sampai_achievement") Then

                                            'percentage
                                            If drincent.GetString("nilai_persen") = "1" Then

                                                ' The percentage amount for an exact-match band.
                                                item.SubItems.Add(format_currency(FormatNumber((Replace(drincent.GetString("bonus_persen"), ".", ",") / 100) * total, 0)))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                            Else
                                                ' A fixed-amount exact-match band, with the promoter
                                                ' check that follows.
                                                item.SubItems.Add(format_currency(drincent.GetString("bonus")))
                                                'syarat jumlah promotor
                                                If conn.State <> ConnectionState.Open Then conn.Open()
                                                sesudah_bonus = False
                                                persen_botton = 0
                                                baris = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= @jumlah_promotor order by persen_botton desc limit 1"
                                                cmd = New MySqlCommand(baris, conn)
                                                cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                cmd.Parameters.AddWithValue("@achievement", total / target * 100)
                                                cmd.Parameters.AddWithValue("@jumlah_promotor", jumlah_promotor)
                                                dr = cmd.ExecuteReader
                                                Do While dr.Read
                                                    sesudah_bonus = True
                                                    persen_botton = dr.GetDouble("persen_botton")
                                                Loop
                                                dr.Close()
                                                cmd.Dispose()

                                                If sesudah_bonus = True Then
                                                    sesudah_bonus = False
                                                    baris = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = @mulai_achievement"
                                                    cmd = New MySqlCommand(baris, conn)
                                                    cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                    cmd.Parameters.AddWithValue("@mulai_achievement", persen_botton)
                                                    dr = cmd.ExecuteReader
                                                    Do While dr.Read
                                                        sesudah_bonus = True
                                                    Loop
                                                    dr.Close()
                                                    cmd.Dispose()

                                                    If sesudah_bonus = True Then
                                                        item.SubItems.Add(format_currency(drincent.GetString("bonus_prestasi")))
                                                    Else
                                                        item.SubItems.Add("0")
                                                    End If
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                                conn.Close()
                                                item.SubItems.Add(format_currency(drincent.GetString("bonus_extra")))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                                bonus_prestasi = bonus_prestasi + drincent.GetDouble("bonus_prestasi")
                                                bonus_extra = bonus_extra + drincent.GetDouble("bonus_extra")
                                            End If
                                            ' The match flag is restored before leaving the loop.
                                            sesudah_bonus = True
                                            Exit Do
                                        End If
                                    End If

                                Loop
                                ' With no band matched, six blank cells give the row its cells 3
                                ' to 8, so the ListView2 copy below can read cells 3 to 5.
                                If sesudah_bonus = False Then
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                End If
                            End If

                            ' drincent is whichever reader is still open, the first query's or the
                            ' band loop's, and both paths close it here along with conn2.
                            drincent.Close()
                            cmdincent.Dispose()
                            conn2.Close()
                        Else
                            ' A manager without sales in the month gets a row with "0" for total,
                            ' bonus, prestasi and extra, so the ListView2 copy still finds cells 3
                            ' to 5.
                            j = j + 1
                            item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                            item.SubItems.Add(dr7.GetString("nama_tm"))
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                        End If
                        ' This decides how the bonus cells reach ListView2. An empty ListView2
                        ' gets a new row and counta becomes 3. With counta 3 this section made the
                        ' rows and keeps adding. Any other counta means an earlier section made
                        ' them, so matching rows are updated.
                        If ListView2.Items.Count <> 0 Then
                            If counta = 3 Then

                                ' A new row has the same ten-cell layout as the incentive
                                ' section's rows, with the bonus cells in columns 4 to 6.
                                item2 = ListView2.Items.Add(dr7.GetString("kode_tm"))
                                item2.SubItems.Add(dr7.GetString("nama_tm"))
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                ' The row at index j is this manager's bonus row, and cells 3 to 5
                                ' are bonus, prestasi and extra.
                                item2.SubItems.Add(ListView1.Items(j).SubItems(3).Text)
                                item2.SubItems.Add(ListView1.Items(j).SubItems(4).Text)
                                item2.SubItems.Add(ListView1.Items(j).SubItems(5).Text)
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                            Else
                                ' Every ListView2 row whose code equals the manager's gets the
                                ' three cells. A manager with no row there is not recorded in
                                ' ListView2.
                                For counts = 0 To ListView2.Items.Count - 1
                                    If ListView2.Items(counts).Text = dr7.GetString("kode_tm") Then
                                        ListView2.Items(counts).SubItems(4).Text = ListView1.Items(j).SubItems(3).Text
                                        ListView2.Items(counts).SubItems(5).Text = ListView1.Items(j).SubItems(4).Text
                                        ListView2.Items(counts).SubItems(6).Text = ListView1.Items(j).SubItems(5).Text
                                    End If
                                Next
                            End If
                        Else
                            ' The first manager finds ListView2 empty, adds its row and sets
                            ' counta to 3, so the managers after it add rows too.
                            item2 = ListView2.Items.Add(dr7.GetString("kode_tm"))
                            item2.SubItems.Add(dr7.GetString("nama_tm"))
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add(ListView1.Items(j).SubItems(3).Text)
                            item2.SubItems.Add(ListView1.Items(j).SubItems(4).Text)
                            item2.SubItems.Add(ListView1.Items(j).SubItems(5).Text)
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            counta = 3
                        End If
                        ' These two sums are cleared before the next manager.
                        total_incentivesa = 0
                        bonus_prestasi = 0
                    Loop

                    ' The manager reader closes after the last manager, with conn3.
                    dr7.Close()
                    cmd7.Dispose()
                    conn3.Close()

                Else '--------------//-------------------------

                    ' The single-manager branch reads the same target and promotor_target.
                    If conn3.State <> ConnectionState.Open Then conn3.Open()
                    baris_tm = "select * from scheme_bonus_tm_target where bonus_number = @bonus_number "
                    cmd7 = New MySqlCommand(baris_tm, conn3)
                    cmd7.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                    dr7 = cmd7.ExecuteReader

                    If dr7.Read = True Then
                        target = dr7.GetString("bonus")
                        promotor_target = dr7.GetString("promotor_target")
                    Else
                        target = 0
                        promotor_target = 0
                    End If

                    dr7.Close()
                    cmd7.Dispose()
                    ' conn3 closes here, since no manager list follows.
                    conn3.Close()
                    ' The sums and the flag start fresh for the one manager.
                    total = 0
                    jumlah_promotor = 0
                    sesudah_bonus = False

                    If conn.State <> ConnectionState.Open Then conn.Open()
                    ' One row per pd_code and twoinone_code pair for the manager in ComboBox1.
                    baris = "select twoinone_code,pd_code,tm_code, sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code,pd_code,twoinone_code "
                    cmd = New MySqlCommand(baris, conn)
                    cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox13.Text, "huruf"))
                    cmd.Parameters.AddWithValue("@tahun", TextBox4.Text)
                    cmd.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                    dr = cmd.ExecuteReader

                    ' The rows are summed into total and counted against promotor_target, as in
                    ' the "all" branch.
                    Do While dr.Read
                        sesudah_bonus = True
                        total = total + dr.GetDouble("total_penjualan")
                        If dr.GetDouble("total_penjualan") >= promotor_target Then
                            jumlah_promotor = jumlah_promotor + 1
                        End If
                    Loop
                    ' conn is closed; the promoter lookups reopen it while conn2 holds the band
                    ' reader.
                    dr.Close()
                    cmd.Dispose()
                    conn.Close()

                    'di tambahin
                    If sesudah_bonus = True Then
                        ' j moves to the manager's bonus row, read later by the ListView2 copy.
                        j = j + 1
                        item = ListView1.Items.Add(ComboBox1.Text)
                        item.SubItems.Add(Label2.Text)
                        item.SubItems.Add(format_currency(total))

                        If conn2.State <> ConnectionState.Open Then conn2.Open()
                        ' Rows with acuan_nilai_tertinggi "1" reached by the achievement come
                        ' first, and only the first one returned pays.
                        incentive_menu = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '1' and sampai_achievement <= @achievement"
                        cmdincent = New MySqlCommand(incentive_menu, conn2)
                        cmdincent.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                        cmdincent.Parameters.AddWithValue("@achievement", total / target * 100)
                        ' Prepare sends the achievement as a binary Double.
                        cmdincent.Prepare()
                        drincent = cmdincent.ExecuteReader

                        ' A qualifying row pays its stored amounts without the promoter check.
                        If drincent.Read = True Then
                            'percentage
                            If drincent.GetString("nilai_persen") = "1" Then

                                ' A percentage bonus: bonus_persen percent of the total, with the
                                ' comma conversion.
                                item.SubItems.Add(format_currency(FormatNumber((Replace(drincent.GetString("bonus_persen"), ".", ",") / 100) * total, 0)))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                            Else
                                ' A fixed-amount row fills cells 3 to 5 with its three amounts.
                                item.SubItems.Add(format_currency(drincent.GetString("bonus")))
                                item.SubItems.Add(format_currency(drincent.GetString("bonus_prestasi")))
                                item.SubItems.Add(format_currency(drincent.GetString("bonus_extra")))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                bonus_prestasi = bonus_prestasi + drincent.GetDouble("bonus_prestasi")
                                bonus_extra = bonus_extra + drincent.GetDouble("bonus_extra")
                            End If

                        Else '------------------------------------------------------------'
                            ' The empty reader is closed before conn2 runs the band query.
                            drincent.Close()
                            cmdincent.Dispose()

                            ' sesudah_bonus now marks a matching operator band.
                            sesudah_bonus = False
                            incentive_menu = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' "
                            cmdincent = New MySqlCommand(incentive_menu, conn2)
                            cmdincent.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                            drincent = cmdincent.ExecuteReader
                            ' Bands are tried in the order returned until one passes.
                            Do While drincent.Read
                                operator_str = drincent.GetString("operator")
                                If operator_str = "<" Then
                                    ' "<" pays strictly between the bounds.
                                    If total / target * 100 > drincent.GetDouble("mulai_achievement") And total / target * 100 < drincent.GetDouble("sampai_achievement") Then
                                        'percentage
                                        If drincent.GetString("nilai_persen") = "1" Then

                                            item.SubItems.Add(format_currency(FormatNumber((Replace(drincent.GetString("bonus_persen"), ".", ",") / 100) * total, 0)))
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                        Else
                                            ' Cell 3 gets the bonus; the promoter check decides
                                            ' cell 4.
                                            item.SubItems.Add(format_currency(drincent.GetString("bonus")))
                                            'syarat jumlah promotor
                                            If conn.State <> ConnectionState.Open Then conn.Open()
                                            sesudah_bonus = False
                                            persen_botton = 0
                                            baris = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= @jumlah_promotor order by persen_botton desc limit 1"
                                            cmd = New MySqlCommand(baris, conn)
                                            cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                            cmd.Parameters.AddWithValue("@achievement", total / target * 100)
                                            cmd.Parameters.AddWithValue("@jumlah_promotor", jumlah_promotor)
                                            dr = cmd.ExecuteReader
                                            Do While dr.Read
                                                sesudah_bonus = True
                                                persen_botton = dr.GetDouble("persen_botton")
                                            Loop
                                            dr.Close()
                                            cmd.Dispose()

                                            If sesudah_bonus = True Then
                                                sesudah_bonus = False
                                                baris = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = @mulai_achievement"
                                                cmd = New MySqlCommand(baris, conn)
                                                cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                cmd.Parameters.AddWithValue("@mulai_achievement", persen_botton)
                                                dr = cmd.ExecuteReader
                                                Do While dr.Read
                                                    sesudah_bonus = True
                                                Loop
                                                dr.Close()
                                                cmd.Dispose()

                                                If sesudah_bonus = True Then
                                                    item.SubItems.Add(format_currency(drincent.GetString("bonus_prestasi")))
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                            Else
                                                item.SubItems.Add("0")
                                            End If
                                            ' conn is released after the lookups.
                                            conn.Close()
                                            item.SubItems.Add(format_currency(drincent.GetString("bonus_extra")))
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                            bonus_prestasi = bonus_prestasi + drincent.GetDouble("bonus_prestasi")
                                            bonus_extra = bonus_extra + drincent.GetDouble("bonus_extra")
                                        End If
                                        ' The flag is restored after the promoter lookup so no
                                        ' blank cells follow a paid row.
                                        sesudah_bonus = True
                                        Exit Do
                                    End If
                                ElseIf operator_str = ">" Then
                                    ' ">" pays above sampai_achievement.
                                    If total / target * 100 > drincent.GetDouble("sampai_achievement") Then

                                        'percentage
                                        If drincent.GetString("nilai_persen") = "1" Then

                                            item.SubItems.Add(format_currency(FormatNumber((Replace(drincent.GetString("bonus_persen"), ".", ",") / 100) * total, 0)))
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                        Else
                                            item.SubItems.Add(format_currency(drincent.GetString("bonus")))
                                            'syarat jumlah promotor
                                            If conn.State <> ConnectionState.Open Then conn.Open()
                                            sesudah_bonus = False
                                            persen_botton = 0
                                            baris = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= @jumlah_promotor order by persen_botton desc limit 1"
                                            cmd = New MySqlCommand(baris, conn)
                                            cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                            cmd.Parameters.AddWithValue("@achievement", total / target * 100)
                                            cmd.Parameters.AddWithValue("@jumlah_promotor", jumlah_promotor)
                                            ' Prepare runs before the requirement query here.
                                            cmd.Prepare()
                                            dr = cmd.ExecuteReader
                                            Do While dr.Read
                                                sesudah_bonus = True
                                                persen_botton = dr.GetDouble("persen_botton")
                                            Loop
                                            dr.Close()
                                            cmd.Dispose()

                                            If sesudah_bonus = True Then
                                                sesudah_bonus = False
                                                baris = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = @mulai_achievement"
                                                cmd = New MySqlCommand(baris, conn)
                                                cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                cmd.Parameters.AddWithValue("@mulai_achievement", persen_botton)
                                                dr = cmd.ExecuteReader
                                                Do While dr.Read
                                                    sesudah_bonus = True
                                                Loop
                                                dr.Close()
                                                cmd.Dispose()

                                                If sesudah_bonus = True Then
                                                    item.SubItems.Add(format_currency(drincent.GetString("bonus_prestasi")))
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                            Else
                                                item.SubItems.Add("0")
                                            End If
                                            conn.Close()
                                            item.SubItems.Add(format_currency(drincent.GetString("bonus_extra")))
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                            bonus_prestasi = bonus_prestasi + drincent.GetDouble("bonus_prestasi")
                                            bonus_extra = bonus_extra + drincent.GetDouble("bonus_extra")
                                        End If
                                        ' The match flag is restored before leaving the loop.
                                        sesudah_bonus = True
                                        Exit Do
                                    End If
                                ElseIf operator_str = "<=" Then
                                    ' "<=" pays with both bounds included.
                                    If total / target * 100 >= drincent.GetDouble("mulai_achievement") And total / target * 100 <= drincent.GetDouble("sampai_achievement") Then

                                        'percentage
                                        If drincent.GetString("nilai_persen") = "1" Then

                                            item.SubItems.Add(format_currency(FormatNumber((Replace(drincent.GetString("bonus_persen"), ".", ",") / 100) * total, 0)))
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                        Else
                                            item.SubItems.Add(format_currency(drincent.GetString("bonus")))
                                            'syarat jumlah promotor
                                            If conn.State <> ConnectionState.Open Then conn.Open()
                                            sesudah_bonus = False
                                            persen_botton = 0
                                            baris = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= @jumlah_promotor order by persen_botton desc limit 1"
                                            cmd = New MySqlCommand(baris, conn)
                                            cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                            cmd.Parameters.AddWithValue("@achievement", total / target * 100)
                                            cmd.Parameters.AddWithValue("@jumlah_promotor", jumlah_promotor)
                                            dr = cmd.ExecuteReader
                                            Do While dr.Read
                                                sesudah_bonus = True
                                                persen_botton = dr.GetDouble("persen_botton")
                                            Loop
                                            dr.Close()
                                            cmd.Dispose()

                                            If sesudah_bonus = True Then
                                                sesudah_bonus = False
                                                baris = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = @mulai_achievement"
                                                cmd = New MySqlCommand(baris, conn)
                                                cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                cmd.Parameters.AddWithValue("@mulai_achievement", persen_botton)
                                                dr = cmd.ExecuteReader
                                                Do While dr.Read
                                                    sesudah_bonus = True
                                                Loop
                                                dr.Close()
                                                cmd.Dispose()

                                                If sesudah_bonus = True Then
                                                    item.SubItems.Add(format_currency(drincent.GetString("bonus_prestasi")))
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                            Else
                                                item.SubItems.Add("0")
                                            End If
                                            conn.Close()
                                            item.SubItems.Add(format_currency(drincent.GetString("bonus_extra")))
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                            bonus_prestasi = bonus_prestasi + drincent.GetDouble("bonus_prestasi")
                                            bonus_extra = bonus_extra + drincent.GetDouble("bonus_extra")
                                        End If
                                        ' The match flag is restored before leaving the loop.
                                        sesudah_bonus = True
                                        Exit Do
                                    End If
                                ElseIf operator_str = ">=" Then
                                    ' ">=" pays at or above sampai_achievement.
                                    If total / target * 100 >= drincent.GetDouble("sampai_achievement") Then

                                        'percentage
                                        If drincent.GetString("nilai_persen") = "1" Then

                                            item.SubItems.Add(format_currency(FormatNumber((Replace(drincent.GetString("bonus_persen"), ".", ",") / 100) * total, 0)))
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                        Else
                                            item.SubItems.Add(format_currency(drincent.GetString("bonus")))
                                            'syarat jumlah promotor
                                            If conn.State <> ConnectionState.Open Then conn.Open()
                                            sesudah_bonus = False
                                            persen_botton = 0
                                            baris = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= @jumlah_promotor order by persen_botton desc limit 1"
                                            cmd = New MySqlCommand(baris, conn)
                                            cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                            cmd.Parameters.AddWithValue("@achievement", total / target * 100)
                                            cmd.Parameters.AddWithValue("@jumlah_promotor", jumlah_promotor)
                                            cmd.Prepare()
                                            dr = cmd.ExecuteReader
                                            Do While dr.Read
                                                sesudah_bonus = True
                                                persen_botton = dr.GetDouble("persen_botton")
                                            Loop
                                            dr.Close()
                                            cmd.Dispose()

                                            If sesudah_bonus = True Then
                                                sesudah_bonus = False
                                                baris = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = @mulai_achievement"
                                                cmd = New MySqlCommand(baris, conn)
                                                cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                cmd.Parameters.AddWithValue("@mulai_achievement", persen_botton)
                                                dr = cmd.ExecuteReader
                                                Do While dr.Read
                                                    sesudah_bonus = True
                                                Loop
                                                dr.Close()
                                                cmd.Dispose()

                                                If sesudah_bonus = True Then
                                                    item.SubItems.Add(format_currency(drincent.GetString("bonus_prestasi")))
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                            Else
                                                item.SubItems.Add("0")
                                            End If
                                            conn.Close()
                                            item.SubItems.Add(format_currency(drincent.GetString("bonus_extra")))
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                            bonus_prestasi = bonus_prestasi + drincent.GetDouble("bonus_prestasi")
                                            bonus_extra = bonus_extra + drincent.GetDouble("bonus_extra")
                                        End If
                                        ' The match flag is restored before leaving the loop.
                                        sesudah_bonus = True
                                        Exit Do
                                    End If
                                ElseIf operator_str = "=" Then

                                    ' "=" pays on exact equality with either bound.
                                    If total / target * 100 = drincent.GetDouble("mulai_achievement") Or total / target * 100 = drincent.GetDouble("sampai_achievement") Then

                                        'percentage
                                        If drincent.GetString("nilai_persen") = "1" Then

                                            item.SubItems.Add(format_currency(FormatNumber((Replace(drincent.GetString("bonus_persen"), ".", ",") / 100) * total, 0)))
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                        Else
                                            item.SubItems.Add(format_currency(drincent.GetString("bonus")))
                                            'syarat jumlah promotor
                                            If conn.State <> ConnectionState.Open Then conn.Open()
                                            sesudah_bonus = False
                                            persen_botton = 0
                                            baris = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= @jumlah_promotor order by persen_botton desc limit 1"
                                            cmd = New MySqlCommand(baris, conn)
                                            cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                            cmd.Parameters.AddWithValue("@achievement", total / target * 100)
                                            cmd.Parameters.AddWithValue("@jumlah_promotor", jumlah_promotor)
                                            dr = cmd.ExecuteReader
                                            Do While dr.Read
                                                sesudah_bonus = True
                                                persen_botton = dr.GetDouble("persen_botton")
                                            Loop
                                            dr.Close()
                                            cmd.Dispose()

                                            If sesudah_bonus = True Then
                                                sesudah_bonus = False
                                                baris = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = @mulai_achievement"
                                                cmd = New MySqlCommand(baris, conn)
                                                cmd.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                cmd.Parameters.AddWithValue("@mulai_achievement", persen_botton)
                                                dr = cmd.ExecuteReader
                                                Do While dr.Read
                                                    sesudah_bonus = True
                                                Loop
                                                dr.Close()
                                                cmd.Dispose()

                                                If sesudah_bonus = True Then
                                                    item.SubItems.Add(format_currency(drincent.GetString("bonus_prestasi")))
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                            Else
                                                item.SubItems.Add("0")
                                            End If
                                            conn.Close()
                                            item.SubItems.Add(format_currency(drincent.GetString("bonus_extra")))
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_incentivesa = total_incentivesa + drincent.GetDouble("bonus")
                                            bonus_prestasi = bonus_prestasi + drincent.GetDouble("bonus_prestasi")
                                            bonus_extra = bonus_extra + drincent.GetDouble("bonus_extra")
                                        End If
                                        ' The match flag is restored before leaving the loop.
                                        sesudah_bonus = True
                                        Exit Do
                                    End If
                                End If

                            Loop
                            ' Six blank cells give an unpaid row its cells 3 to 8 for the copy
                            ' below.
                            If sesudah_bonus = False Then
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                            End If
                        End If

                        ' Either open band reader is closed here, with conn2.
                        drincent.Close()
                        cmdincent.Dispose()
                        conn2.Close()
                    Else

                        ' Without sales the row shows "0" in cells 2 to 5.
                        j = j + 1
                        item = ListView1.Items.Add(ComboBox1.Text)
                        item.SubItems.Add(Label2.Text)
                        item.SubItems.Add("0")
                        item.SubItems.Add("0")
                        item.SubItems.Add("0")
                        item.SubItems.Add("0")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                    End If
                    ' The same counta rule decides between adding and updating the chosen
                    ' manager's ListView2 row.
                    If ListView2.Items.Count <> 0 Then
                        If counta = 3 Then

                            item2 = ListView2.Items.Add(ComboBox1.Text)
                            item2.SubItems.Add(Label2.Text)
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add(ListView1.Items(j).SubItems(3).Text)
                            item2.SubItems.Add(ListView1.Items(j).SubItems(4).Text)
                            item2.SubItems.Add(ListView1.Items(j).SubItems(5).Text)
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                        Else
                            ' Every ListView2 row with the chosen code gets the three cells.
                            For counts1 = 0 To ListView2.Items.Count - 1
                                If ListView2.Items(counts1).Text = ComboBox1.Text Then
                                    ListView2.Items(counts1).SubItems(4).Text = ListView1.Items(j).SubItems(3).Text
                                    ListView2.Items(counts1).SubItems(5).Text = ListView1.Items(j).SubItems(4).Text
                                    ListView2.Items(counts1).SubItems(6).Text = ListView1.Items(j).SubItems(5).Text
                                End If
                            Next
                        End If
                    Else
                        ' With ListView2 empty the single manager gets a new row, and counta
                        ' becomes 3.
                        item2 = ListView2.Items.Add(ComboBox1.Text)
                        item2.SubItems.Add(Label2.Text)
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add(ListView1.Items(j).SubItems(3).Text)
                        item2.SubItems.Add(ListView1.Items(j).SubItems(4).Text)
                        item2.SubItems.Add(ListView1.Items(j).SubItems(5).Text)
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        counta = 3
                    End If
                    ' The sums are cleared after the section.
                    total_incentivesa = 0
                    bonus_prestasi = 0
                End If
                ' Two spacer rows end the section, leaving j equal to the row count.
                j = j + 1
                item = ListView1.Items.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                j = j + 1
                item = ListView1.Items.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                j = j + 1
            End If
        End If

        '--------------------------------------------------------'
        If CheckBox4.Checked = True Then

        End If
        '--------------------------------------------------------'
        If CheckBox5.Checked = True Then
            If ComboBox1.Text <> "" Then
                ' nilai_cummulative is set True here and again for each manager and each semester,
                ' and any month below target clears it. This section writes only to ListView1; its bonus text
                ' stays in the status column and nothing goes to ListView2.
                total_semester = 0
                ' The cumulative flag starts True; any month below target clears it.
                nilai_cummulative = True
                sesudah_interval = True
                target_bulan1 = 0
                total_penjualan2 = 0
                ' The title row gets only six cells; the padding at the end of the handler fills
                ' the rest.
                item = ListView1.Items.Add("Bonus Of Semester :")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                ' j equals the index of the title row here.
                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' Month rows use cell 2 for the semester, 3 and 4 for month and year, 5 for sales,
                ' 6 for the monthly target and 7 for the status. Total rows put their label in
                ' cell 4 and the bonus text in cell 7.
                item = ListView1.Items.Add("TM Code")
                item.SubItems.Add("TM Name")
                item.SubItems.Add("Semester")
                item.SubItems.Add("Month")
                item.SubItems.Add("Year")
                item.SubItems.Add("Achievement")
                item.SubItems.Add("Target")
                item.SubItems.Add("Status")
                j = j + 1
                ListView1.Items(j).BackColor = Color.BlueViolet
                ListView1.Items(j).ForeColor = Color.White
                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' In the "all" branch each manager is run through every scheme row of ComboBox9's
                ' scheme, two semesters per row.
                If ComboBox1.Text = "all" Then
                    If conn3.State <> ConnectionState.Open Then conn3.Open()
                    baris_tm = "select * from sales_tm order by kode_tm"
                    cmd7 = New MySqlCommand(baris_tm, conn3)
                    dr7 = cmd7.ExecuteReader
                    ' The manager reader stays open on conn3 while conn2 reads scheme rows and
                    ' conn reads sales.
                    Do While dr7.Read

                        ' Sums and flag are cleared per manager so one manager's months do not
                        ' count toward another's bonus.
                        total_penjualan2 = 0
                        target_bulan1 = 0
                        nilai_cummulative = True
                        'di mulai --------------------------------------------

                        If conn2.State <> ConnectionState.Open Then conn2.Open()

                        ' Each scheme row gives both semesters: start and end year and month,
                        ' target_per_bulan, bonus and value_cummulative.
                        incentive_menu = "select * from scheme_bonus_semester_tm where bonus_number = @bonus_number "
                        cmdincent = New MySqlCommand(incentive_menu, conn2)
                        cmdincent.Parameters.AddWithValue("@bonus_number", ComboBox9.Text)
                        drincent = cmdincent.ExecuteReader
                        Do While drincent.Read
                            'semester I
                            x2 = drincent.GetInt16("year_awal_semester1")
                            ' x2 starts at the semester's first year and moves forward with the
                            ' month walk; x1 is its last year.
                            x1 = drincent.GetInt16("year_akhir_semester1")
                            ' global1.bulan with "huruf" turns the stored month into the number
                            ' compared with month(deli_date) and with 12 in the walk below.
                            bulan1 = global1.bulan(drincent.GetString("bulan_awal_semester1"), "huruf")
                            bulan2 = global1.bulan(drincent.GetString("bulan_akhir_semester1"), "huruf")

                            If conn.State <> ConnectionState.Open Then conn.Open()
                            ' A semester whose start and end are the same month of the same year
                            ' takes the single-query path; any other range is walked month by
                            ' month.
                            If x2 = x1 And bulan1 = bulan2 Then
                                baris = "select tm_code, sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code "
                                cmd = New MySqlCommand(baris, conn)
                                cmd.Parameters.AddWithValue("@bulan", bulan1)
                                cmd.Parameters.AddWithValue("@tahun", x2)
                                cmd.Parameters.AddWithValue("@tm_code", dr7.GetString("kode_tm"))
                                ' ExecuteScalar returns the first column of the first row, and in
                                ' this query that column is tm_code, not the sum: tm_code when the
                                ' month has sales, Nothing when it has none: 1 or 0. The sum itself
                                ' is read by running the same command again as a reader.
                                sesudah_databulan = If(cmd.ExecuteScalar Is Nothing, 0, 1)
                                ' The month's target is added whether or not the month had sales,
                                ' so target_bulan1 covers every month of the range. Example: six
                                ' months at 10,000,000 give 60,000,000.
                                target_bulan1 = target_bulan1 + drincent.GetDouble("target_per_bulan")

                                If sesudah_databulan > 0 Then
                                    ' The same command runs again as a reader to fetch the sum
                                    ' that the scalar call did not return.
                                    dr = cmd.ExecuteReader
                                    Do While dr.Read
                                        j = j + 1
                                        item = ListView1.Items.Add(dr.GetString("tm_code"))
                                        item.SubItems.Add(dr7.GetString("nama_tm"))
                                        item.SubItems.Add("Semester I")
                                        item.SubItems.Add(bulan((bulan1), "angka"))
                                        item.SubItems.Add(x2)
                                        item.SubItems.Add(format_currency(dr.GetString("total_penjualan")))
                                        item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan")))
                                        ' A month is on target only when its sales are strictly
                                        ' above target_per_bulan; an equal month is "No Target".
                                        ' The Double is compared with the column's text, which
                                        ' Visual Basic converts to a number.
                                        If dr.GetDouble("total_penjualan") > drincent.GetString("target_per_bulan") Then
                                            item.SubItems.Add("Target")
                                        Else
                                            item.SubItems.Add("No Target")
                                            nilai_cummulative = False
                                        End If
                                        ' total_penjualan2 adds the month's sales for the
                                        ' cumulative test on the total row.
                                        total_penjualan2 = total_penjualan2 + (dr.GetDouble("total_penjualan"))

                                    Loop
                                    ' The month reader closes before conn runs anything else.
                                    dr.Close()
                                    cmd.Dispose()
                                    ' The total row shows the semester's sales and summed target,
                                    ' with the bonus text in cell 7.
                                    j = j + 1
                                    item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                    item.SubItems.Add(dr7.GetString("nama_tm"))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Total Bonus Of Semester I")
                                    item.SubItems.Add(format_currency(total_penjualan2))
                                    item.SubItems.Add(format_currency(target_bulan1))
                                    ' With value_cummulative "0" the bonus needs every month on
                                    ' target. Any other value pays when the semester's sales beat
                                    ' the summed target. Example: monthly targets of 10,000,000
                                    ' over six months and sales of 12, 9, 11, 10.5, 10.2 and 11
                                    ' million give 63,700,000 against 60,000,000. The cumulative
                                    ' rule pays; the per-month rule shows "Bonus : 0" because of
                                    ' the 9 million month.
                                    If drincent.GetString("value_cummulative") = "0" Then
                                        If nilai_cummulative = False Then
                                            item.SubItems.Add("Bonus : 0")
                                        Else
                                            item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                        End If
                                    Else
                                        ' The cumulative test is strict too: sales equal to the
                                        ' summed target pay nothing.
                                        If total_penjualan2 > target_bulan1 Then
                                            item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                        Else
                                            item.SubItems.Add("Bonus : 0")
                                            nilai_cummulative = False
                                        End If
                                    End If

                                    ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                                    ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)
                                Else
                                    ' A month without sales gets a "0" row marked "No Target",
                                    ' which clears the cumulative flag.
                                    j = j + 1
                                    item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                    item.SubItems.Add(dr7.GetString("nama_tm"))
                                    item.SubItems.Add("Semester I")
                                    item.SubItems.Add(bulan((bulan1), "angka"))
                                    item.SubItems.Add(x2)
                                    item.SubItems.Add("0")
                                    item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan")))
                                    item.SubItems.Add("No Target")
                                    nilai_cummulative = False
                                    'last
                                    j = j + 1
                                    ' The total row follows at once for a single-month semester.
                                    item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                    item.SubItems.Add(dr7.GetString("nama_tm"))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Total Bonus Of Semester I")
                                    item.SubItems.Add("0")
                                    item.SubItems.Add(format_currency(target_bulan1))
                                    ' nilai_cummulative has just been cleared, so the per-month
                                    ' rule gives "Bonus : 0" here.
                                    If drincent.GetString("value_cummulative") = "0" Then
                                        If nilai_cummulative = False Then
                                            item.SubItems.Add("Bonus : 0")
                                        Else
                                            item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                        End If
                                    Else
                                        If total_penjualan2 > target_bulan1 Then
                                            item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                        Else
                                            item.SubItems.Add("Bonus : 0")
                                            nilai_cummulative = False
                                        End If
                                    End If

                                    ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                                    ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)
                                End If
                            Else
                                ' The walk goes from bulan1 until it has processed the month equal
                                ' to bulan2, rolling from 12 to 1 and adding a year. Example: 11
                                ' to 4 runs 11, 12, then 1 to 4 of the next year, six months.
                                sesudah_interval = True
                                Do While sesudah_interval = True
                                    ' The stop flag is cleared before the last month's query, so
                                    ' that month still runs and the loop ends after it.
                                    If bulan1 = bulan2 Then
                                        sesudah_interval = False
                                    End If

                                    baris = "select tm_code, sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code "
                                    cmd = New MySqlCommand(baris, conn)
                                    cmd.Parameters.AddWithValue("@bulan", bulan1)
                                    cmd.Parameters.AddWithValue("@tahun", x2)
                                    cmd.Parameters.AddWithValue("@tm_code", dr7.GetString("kode_tm"))
                                    ' The same scalar check as in the single-month path decides
                                    ' between a real month row and a zero row.
                                    sesudah_databulan = If(cmd.ExecuteScalar Is Nothing, 0, 1)
                                    ' Every month in the walk adds its target, with or without
                                    ' sales.
                                    target_bulan1 = target_bulan1 + drincent.GetDouble("target_per_bulan")
                                    ' The same scalar rule as above: 1 when the month has sales.
                                    If sesudah_databulan > 0 Then
                                        dr = cmd.ExecuteReader
                                        Do While dr.Read
                                            j = j + 1
                                            item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                            item.SubItems.Add(dr7.GetString("nama_tm"))
                                            item.SubItems.Add("Semester I")
                                            item.SubItems.Add(bulan(bulan1, "angka"))
                                            item.SubItems.Add(x2)
                                            item.SubItems.Add(format_currency(dr.GetString("total_penjualan")))
                                            item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan")))
                                            ' This path compares with GetDouble; a month must be
                                            ' strictly above its target.
                                            If dr.GetDouble("total_penjualan") > drincent.GetDouble("target_per_bulan") Then
                                                item.SubItems.Add("Target")
                                            Else
                                                item.SubItems.Add("No Target")
                                                nilai_cummulative = False
                                            End If
                                            ' The month's sales go into the semester's sum.
                                            total_penjualan2 = total_penjualan2 + (dr.GetDouble("total_penjualan"))

                                        Loop
                                        dr.Close()
                                        cmd.Dispose()

                                        ' After month 12 the walk moves to month 1 of the next
                                        ' year. Example: 12 of one year is followed by 1 of the
                                        ' next.
                                        If bulan1 = 12 Then
                                            x2 = x2 + 1
                                            bulan1 = 1
                                        Else
                                            bulan1 = bulan1 + 1
                                        End If
                                    Else
                                        ' A month without sales gets a "0" row, clears
                                        ' nilai_cummulative and still moves the walk on.
                                        j = j + 1
                                        item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                        item.SubItems.Add(dr7.GetString("nama_tm"))
                                        item.SubItems.Add("Semester I")
                                        item.SubItems.Add(bulan(bulan1, "angka"))
                                        item.SubItems.Add(x2)
                                        item.SubItems.Add("0")
                                        item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan")))
                                        item.SubItems.Add("No Target")
                                        nilai_cummulative = False
                                        ' The month moves on here too, so a month without sales
                                        ' does not stall the walk.
                                        If bulan1 = 12 Then
                                            x2 = x2 + 1
                                            bulan1 = 1
                                        Else
                                            bulan1 = bulan1 + 1
                                        End If
                                    End If
                                Loop

                                'last
                                j = j + 1
                                ' After the walk, the semester's total row carries the summed
                                ' sales and target.
                                item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                item.SubItems.Add(dr7.GetString("nama_tm"))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Semester I")
                                item.SubItems.Add(format_currency(total_penjualan2))
                                item.SubItems.Add(format_currency(target_bulan1))

                                ' The same two bonus rules as in the single-month path decide the
                                ' bonus text.
                                If drincent.GetString("value_cummulative") = "0" Then
                                    If nilai_cummulative = False Then
                                        item.SubItems.Add("Bonus : 0")
                                    Else
                                        item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                    End If
                                Else
                                    If total_penjualan2 > target_bulan1 Then
                                        item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                        nilai_cummulative = False
                                    End If
                                End If

                                ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)
                            End If
                            'semester 2
                            x2 = drincent.GetInt16("year_awal_semester2")
                            ' Semester II reads its own bounds from the same scheme row.
                            x1 = drincent.GetInt16("year_akhir_semester2")
                            bulan1 = global1.bulan(drincent.GetString("bulan_awal_semester2"), "huruf")
                            bulan2 = global1.bulan(drincent.GetString("bulan_akhir_semester2"), "huruf")

                            'reset total dan targetpenjualan

                            total_penjualan2 = 0
                            ' The sums and flag are cleared so semester I's months do not count
                            ' toward semester II's bonus.
                            target_bulan1 = 0
                            nilai_cummulative = True

                            ' A single-month semester II takes one query; any other range is
                            ' walked.
                            If x2 = x1 And bulan1 = bulan2 Then

                                baris = "select tm_code, sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code "
                                cmd = New MySqlCommand(baris, conn)
                                cmd.Parameters.AddWithValue("@bulan", bulan1)
                                cmd.Parameters.AddWithValue("@tahun", x2)
                                cmd.Parameters.AddWithValue("@tm_code", dr7.GetString("kode_tm"))
                                sesudah_databulan = If(cmd.ExecuteScalar Is Nothing, 0, 1)
                                target_bulan1 = target_bulan1 + drincent.GetDouble("target_per_bulan")

                                If sesudah_databulan > 0 Then

                                    dr = cmd.ExecuteReader
                                    Do While dr.Read
                                        j = j + 1
                                        item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                        item.SubItems.Add(dr7.GetString("nama_tm"))
                                        item.SubItems.Add("Semester II")
                                        item.SubItems.Add(bulan(bulan1, "angka"))
                                        item.SubItems.Add(x2)
                                        item.SubItems.Add(format_currency(dr.GetString("total_penjualan")))
                                        item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan")))
                                        ' Strictly above target_per_bulan counts as "Target".
                                        If dr.GetDouble("total_penjualan") > drincent.GetString("target_per_bulan") Then
                                            item.SubItems.Add("Target")
                                        Else
                                            item.SubItems.Add("No Target")
                                            nilai_cummulative = False
                                        End If

                                        total_penjualan2 = total_penjualan2 + (dr.GetDouble("total_penjualan"))

                                    Loop
                                    dr.Close()
                                    cmd.Dispose()

                                    'last
                                    j = j + 1
                                    item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                    item.SubItems.Add(dr7.GetString("nama_tm"))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Total Bonus Of Semester II")
                                    item.SubItems.Add(format_currency(total_penjualan2))
                                    item.SubItems.Add(format_currency(target_bulan1))

                                    ' Per-month rule with value_cummulative "0", cumulative rule
                                    ' otherwise.
                                    If drincent.GetString("value_cummulative") = "0" Then
                                        If nilai_cummulative = False Then
                                            item.SubItems.Add("Bonus : 0")
                                        Else
                                            item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                        End If
                                    Else
                                        If total_penjualan2 > target_bulan1 Then
                                            item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                        Else
                                            item.SubItems.Add("Bonus : 0")
                                            nilai_cummulative = False
                                        End If
                                    End If

                                    ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                                    ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)
                                Else
                                    ' Without sales the month gets a "0" row marked "No Target".
                                    j = j + 1
                                    item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                    item.SubItems.Add(dr7.GetString("nama_tm"))
                                    item.SubItems.Add("Semester II")
                                    item.SubItems.Add(bulan(bulan1, "angka"))
                                    item.SubItems.Add(x2)
                                    item.SubItems.Add("0")
                                    item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan")))
                                    item.SubItems.Add("No Target")
                                    nilai_cummulative = False
                                    'last
                                    j = j + 1
                                    item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                    item.SubItems.Add(dr7.GetString("nama_tm"))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Total Bonus Of Semester II")
                                    item.SubItems.Add("0")
                                    item.SubItems.Add(format_currency(target_bulan1))
                                    ' nilai_cummulative has just been cleared, so the per-month
                                    ' rule gives "Bonus : 0".
                                    If drincent.GetString("value_cummulative") = "0" Then
                                        If nilai_cummulative = False Then
                                            item.SubItems.Add("Bonus : 0")
                                        Else
                                            item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                        End If
                                    Else
                                        If total_penjualan2 > target_bulan1 Then
                                            item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                        Else
                                            item.SubItems.Add("Bonus : 0")
                                            nilai_cummulative = False
                                        End If
                                    End If
                                    ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                                    ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)
                                End If

                            Else
                                ' Walk semester II month by month until bulan2 has been processed.
                                sesudah_interval = True
                                Do While sesudah_interval = True

                                    ' The last month still runs in the pass that clears the flag.
                                    If bulan1 = bulan2 Then
                                        sesudah_interval = False
                                    End If

                                    baris = "select tm_code, sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code "
                                    cmd = New MySqlCommand(baris, conn)
                                    cmd.Parameters.AddWithValue("@bulan", bulan1)
                                    cmd.Parameters.AddWithValue("@tahun", x2)
                                    cmd.Parameters.AddWithValue("@tm_code", dr7.GetString("kode_tm"))
                                    sesudah_databulan = If(cmd.ExecuteScalar Is Nothing, 0, 1)
                                    ' Each walked month adds its target, with or without sales.
                                    target_bulan1 = target_bulan1 + drincent.GetDouble("target_per_bulan")

                                    If sesudah_databulan > 0 Then
                                        dr = cmd.ExecuteReader
                                        Do While dr.Read
                                            j = j + 1
                                            item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                            item.SubItems.Add(dr7.GetString("nama_tm"))
                                            item.SubItems.Add("Semester II")
                                            item.SubItems.Add(bulan(bulan1, "angka"))
                                            item.SubItems.Add(x2)
                                            item.SubItems.Add(format_currency(dr.GetString("total_penjualan")))
                                            item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan")))
                                            ' A month must be strictly above its target to count
                                            ' as "Target".
                                            If dr.GetDouble("total_penjualan") > drincent.GetDouble("target_per_bulan") Then
                                                item.SubItems.Add("Target")
                                            Else
                                                item.SubItems.Add("No Target")
                                                nilai_cummulative = False
                                            End If

                                            total_penjualan2 = total_penjualan2 + (dr.GetDouble("total_penjualan"))
                                        Loop
                                        dr.Close()
                                        cmd.Dispose()

                                        ' Month 12 rolls over to month 1 of the next year.
                                        If bulan1 = 12 Then
                                            x2 = x2 + 1
                                            bulan1 = 1
                                        Else
                                            bulan1 = bulan1 + 1
                                        End If
                                    Else
                                        ' A month without sales gets a "0" row and the walk moves
                                        ' on.
                                        j = j + 1
                                        item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                        item.SubItems.Add(dr7.GetString("nama_tm"))
                                        item.SubItems.Add("Semester II")
                                        item.SubItems.Add(bulan(bulan1, "angka"))
                                        item.SubItems.Add(x2)
                                        item.SubItems.Add("0")
                                        item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan")))
                                        item.SubItems.Add("No Target")
                                        nilai_cummulative = False
                                        If bulan1 = 12 Then
                                            x2 = x2 + 1
                                            bulan1 = 1
                                        Else
                                            bulan1 = bulan1 + 1
                                        End If
                                    End If
                                Loop

                                ' The semester II total row after the walk.
                                j = j + 1
                                item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                item.SubItems.Add(dr7.GetString("nama_tm"))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Semester II")
                                item.SubItems.Add(format_currency(total_penjualan2))
                                item.SubItems.Add(format_currency(target_bulan1))
                                ' The same bonus rules decide semester II's bonus text.
                                If drincent.GetString("value_cummulative") = "0" Then
                                    If nilai_cummulative = False Then
                                        item.SubItems.Add("Bonus : 0")
                                    Else
                                        item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                    End If
                                Else
                                    If total_penjualan2 > target_bulan1 Then
                                        item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))

                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                        nilai_cummulative = False
                                    End If
                                End If

                                ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)
                            End If

                        Loop
                        ' After every scheme row of the manager, conn, the scheme reader and conn2
                        ' close; the state tests reopen the connections for the next manager.
                        conn.Close()
                        drincent.Close()
                        cmdincent.Dispose()
                        conn2.Close()
                        'di akhir --------------------------------------------

                    Loop
                    ' The manager list closes after the last manager, with conn3.
                    dr7.Close()
                    cmd7.Dispose()
                    conn3.Close()

                Else
                    ' The single-manager branch starts from zero sums; nilai_cummulative was set
                    ' True at the start of the section.
                    total_penjualan2 = 0
                    target_bulan1 = 0
                    'di mulai --------------------------------------------

                    If conn2.State <> ConnectionState.Open Then conn2.Open()

                    ' The same scheme rows are read for the code in ComboBox1.
                    incentive_menu = "select * from scheme_bonus_semester_tm where bonus_number = @bonus_number "
                    cmdincent = New MySqlCommand(incentive_menu, conn2)
                    cmdincent.Parameters.AddWithValue("@bonus_number", ComboBox9.Text)
                    drincent = cmdincent.ExecuteReader
                    Do While drincent.Read
                        'semester I
                        x2 = drincent.GetInt16("year_awal_semester1")
                        x1 = drincent.GetInt16("year_akhir_semester1")
                        ' Semester I's bounds, with months turned into numbers by global1.bulan.
                        bulan1 = global1.bulan(drincent.GetString("bulan_awal_semester1"), "huruf")
                        bulan2 = global1.bulan(drincent.GetString("bulan_akhir_semester1"), "huruf")

                        If conn.State <> ConnectionState.Open Then conn.Open()
                        ' A single month takes one query; any other range is walked.
                        If x2 = x1 And bulan1 = bulan2 Then

                            baris = "select tm_code, sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code "
                            cmd = New MySqlCommand(baris, conn)
                            cmd.Parameters.AddWithValue("@bulan", bulan1)
                            cmd.Parameters.AddWithValue("@tahun", x2)
                            cmd.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                            sesudah_databulan = If(cmd.ExecuteScalar Is Nothing, 0, 1)
                            ' The month's target is added whether or not the month had sales.
                            target_bulan1 = target_bulan1 + drincent.GetDouble("target_per_bulan")

                            If sesudah_databulan > 0 Then

                                dr = cmd.ExecuteReader
                                Do While dr.Read
                                    j = j + 1
                                    item = ListView1.Items.Add(dr.GetString("tm_code"))
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("Semester I")
                                    item.SubItems.Add(bulan((bulan1), "angka"))
                                    item.SubItems.Add(x2)
                                    item.SubItems.Add(format_currency(dr.GetString("total_penjualan")))
                                    item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan")))
                                    ' Strictly above target_per_bulan counts as "Target".
                                    If dr.GetDouble("total_penjualan") > drincent.GetString("target_per_bulan") Then
                                        item.SubItems.Add("Target")
                                    Else
                                        item.SubItems.Add("No Target")
                                        nilai_cummulative = False
                                    End If
                                    total_penjualan2 = total_penjualan2 + (dr.GetDouble("total_penjualan"))

                                Loop
                                dr.Close()
                                cmd.Dispose()
                                j = j + 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Semester I")
                                item.SubItems.Add(format_currency(total_penjualan2))
                                item.SubItems.Add(format_currency(target_bulan1))
                                ' Per-month rule with value_cummulative "0", cumulative rule
                                ' otherwise.
                                If drincent.GetString("value_cummulative") = "0" Then
                                    If nilai_cummulative = False Then
                                        item.SubItems.Add("Bonus : 0")
                                    Else
                                        item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                    End If
                                Else
                                    If total_penjualan2 > target_bulan1 Then
                                        item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                        nilai_cummulative = False
                                    End If
                                End If

                                ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)
                            Else
                                ' A month without sales gets a "0" row and clears the cumulative
                                ' flag.
                                j = j + 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("Semester I")
                                item.SubItems.Add(bulan((bulan1), "angka"))
                                item.SubItems.Add(x2)
                                item.SubItems.Add("0")
                                item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan")))
                                item.SubItems.Add("No Target")
                                nilai_cummulative = False
                                'last
                                j = j + 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Semester I")
                                item.SubItems.Add("0")
                                item.SubItems.Add(format_currency(target_bulan1))
                                If drincent.GetString("value_cummulative") = "0" Then
                                    If nilai_cummulative = False Then
                                        item.SubItems.Add("Bonus : 0")
                                    Else
                                        item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                    End If
                                Else
                                    If total_penjualan2 > target_bulan1 Then
                                        item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                        nilai_cummulative = False
                                    End If
                                End If

                                ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)
                            End If
                        Else
                            sesudah_interval = True
                            Do While sesudah_interval = True
                                If bulan1 = bulan2 Then
                                    sesudah_interval = False
                                End If

                                baris = "select tm_code, sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code "
                                cmd = New MySqlCommand(baris, conn)
                                cmd.Parameters.AddWithValue("@bulan", bulan1)
                                cmd.Parameters.AddWithValue("@tahun", x2)
                                cmd.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                                sesudah_databulan = If(cmd.ExecuteScalar Is Nothing, 0, 1)
                                ' Each walked month adds its target.
                                target_bulan1 = target_bulan1 + drincent.GetDouble("target_per_bulan")
                                If sesudah_databulan > 0 Then
                                    dr = cmd.ExecuteReader
                                    Do While dr.Read
                                        j = j + 1
                                        item = ListView1.Items.Add(ComboBox1.Text)
                                        item.SubItems.Add(Label2.Text)
                                        item.SubItems.Add("Semester I")
                                        item.SubItems.Add(bulan(bulan1, "angka"))
                                        item.SubItems.Add(x2)
                                        item.SubItems.Add(format_currency(dr.GetString("total_penjualan")))
                                        item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan")))
                                        ' The month must beat its target strictly.
                                        If dr.GetDouble("total_penjualan") > drincent.GetDouble("target_per_bulan") Then
                                            item.SubItems.Add("Target")
                                        Else
                                            item.SubItems.Add("No Target")
                                            nilai_cummulative = False
                                        End If
                                        total_penjualan2 = total_penjualan2 + (dr.GetDouble("total_penjualan"))

                                    Loop
                                    dr.Close()
                                    cmd.Dispose()

                                    ' Month 12 rolls over to month 1 of the next year.
                                    If bulan1 = 12 Then
                                        x2 = x2 + 1
                                        bulan1 = 1
                                    Else
                                        bulan1 = bulan1 + 1
                                    End If
                                Else
                                    ' A month without sales gets a "0" row and the walk moves on.
                                    j = j + 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("Semester I")
                                    item.SubItems.Add(bulan(bulan1, "angka"))
                                    item.SubItems.Add(x2)
                                    item.SubItems.Add("0")
                                    item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan")))
                                    item.SubItems.Add("No Target")
                                    nilai_cummulative = False
                                    If bulan1 = 12 Then
                                        x2 = x2 + 1
                                        bulan1 = 1
                                    Else
                                        bulan1 = bulan1 + 1
                                    End If
                                End If
                            Loop

                            'last
                            j = j + 1
                            item = ListView1.Items.Add(ComboBox1.Text)
                            item.SubItems.Add(Label2.Text)
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("Total Bonus Of Semester I")
                            item.SubItems.Add(format_currency(total_penjualan2))
                            item.SubItems.Add(format_currency(target_bulan1))
                            ' The same bonus rules decide the text in cell 7.
                            If drincent.GetString("value_cummulative") = "0" Then
                                If nilai_cummulative = False Then
                                    item.SubItems.Add("Bonus : 0")
                                Else
                                    item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                End If
                            Else
                                If total_penjualan2 > target_bulan1 Then
                                    item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                Else
                                    item.SubItems.Add("Bonus : 0")
                                    nilai_cummulative = False
                                End If
                            End If

                            ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                            ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)
                        End If
                        'semester 2
                        x2 = drincent.GetInt16("year_awal_semester2")
                        x1 = drincent.GetInt16("year_akhir_semester2")
                        ' Semester II's bounds for the chosen manager.
                        bulan1 = global1.bulan(drincent.GetString("bulan_awal_semester2"), "huruf")
                        bulan2 = global1.bulan(drincent.GetString("bulan_akhir_semester2"), "huruf")

                        'reset total dan targetpenjualan

                        total_penjualan2 = 0
                        ' The sums and flag are cleared so semester II is judged on its own
                        ' months.
                        target_bulan1 = 0
                        nilai_cummulative = True

                        ' A single month takes one query; any other range is walked.
                        If x2 = x1 And bulan1 = bulan2 Then

                            baris = "select tm_code, sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code "
                            cmd = New MySqlCommand(baris, conn)
                            cmd.Parameters.AddWithValue("@bulan", bulan1)
                            cmd.Parameters.AddWithValue("@tahun", x2)
                            cmd.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                            sesudah_databulan = If(cmd.ExecuteScalar Is Nothing, 0, 1)
                            target_bulan1 = target_bulan1 + drincent.GetDouble("target_per_bulan")

                            If sesudah_databulan > 0 Then

                                dr = cmd.ExecuteReader
                                Do While dr.Read
                                    j = j + 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("Semester II")
                                    item.SubItems.Add(bulan(bulan1, "angka"))
                                    item.SubItems.Add(x2)
                                    item.SubItems.Add(format_currency(dr.GetString("total_penjualan")))
                                    item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan")))
                                    ' Strictly above target_per_bulan counts as "Target".
                                    If dr.GetDouble("total_penjualan") > drincent.GetString("target_per_bulan") Then
                                        item.SubItems.Add("Target")
                                    Else
                                        item.SubItems.Add("No Target")
                                        nilai_cummulative = False
                                    End If

                                    total_penjualan2 = total_penjualan2 + (dr.GetDouble("total_penjualan"))

                                Loop
                                dr.Close()
                                cmd.Dispose()

                                'last
                                j = j + 1
                                ' The total row for a single-month semester II.
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Semester II")
                                item.SubItems.Add(format_currency(total_penjualan2))
                                item.SubItems.Add(format_currency(target_bulan1))
                                If drincent.GetString("value_cummulative") = "0" Then
                                    If nilai_cummulative = False Then
                                        item.SubItems.Add("Bonus : 0")
                                    Else
                                        item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                    End If
                                Else
                                    If total_penjualan2 > target_bulan1 Then
                                        item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                        nilai_cummulative = False
                                    End If
                                End If

                                ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)
                            Else
                                ' A month without sales gets a "0" row marked "No Target".
                                j = j + 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("Semester II")
                                item.SubItems.Add(bulan(bulan1, "angka"))
                                item.SubItems.Add(x2)
                                item.SubItems.Add("0")
                                item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan")))
                                item.SubItems.Add("No Target")
                                nilai_cummulative = False
                                'last
                                j = j + 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Semester II")
                                item.SubItems.Add("0")
                                item.SubItems.Add(format_currency(target_bulan1))
                                If drincent.GetString("value_cummulative") = "0" Then
                                    If nilai_cummulative = False Then
                                        item.SubItems.Add("Bonus : 0")
                                    Else
                                        item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                    End If
                                Else
                                    If total_penjualan2 > target_bulan1 Then
                                        item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                        nilai_cummulative = False
                                    End If
                                End If

                                ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)
                            End If

                        Else
                            ' Walk semester II until bulan2 has been processed.
                            sesudah_interval = True
                            Do While sesudah_interval = True

                                If bulan1 = bulan2 Then
                                    sesudah_interval = False
                                End If

                                baris = "select tm_code, sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code "
                                cmd = New MySqlCommand(baris, conn)
                                cmd.Parameters.AddWithValue("@bulan", bulan1)
                                cmd.Parameters.AddWithValue("@tahun", x2)
                                cmd.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                                sesudah_databulan = If(cmd.ExecuteScalar Is Nothing, 0, 1)
                                ' Each walked month adds its target.
                                target_bulan1 = target_bulan1 + drincent.GetDouble("target_per_bulan")

                                If sesudah_databulan > 0 Then
                                    dr = cmd.ExecuteReader
                                    Do While dr.Read
                                        j = j + 1
                                        item = ListView1.Items.Add(ComboBox1.Text)
                                        item.SubItems.Add(Label2.Text)
                                        item.SubItems.Add("Semester II")
                                        item.SubItems.Add(bulan(bulan1, "angka"))
                                        item.SubItems.Add(x2)
                                        item.SubItems.Add(format_currency(dr.GetString("total_penjualan")))
                                        item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan")))
                                        If dr.GetDouble("total_penjualan") > drincent.GetDouble("target_per_bulan") Then
                                            item.SubItems.Add("Target")
                                        Else
                                            item.SubItems.Add("No Target")
                                            nilai_cummulative = False
                                        End If

                                        total_penjualan2 = total_penjualan2 + (dr.GetDouble("total_penjualan"))
                                    Loop
                                    dr.Close()
                                    cmd.Dispose()

                                    ' Month 12 rolls over to month 1 of the next year.
                                    If bulan1 = 12 Then
                                        x2 = x2 + 1
                                        bulan1 = 1
                                    Else
                                        bulan1 = bulan1 + 1
                                    End If
                                Else
                                    ' A month without sales gets a "0" row and the walk moves on.
                                    j = j + 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("Semester II")
                                    item.SubItems.Add(bulan(bulan1, "angka"))
                                    item.SubItems.Add(x2)
                                    item.SubItems.Add("0")
                                    item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan")))
                                    item.SubItems.Add("No Target")
                                    nilai_cummulative = False
                                    If bulan1 = 12 Then
                                        x2 = x2 + 1
                                        bulan1 = 1
                                    Else
                                        bulan1 = bulan1 + 1
                                    End If
                                End If
                            Loop

                            ' The semester II total row after the walk.
                            j = j + 1
                            item = ListView1.Items.Add(ComboBox1.Text)
                            item.SubItems.Add(Label2.Text)
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("Total Bonus Of Semester II")
                            item.SubItems.Add(format_currency(total_penjualan2))
                            item.SubItems.Add(format_currency(target_bulan1))
                            If drincent.GetString("value_cummulative") = "0" Then
                                If nilai_cummulative = False Then
                                    item.SubItems.Add("Bonus : 0")
                                Else
                                    item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))
                                End If
                            Else
                                If total_penjualan2 > target_bulan1 Then
                                    item.SubItems.Add("Bonus: " & format_currency(drincent.GetString("bonus")))

                                Else
                                    item.SubItems.Add("Bonus : 0")
                                    nilai_cummulative = False
                                End If
                            End If

                            ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                            ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)
                        End If

                    Loop
                    ' After the scheme rows, conn, the scheme reader and conn2 close.
                    conn.Close()
                    drincent.Close()
                    cmdincent.Dispose()
                    conn2.Close()
                    'di akhir --------------------------------------------
                End If
                ' The spacer rows here carry seven cells like the title row; the final padding
                ' widens them.
                j = j + 1
                item = ListView1.Items.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                j = j + 1
                item = ListView1.Items.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                j = j + 1
            End If
        End If
        '--------------------------------------------------------'
        If CheckBox6.Checked = True Then
            If ComboBox1.Text <> "" Then
                ' The year section's sums and flags are cleared before any manager.
                total_year = 0
                nilai_cummulative2 = True
                L3 = True
                sesudah_interval2 = True
                target_interval1 = 0
                achievement_interval1 = 0
                cummulative_first1 = 0
                cummulative_second1 = 0
                ' The title row and the nine-cell header open the yearly bonus.
                item = ListView1.Items.Add("Bonus Of Year :")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' Month rows use cell 5 for sales, 6 for the target, 7 for the percentage and 8
                ' for the status; the summary rows put their bonus text in cell 8, which the
                ' read-backs below depend on.
                item = ListView1.Items.Add("TM Code")
                item.SubItems.Add("TM Name")
                item.SubItems.Add("Interval")
                item.SubItems.Add("Month")
                item.SubItems.Add("Year")
                item.SubItems.Add("Achievement")
                item.SubItems.Add("Target")
                item.SubItems.Add("Persen(%)")
                item.SubItems.Add("Status")
                j = j + 1
                ListView1.Items(j).BackColor = Color.BlueViolet
                ListView1.Items(j).ForeColor = Color.White
                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' In the "all" branch each manager is run through every scheme row of ComboBox10's
                ' scheme.
                If ComboBox1.Text = "all" Then
                    If conn3.State <> ConnectionState.Open Then conn3.Open()
                    baris_tm = "select * from sales_tm order by kode_tm"
                    cmd7 = New MySqlCommand(baris_tm, conn3)
                    dr7 = cmd7.ExecuteReader
                    Do While dr7.Read
                        ' The year sums are cleared per manager.
                        achievement_interval1 = 0
                        target_interval1 = 0
                        If conn2.State <> ConnectionState.Open Then conn2.Open()
                        ' sebelum_j marks the last row before the month rows of this manager's
                        ' scheme row (it is taken again for each scheme row). After both
                        ' intervals, sesudah_j marks the last month row, so rows sebelum_j + 1 to
                        ' sesudah_j are that scheme row's months. sebelum_j must be taken before any
                        ' month row is added.
                        sebelum_j = j 'last 1
                        ' Each scheme row defines two intervals with their own month bounds and
                        ' per-month targets, plus the 6-month and 12-month bonus amounts and
                        ' rules.
                        incentive_menu = "select * from scheme_bonus_year_tm where bonus_number = @bonus_number "
                        cmdincent = New MySqlCommand(incentive_menu, conn2)
                        cmdincent.Parameters.AddWithValue("@bonus_number", ComboBox10.Text)
                        drincent = cmdincent.ExecuteReader
                        Do While drincent.Read

                            ' The sums span both intervals of one scheme row, so they are cleared
                            ' at the start of each row.
                            achievement_interval1 = 0
                            target_interval1 = 0
                            sebelum_j = j
                            ' Interval I's bounds; global1.bulan turns the stored months into
                            ' numbers.
                            y2 = drincent.GetInt16("year_awal_interval1")
                            y1 = drincent.GetInt16("year_akhir_interval1")
                            bulan3 = global1.bulan(drincent.GetString("bulan_awal_interval1"), "huruf")
                            bulan4 = global1.bulan(drincent.GetString("bulan_akhir_interval1"), "huruf")

                            If conn.State <> ConnectionState.Open Then conn.Open()
                            ' A single-month interval takes one query; any other range is walked.
                            If y2 = y1 And bulan3 = bulan4 Then

                                baris = "select tm_code, sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code "
                                cmd = New MySqlCommand(baris, conn)
                                cmd.Parameters.AddWithValue("@bulan", bulan3)
                                cmd.Parameters.AddWithValue("@tahun", y2)
                                cmd.Parameters.AddWithValue("@tm_code", dr7.GetString("kode_tm"))
                                ' tm_code comes back when the month has sales, Nothing when it
                                ' has none: 1 or 0.
                                sesudah_databulan2 = If(cmd.ExecuteScalar Is Nothing, 0, 1)
                                ' The month's target is added whether or not the month had sales.
                                target_interval1 = target_interval1 + drincent.GetDouble("target_per_bulan_interval1")
                                If sesudah_databulan2 > 0 Then
                                    dr = cmd.ExecuteReader

                                    Do While dr.Read
                                        j = j + 1
                                        item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                        item.SubItems.Add(dr7.GetString("nama_tm"))
                                        item.SubItems.Add("Interval I")
                                        item.SubItems.Add(bulan((bulan3), "angka"))
                                        item.SubItems.Add(y2)
                                        item.SubItems.Add(format_currency(dr.GetString("total_penjualan")))
                                        item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan_interval1")))
                                        ' The percentage is sales over target times 100, to two
                                        ' decimals. Example: 11,000,000 against 10,000,000 shows
                                        ' 110.00.
                                        item.SubItems.Add(FormatNumber(dr.GetDouble("total_penjualan") / drincent.GetDouble("target_per_bulan_interval1") * 100, 2))
                                        ' The month must be strictly above its target to count as
                                        ' "Target".
                                        If dr.GetDouble("total_penjualan") > drincent.GetDouble("target_per_bulan_interval1") Then
                                            item.SubItems.Add("Target")
                                        Else
                                            item.SubItems.Add("No Target")
                                            nilai_cummulative2 = False
                                        End If
                                        ' achievement_interval1 adds the month's sales for the
                                        ' 12-month row.
                                        achievement_interval1 = achievement_interval1 + (dr.GetDouble("total_penjualan"))

                                    Loop
                                    dr.Close()
                                    cmd.Dispose()

                                Else
                                    ' A month without sales shows "0" for sales and percentage and
                                    ' is marked "No Target".
                                    j = j + 1
                                    item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                    item.SubItems.Add(dr7.GetString("nama_tm"))
                                    item.SubItems.Add("Interval I")
                                    item.SubItems.Add(bulan((bulan3), "angka"))
                                    item.SubItems.Add(y2)
                                    item.SubItems.Add("0")
                                    item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan_interval1")))
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("No Target")
                                    nilai_cummulative2 = False
                                    If bulan3 = 12 Then
                                        y2 = y2 + 1
                                        bulan3 = 1
                                    Else
                                        bulan3 = bulan3 + 1
                                    End If
                                End If
                            Else
                                sesudah_interval2 = True
                                Do While sesudah_interval2 = True
                                    ' The last month still runs in the pass that clears the flag.
                                    If bulan3 = bulan4 Then
                                        sesudah_interval2 = False
                                    End If

                                    baris = "select tm_code, sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code "
                                    cmd = New MySqlCommand(baris, conn)
                                    cmd.Parameters.AddWithValue("@bulan", bulan3)
                                    cmd.Parameters.AddWithValue("@tahun", y2)
                                    cmd.Parameters.AddWithValue("@tm_code", dr7.GetString("kode_tm"))
                                    ' The scalar check decides between a real month row and a zero
                                    ' row.
                                    sesudah_databulan2 = If(cmd.ExecuteScalar Is Nothing, 0, 1)
                                    ' Each walked month adds its target.
                                    target_interval1 = target_interval1 + drincent.GetDouble("target_per_bulan_interval1")

                                    If sesudah_databulan2 > 0 Then
                                        dr = cmd.ExecuteReader
                                        Do While dr.Read
                                            j = j + 1
                                            item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                            item.SubItems.Add(dr7.GetString("nama_tm"))
                                            item.SubItems.Add("Interval I")
                                            item.SubItems.Add(bulan(bulan3, "angka"))
                                            item.SubItems.Add(y2)
                                            item.SubItems.Add(format_currency(dr.GetString("total_penjualan")))
                                            item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan_interval1")))
                                            ' The percentage cell for a walked month, to two
                                            ' decimals.
                                            item.SubItems.Add(FormatNumber(dr.GetDouble("total_penjualan") / drincent.GetDouble("target_per_bulan_interval1") * 100, 2))
                                            If dr.GetDouble("total_penjualan") > drincent.GetDouble("target_per_bulan_interval1") Then
                                                item.SubItems.Add("Target")
                                            Else
                                                item.SubItems.Add("No Target")
                                                nilai_cummulative2 = False
                                            End If
                                            achievement_interval1 = achievement_interval1 + (dr.GetDouble("total_penjualan"))
                                        Loop
                                        dr.Close()
                                        cmd.Dispose()
                                        ' Month 12 rolls over to month 1 of the next year.
                                        If bulan3 = 12 Then
                                            y2 = y2 + 1
                                            bulan3 = 1
                                        Else
                                            bulan3 = bulan3 + 1
                                        End If
                                    Else
                                        ' A month without sales gets a zero row and the walk moves
                                        ' on.
                                        j = j + 1
                                        item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                        item.SubItems.Add(dr7.GetString("nama_tm"))
                                        item.SubItems.Add("Interval I")
                                        item.SubItems.Add(bulan(bulan3, "angka"))
                                        item.SubItems.Add(y2)
                                        item.SubItems.Add("0")
                                        item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan_interval1")))
                                        item.SubItems.Add("0")
                                        item.SubItems.Add("No Target")
                                        nilai_cummulative2 = False
                                        If bulan3 = 12 Then
                                            y2 = y2 + 1
                                            bulan3 = 1
                                        Else
                                            bulan3 = bulan3 + 1
                                        End If
                                    End If
                                Loop
                            End If

                            ' Interval II's bounds come from the same scheme row.
                            y2 = drincent.GetInt16("year_awal_interval2")
                            y1 = drincent.GetInt16("year_akhir_interval2")
                            bulan3 = global1.bulan(drincent.GetString("bulan_awal_interval2"), "huruf")
                            bulan4 = global1.bulan(drincent.GetString("bulan_akhir_interval2"), "huruf")

                            ' A single-month interval II takes one query; any other range is
                            ' walked.
                            If y2 = y1 And bulan3 = bulan4 Then

                                baris = "select tm_code, sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code "
                                cmd = New MySqlCommand(baris, conn)
                                cmd.Parameters.AddWithValue("@bulan", bulan3)
                                cmd.Parameters.AddWithValue("@tahun", y2)
                                cmd.Parameters.AddWithValue("@tm_code", dr7.GetString("kode_tm"))
                                sesudah_databulan2 = If(cmd.ExecuteScalar Is Nothing, 0, 1)
                                ' Interval II's per-month target is added to the same sum as
                                ' interval I's. Example: six months at 10,000,000 and six at
                                ' 12,000,000 give 132,000,000.
                                target_interval1 = target_interval1 + drincent.GetDouble("target_per_bulan_interval2")
                                If sesudah_databulan2 > 0 Then
                                    dr = cmd.ExecuteReader

                                    Do While dr.Read
                                        j = j + 1
                                        item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                        item.SubItems.Add(dr7.GetString("nama_tm"))
                                        item.SubItems.Add("Interval II")
                                        item.SubItems.Add(bulan((bulan3), "angka"))
                                        item.SubItems.Add(y2)
                                        item.SubItems.Add(format_currency(dr.GetString("total_penjualan")))
                                        item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan_interval2")))
                                        ' The percentage cell uses interval II's per-month target.
                                        item.SubItems.Add(FormatNumber(dr.GetDouble("total_penjualan") / drincent.GetDouble("target_per_bulan_interval2") * 100, 2))
                                        If dr.GetDouble("total_penjualan") > drincent.GetDouble("target_per_bulan_interval2") Then
                                            item.SubItems.Add("Target")
                                        Else
                                            item.SubItems.Add("No Target")
                                            nilai_cummulative2 = False
                                        End If
                                        ' Interval II's sales go into the same achievement sum.
                                        achievement_interval1 = achievement_interval1 + (dr.GetDouble("total_penjualan"))

                                    Loop
                                    dr.Close()
                                    cmd.Dispose()

                                Else
                                    ' A month without sales in interval II gets a zero row.
                                    j = j + 1
                                    item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                    item.SubItems.Add(dr7.GetString("nama_tm"))
                                    item.SubItems.Add("Interval II")
                                    item.SubItems.Add(bulan((bulan3), "angka"))
                                    item.SubItems.Add(y2)
                                    item.SubItems.Add("0")
                                    item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan_interval2")))
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("No Target")
                                    nilai_cummulative2 = False
                                End If
                            Else
                                ' Walk interval II until bulan4 has been processed.
                                sesudah_interval2 = True
                                Do While sesudah_interval2 = True
                                    If bulan3 = bulan4 Then
                                        sesudah_interval2 = False
                                    End If

                                    baris = "select tm_code, sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code "
                                    cmd = New MySqlCommand(baris, conn)
                                    cmd.Parameters.AddWithValue("@bulan", bulan3)
                                    cmd.Parameters.AddWithValue("@tahun", y2)
                                    cmd.Parameters.AddWithValue("@tm_code", dr7.GetString("kode_tm"))
                                    sesudah_databulan2 = If(cmd.ExecuteScalar Is Nothing, 0, 1)
                                    ' Each walked month adds interval II's target.
                                    target_interval1 = target_interval1 + drincent.GetDouble("target_per_bulan_interval2")
                                    If sesudah_databulan2 > 0 Then
                                        dr = cmd.ExecuteReader
                                        Do While dr.Read
                                            j = j + 1
                                            item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                            item.SubItems.Add(dr7.GetString("nama_tm"))
                                            item.SubItems.Add("Interval II")
                                            item.SubItems.Add(bulan(bulan3, "angka"))
                                            item.SubItems.Add(y2)
                                            item.SubItems.Add(format_currency(dr.GetString("total_penjualan")))
                                            item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan_interval2")))
                                            item.SubItems.Add(FormatNumber(dr.GetDouble("total_penjualan") / drincent.GetDouble("target_per_bulan_interval2") * 100, 2))
                                            If dr.GetDouble("total_penjualan") > drincent.GetDouble("target_per_bulan_interval2") Then
                                                item.SubItems.Add("Target")
                                            Else
                                                item.SubItems.Add("No Target")
                                                nilai_cummulative2 = False
                                            End If
                                            achievement_interval1 = achievement_interval1 + (dr.GetDouble("total_penjualan"))
                                        Loop
                                        dr.Close()
                                        cmd.Dispose()
                                        ' Month 12 rolls over to month 1 of the next year.
                                        If bulan3 = 12 Then
                                            y2 = y2 + 1
                                            bulan3 = 1
                                        Else
                                            bulan3 = bulan3 + 1
                                        End If
                                    Else
                                        ' A month without sales gets a zero row and the walk moves
                                        ' on.
                                        j = j + 1
                                        item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                        item.SubItems.Add(dr7.GetString("nama_tm"))
                                        item.SubItems.Add("Interval II")
                                        item.SubItems.Add(bulan(bulan3, "angka"))
                                        item.SubItems.Add(y2)
                                        item.SubItems.Add("0")
                                        item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan_interval2")))
                                        item.SubItems.Add("0")
                                        item.SubItems.Add("No Target")
                                        nilai_cummulative2 = False
                                        If bulan3 = 12 Then
                                            y2 = y2 + 1
                                            bulan3 = 1
                                        Else
                                            bulan3 = bulan3 + 1
                                        End If
                                    End If
                                Loop
                            End If

                            'last 2
                            sesudah_j = j 'last 2
                            ' sesudah_j equals sebelum_j only when no month rows were added. Both
                            ' summary rows then show 0.
                            If sebelum_j = sesudah_j Then
                                '6bulan
                                j = j + 1
                                ' With no month rows, the 6-month row shows "0" in cell 8.
                                item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                item.SubItems.Add(dr7.GetString("nama_tm"))
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Year [6 bulan]")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("0")
                                item.SubItems.Add("")

                                ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                                'last value 2
                                j = j + 1
                                ' The 12-month row here starts with a blank code and also shows
                                ' "0" in cell 8.
                                item = ListView1.Items.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Year [12 bulan]")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("0")
                                item.SubItems.Add("")

                                ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)
                            Else
                                '6bulan
                                j = j + 1
                                ' The 6-month row leaves cells 4 to 7 blank, so the bonus text
                                ' added below lands in cell 8.
                                item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                item.SubItems.Add(dr7.GetString("nama_tm"))
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Year [6 Month]")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")

                                ' When masa_6bulan_value_cummulative is "0", a window with a month
                                ' marked "No Target" is dropped, and no window left pays "Bonus :
                                ' 0". Any other value uses the sliding windows in the Else branch.
                                If drincent.GetString("masa_6bulan_value_cummulative") = "0" Then
                                    ' The best-window sums are cleared for this scheme row.
                                    L3 = True
                                    interval1 = 0
                                    first1 = 0
                                    interval2 = 0
                                    second1 = 0

                                    ' The window bounds are the same as those of the sliding
                                    ' windows in the other branch, with a "No Target" check added.
                                    For j2 = (sebelum_j + 1) To CInt(sesudah_j - Int((sesudah_j - (sebelum_j + 1)) / 2))
                                        If j2 - sesudah_j = Int(sebelum_j / 2) Then
                                            Exit For
                                        Else
                                            ' L3 is set True again for each window and cleared by
                                            ' the first "No Target" month in it.
                                            L3 = True

                                            ' The inner loop covers one window of month rows.
                                            For j3 = (j2) To CInt(j2 + Int((sesudah_j - (sebelum_j + 1)) / 2))

                                                ' The first month in the window marked "No Target"
                                                ' drops the whole window.
                                                If ListView1.Items(j3).SubItems(8).Text = "No Target" Then
                                                    L3 = False
                                                    Exit For
                                                End If
                                                ' Sales and target are read back from the displayed
                                                ' cells by removing dots and taking the integer
                                                ' part, so the cells must use dots only as thousands
                                                ' separators. Example: "11.500.000" gives
                                                ' 11,500,000.
                                                first1 = first1 + Int(Replace(ListView1.Items(j3).SubItems(5).Text, ".", ""))
                                                second1 = second1 + Int(Replace(ListView1.Items(j3).SubItems(6).Text, ".", ""))
                                            Next

                                            ' A dropped window's partial sums are cleared so they
                                            ' do not leak into the next window.
                                            If L3 = False Then
                                                first1 = 0
                                                second1 = 0
                                            Else
                                                ' While the best window kept has a zero target, a
                                                ' window replaces it when its sales are higher;
                                                ' after that, a window replaces it only when its
                                                ' sales-to-target ratio is strictly higher. Example:
                                                ' 66,000,000/60,000,000 is kept first, then
                                                ' 70,000,000/60,000,000 replaces it because 1.1667
                                                ' beats 1.1.
                                                If interval2 = 0 Then
                                                    If first1 > interval1 Then
                                                        interval1 = first1
                                                        interval2 = second1
                                                    End If
                                                Else
                                                    If (first1 / second1) > (interval1 / interval2) Then
                                                        interval1 = first1
                                                        interval2 = second1
                                                    End If

                                                End If
                                                ' The sums are cleared before the next window.
                                                first1 = 0
                                                second1 = 0

                                            End If
                                        End If
                                    Next

                                    ' The band is chosen only when some window had every month
                                    ' on target.
                                    If interval1 <> 0 Then
                                        If interval2 = 0 Then
                                            If interval1 * 100 >= 100 And interval1 * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_100_bonus")))
                                            ElseIf (interval1 * 100) * 100 >= 150 And interval1 * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_150_bonus")))
                                            ElseIf interval1 >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_200_bonus")))
                                            End If
                                        Else
                                            ' The best window's ratio times 100 picks the band:
                                            ' 100 up to 150, 150 up to 200, or 200 and over.
                                            ' Example: 70,000,000/60,000,000 gives 116.67, which
                                            ' pays masa_6bulan_100_bonus.
                                            If interval1 / interval2 * 100 >= 100 And interval1 / interval2 * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_100_bonus")))
                                            ElseIf interval1 / interval2 * 100 >= 150 And interval1 / interval2 * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_150_bonus")))
                                            ElseIf interval1 / interval2 * 100 >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_200_bonus")))
                                            End If
                                        End If
                                    Else
                                        ' No window had every month on target, so the 6-month
                                        ' bonus is 0.
                                        item.SubItems.Add("Bonus : 0")
                                    End If

                                Else
                                    ' The best-window sums are cleared before the sliding windows.
                                    interval1 = 0
                                    first1 = 0
                                    interval2 = 0
                                    second1 = 0

                                    ' These are sliding windows over this manager's month rows.
                                    ' With n = sesudah_j - sebelum_j rows, each window spans Int((n -
                                    ' 1) / 2) + 1 rows, and the start moves one row at a time; the
                                    ' last window ends at sesudah_j, also for an odd n.
                                    ' Example: 12 month rows at indices 11 to 22 (sebelum_j 10) give
                                    ' Int(11 / 2) + 1 = 6 rows per window. The windows start at 11
                                    ' through 17, seven in all, and the last covers 17 to 22.
                                    For j2 = (sebelum_j + 1) To CInt(sesudah_j - Int((sesudah_j - (sebelum_j + 1)) / 2))
                                        'buat nilai cummulative persen_tertinggi
                                        For j3 = j2 To CInt(j2 + Int((sesudah_j - (sebelum_j + 1)) / 2))
                                            ' The window's sales and target are read back from
                                            ' cells 5 and 6 with dots removed.
                                            first1 = first1 + Int(Replace(ListView1.Items(j3).SubItems(5).Text, ".", ""))
                                            second1 = second1 + Int(Replace(ListView1.Items(j3).SubItems(6).Text, ".", ""))
                                        Next

                                        ' The best window is chosen as in the strict branch:
                                        ' highest sales while the kept target is zero, then
                                        ' strictly highest ratio.
                                        If interval2 = 0 Then
                                            If first1 > interval1 Then
                                                interval1 = first1
                                                interval2 = second1
                                            End If
                                        Else
                                            If (first1 / second1) > (interval1 / interval2) Then
                                                interval1 = first1
                                                interval2 = second1
                                            End If

                                        End If
                                        ' The sums are cleared before the next window starts.
                                        first1 = 0
                                        second1 = 0
                                    Next

                                    ' The bonus is paid only when the best window's sales exceed
                                    ' its target.
                                    If interval1 > interval2 Then
                                        If interval2 = 0 Then

                                            If interval1 * 100 >= 100 And interval1 * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_100_bonus")))
                                            ElseIf (interval1 * 100) * 100 >= 150 And interval1 * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_150_bonus")))
                                            ElseIf interval1 >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_200_bonus")))
                                            End If
                                        Else
                                            ' The best window's ratio picks the band. Example:
                                            ' 95,000,000 over 60,000,000 gives 158.33, which pays
                                            ' masa_6bulan_150_bonus.
                                            If interval1 / interval2 * 100 >= 100 And interval1 / interval2 * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_100_bonus")))
                                            ElseIf interval1 / interval2 * 100 >= 150 And interval1 / interval2 * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_150_bonus")))
                                            ElseIf interval1 / interval2 * 100 >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_200_bonus")))
                                            End If
                                        End If
                                    Else
                                        ' A best window at or below its target pays "Bonus : 0".
                                        item.SubItems.Add("Bonus : 0")
                                    End If

                                End If

                                ' The amount after " : " in cell 8 is read back with dots removed.
                                ' Example: "Bonus : 1.500.000" gives 1,500,000, and "Bonus : 0"
                                ' gives 0. Cell 8 must hold text with " : " for the split.
                                cummulative_first1 = CDbl(Replace(Split(ListView1.Items(j).SubItems(8).Text, " : ")(1), ".", ""))
                                ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                                ' The 12-month row covers every month row of this scheme row, both
                                ' intervals together.
                                j = j + 1
                                item = ListView1.Items.Add(dr7.GetString("kode_tm"))
                                item.SubItems.Add(dr7.GetString("nama_tm"))
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Year [12 Month]")
                                item.SubItems.Add("")
                                ' Cells 5 to 7 show the summed sales, the summed target and their
                                ' percentage to two decimals.
                                item.SubItems.Add(format_currency(achievement_interval1))
                                item.SubItems.Add(format_currency(target_interval1))
                                item.SubItems.Add(FormatNumber(achievement_interval1 / target_interval1 * 100, 2))

                                ' With masa_12bulan_value_cummulative "0", the 12-month bonus
                                ' needs every month on target; any other value uses the cumulative
                                ' test.
                                If drincent.GetString("masa_12bulan_value_cummulative") = "0" Then

                                    ' cummulative
                                    L3 = True
                                    ' Every month row from sebelum_j + 1 to sesudah_j is checked
                                    ' for "No Target".
                                    For j2 = (sebelum_j + 1) To sesudah_j
                                        If ListView1.Items(j2).SubItems(8).Text = "No Target" Then
                                            L3 = False
                                            Exit For
                                        End If

                                    Next
                                    If L3 = True Then
                                        If target_interval1 = 0 Then
                                            If achievement_interval1 * 100 >= 100 And achievement_interval1 * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_12bulan_100_bonus")))
                                            ElseIf achievement_interval1 * 100 >= 150 And achievement_interval1 * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_12bulan_150_bonus")))
                                            ElseIf achievement_interval1 * 100 >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_12bulan_200_bonus")))
                                            End If
                                        Else
                                            ' The year's ratio times 100 picks the band. Example:
                                            ' 145,000,000 against 132,000,000 gives 109.85, which
                                            ' pays masa_12bulan_100_bonus.
                                            If achievement_interval1 / target_interval1 * 100 >= 100 And achievement_interval1 / target_interval1 * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_12bulan_100_bonus")))
                                            ElseIf achievement_interval1 / target_interval1 * 100 >= 150 And achievement_interval1 / target_interval1 * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_12bulan_150_bonus")))
                                            ElseIf achievement_interval1 / target_interval1 * 100 >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_12bulan_200_bonus")))
                                            End If
                                        End If
                                    Else
                                        ' One month below target makes the strict 12-month bonus
                                        ' 0.
                                        item.SubItems.Add("Bonus : 0")
                                    End If

                                Else
                                    ' The cumulative rule pays only when the year's sales exceed
                                    ' the summed target.
                                    If achievement_interval1 > target_interval1 Then

                                        If target_interval1 = 0 Then
                                            If achievement_interval1 * 100 >= 100 And achievement_interval1 * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_100_bonus")))
                                            ElseIf (achievement_interval1 * 100) * 100 >= 150 And achievement_interval1 * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_150_bonus")))
                                            ElseIf achievement_interval1 >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_200_bonus")))
                                            End If
                                        Else
                                            ' The year's ratio picks the 12-month band.
                                            If achievement_interval1 / target_interval1 * 100 >= 100 And achievement_interval1 / target_interval1 * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_12bulan_100_bonus")))
                                            ElseIf achievement_interval1 / target_interval1 * 100 >= 150 And achievement_interval1 / target_interval1 * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_12bulan_150_bonus")))
                                            ElseIf achievement_interval1 / target_interval1 * 100 >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_12bulan_200_bonus")))
                                            End If
                                        End If
                                    Else
                                        ' Sales at or below the summed target pay "Bonus : 0".
                                        item.SubItems.Add("Bonus : 0")
                                    End If

                                End If

                                ' The 12-month amount is read back from cell 8 like the 6-month
                                ' amount.
                                cummulative_second1 = CDbl(Replace(Split(ListView1.Items(j).SubItems(8).Text, " : ")(1), ".", ""))
                                ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)
                            End If

                            ' end 2
                        Loop
                        ' After every scheme row of the manager, conn, the scheme reader and conn2
                        ' close.
                        conn.Close()
                        drincent.Close()
                        cmdincent.Dispose()
                        conn2.Close()

                        ' The larger of the last 6-month and 12-month amounts goes to ListView2
                        ' column 8. An empty ListView2 gets a new row and counta becomes 6. With
                        ' counta 6 this section adds rows; any other counta updates the rows that
                        ' match by code.
                        If ListView2.Items.Count <> 0 Then
                            If counta = 6 Then
                                ' A new row leaves columns 2 to 7 blank and puts the yearly bonus
                                ' in column 8.
                                item2 = ListView2.Items.Add(dr7.GetString("kode_tm"))
                                item2.SubItems.Add(dr7.GetString("nama_tm"))
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                ' Only the larger amount is kept. Example: 1,500,000 for 6 months
                                ' and 2,000,000 for 12 months store 2,000,000.
                                If cummulative_first1 > cummulative_second1 Then
                                    item2.SubItems.Add(format_currency(cummulative_first1))
                                Else
                                    item2.SubItems.Add(format_currency(cummulative_second1))
                                End If
                                item2.SubItems.Add("")
                            Else
                                ' Every ListView2 row with this manager's code gets the yearly
                                ' amount in column 8.
                                For j2 = 0 To ListView2.Items.Count - 1
                                    If ListView2.Items(j2).Text = dr7.GetString("kode_tm") Then
                                        If cummulative_first1 > cummulative_second1 Then
                                            ListView2.Items(j2).SubItems(8).Text = format_currency(cummulative_first1)
                                        Else
                                            ListView2.Items(j2).SubItems(8).Text = format_currency(cummulative_second1)
                                        End If
                                    End If
                                Next

                            End If
                        Else
                            ' The first manager finds ListView2 empty, adds its row and sets
                            ' counta to 6.
                            item2 = ListView2.Items.Add(dr7.GetString("kode_tm"))
                            item2.SubItems.Add(dr7.GetString("nama_tm"))
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            If cummulative_first1 > cummulative_second1 Then
                                item2.SubItems.Add(format_currency(cummulative_first1))
                            Else
                                item2.SubItems.Add(format_currency(cummulative_second1))
                            End If
                            item2.SubItems.Add("")
                            counta = 6
                        End If

                        'last 1 and last 2
                    Loop
                    ' The manager list closes after the last manager, with conn3.
                    dr7.Close()
                    cmd7.Dispose()
                    conn3.Close()

                Else

                    ' The single-manager branch clears the year sums before the scheme rows.
                    achievement_interval1 = 0
                    target_interval1 = 0
                    If conn2.State <> ConnectionState.Open Then conn2.Open()
                    ' sebelum_j is taken before any month row of this manager and again for each
                    ' scheme row, so the read-backs below cover exactly that scheme row's rows.
                    sebelum_j = j 'last 1
                    ' The same yearly scheme rows, for the code in ComboBox1.
                    incentive_menu = "select * from scheme_bonus_year_tm where bonus_number = @bonus_number "
                    cmdincent = New MySqlCommand(incentive_menu, conn2)
                    cmdincent.Parameters.AddWithValue("@bonus_number", ComboBox10.Text)
                    drincent = cmdincent.ExecuteReader
                    Do While drincent.Read

                        ' The sums span both intervals of one scheme row and are cleared per row.
                        achievement_interval1 = 0
                        target_interval1 = 0
                        sebelum_j = j
                        ' Interval I's bounds for the chosen manager.
                        y2 = drincent.GetInt16("year_awal_interval1")
                        y1 = drincent.GetInt16("year_akhir_interval1")
                        bulan3 = global1.bulan(drincent.GetString("bulan_awal_interval1"), "huruf")
                        bulan4 = global1.bulan(drincent.GetString("bulan_akhir_interval1"), "huruf")

                        If conn.State <> ConnectionState.Open Then conn.Open()
                        ' A single-month interval takes one query; any other range is walked.
                        If y2 = y1 And bulan3 = bulan4 Then

                            baris = "select tm_code, sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code "
                            cmd = New MySqlCommand(baris, conn)
                            cmd.Parameters.AddWithValue("@bulan", bulan3)
                            cmd.Parameters.AddWithValue("@tahun", y2)
                            cmd.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                            sesudah_databulan2 = If(cmd.ExecuteScalar Is Nothing, 0, 1)
                            ' The month's target is added whether or not the month had sales.
                            target_interval1 = target_interval1 + drincent.GetDouble("target_per_bulan_interval1")
                            If sesudah_databulan2 > 0 Then
                                dr = cmd.ExecuteReader

                                Do While dr.Read
                                    j = j + 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("Interval I")
                                    item.SubItems.Add(bulan((bulan3), "angka"))
                                    item.SubItems.Add(y2)
                                    item.SubItems.Add(format_currency(dr.GetString("total_penjualan")))
                                    item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan_interval1")))
                                    ' The month's percentage, to two decimals.
                                    item.SubItems.Add(FormatNumber(dr.GetDouble("total_penjualan") / drincent.GetDouble("target_per_bulan_interval1") * 100, 2))
                                    ' Strictly above target counts as "Target".
                                    If dr.GetDouble("total_penjualan") > drincent.GetDouble("target_per_bulan_interval1") Then
                                        item.SubItems.Add("Target")
                                    Else
                                        item.SubItems.Add("No Target")
                                        nilai_cummulative2 = False
                                    End If
                                    achievement_interval1 = achievement_interval1 + (dr.GetDouble("total_penjualan"))

                                Loop
                                dr.Close()
                                cmd.Dispose()

                            Else
                                ' A month without sales gets a zero row marked "No Target".
                                j = j + 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("Interval I")
                                item.SubItems.Add(bulan((bulan3), "angka"))
                                item.SubItems.Add(y2)
                                item.SubItems.Add("0")
                                item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan_interval1")))
                                item.SubItems.Add("0")
                                item.SubItems.Add("No Target")
                                nilai_cummulative2 = False
                                If bulan3 = 12 Then
                                    y2 = y2 + 1
                                    bulan3 = 1
                                Else
                                    bulan3 = bulan3 + 1
                                End If
                            End If
                        Else
                            sesudah_interval2 = True
                            Do While sesudah_interval2 = True
                                If bulan3 = bulan4 Then
                                    sesudah_interval2 = False
                                End If

                                baris = "select tm_code, sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code "
                                cmd = New MySqlCommand(baris, conn)
                                cmd.Parameters.AddWithValue("@bulan", bulan3)
                                cmd.Parameters.AddWithValue("@tahun", y2)
                                cmd.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                                sesudah_databulan2 = If(cmd.ExecuteScalar Is Nothing, 0, 1)
                                ' Each walked month adds its target.
                                target_interval1 = target_interval1 + drincent.GetDouble("target_per_bulan_interval1")
                                If sesudah_databulan2 > 0 Then
                                    dr = cmd.ExecuteReader
                                    Do While dr.Read
                                        j = j + 1
                                        item = ListView1.Items.Add(ComboBox1.Text)
                                        item.SubItems.Add(Label2.Text)
                                        item.SubItems.Add("Interval I")
                                        item.SubItems.Add(bulan(bulan3, "angka"))
                                        item.SubItems.Add(y2)
                                        item.SubItems.Add(format_currency(dr.GetString("total_penjualan")))
                                        item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan_interval1")))
                                        item.SubItems.Add(FormatNumber(dr.GetDouble("total_penjualan") / drincent.GetDouble("target_per_bulan_interval1") * 100, 2))
                                        If dr.GetDouble("total_penjualan") > drincent.GetDouble("target_per_bulan_interval1") Then
                                            item.SubItems.Add("Target")
                                        Else
                                            item.SubItems.Add("No Target")
                                            nilai_cummulative2 = False
                                        End If
                                        achievement_interval1 = achievement_interval1 + (dr.GetDouble("total_penjualan"))
                                    Loop
                                    dr.Close()
                                    cmd.Dispose()
                                    ' Month 12 rolls over to month 1 of the next year.
                                    If bulan3 = 12 Then
                                        y2 = y2 + 1
                                        bulan3 = 1
                                    Else
                                        bulan3 = bulan3 + 1
                                    End If
                                Else
                                    ' A month without sales gets a zero row and the walk moves on.
                                    j = j + 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("Interval I")
                                    item.SubItems.Add(bulan(bulan3, "angka"))
                                    item.SubItems.Add(y2)
                                    item.SubItems.Add("0")
                                    item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan_interval1")))
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("No Target")
                                    nilai_cummulative2 = False
                                    If bulan3 = 12 Then
                                        y2 = y2 + 1
                                        bulan3 = 1
                                    Else
                                        bulan3 = bulan3 + 1
                                    End If
                                End If
                            Loop
                        End If

                        ' Interval II's bounds from the same scheme row.
                        y2 = drincent.GetInt16("year_awal_interval2")
                        y1 = drincent.GetInt16("year_akhir_interval2")
                        bulan3 = global1.bulan(drincent.GetString("bulan_awal_interval2"), "huruf")
                        bulan4 = global1.bulan(drincent.GetString("bulan_akhir_interval2"), "huruf")

                        If y2 = y1 And bulan3 = bulan4 Then

                            baris = "select tm_code, sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code "
                            cmd = New MySqlCommand(baris, conn)
                            cmd.Parameters.AddWithValue("@bulan", bulan3)
                            cmd.Parameters.AddWithValue("@tahun", y2)
                            cmd.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                            sesudah_databulan2 = If(cmd.ExecuteScalar Is Nothing, 0, 1)
                            ' Interval II's per-month target is added to the same yearly sum.
                            target_interval1 = target_interval1 + drincent.GetDouble("target_per_bulan_interval2")
                            If sesudah_databulan2 > 0 Then
                                dr = cmd.ExecuteReader

                                Do While dr.Read
                                    j = j + 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("Interval II")
                                    item.SubItems.Add(bulan((bulan3), "angka"))
                                    item.SubItems.Add(y2)
                                    item.SubItems.Add(format_currency(dr.GetString("total_penjualan")))
                                    item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan_interval2")))
                                    item.SubItems.Add(FormatNumber(dr.GetDouble("total_penjualan") / drincent.GetDouble("target_per_bulan_interval2") * 100, 2))
                                    If dr.GetDouble("total_penjualan") > drincent.GetDouble("target_per_bulan_interval2") Then
                                        item.SubItems.Add("Target")
                                    Else
                                        item.SubItems.Add("No Target")
                                        nilai_cummulative2 = False
                                    End If
                                    ' Interval II's sales go into the same achievement sum.
                                    achievement_interval1 = achievement_interval1 + (dr.GetDouble("total_penjualan"))

                                Loop
                                dr.Close()
                                cmd.Dispose()

                            Else
                                ' A month without sales in interval II gets a zero row.
                                j = j + 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("Interval II")
                                item.SubItems.Add(bulan((bulan3), "angka"))
                                item.SubItems.Add(y2)
                                item.SubItems.Add("0")
                                item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan_interval2")))
                                item.SubItems.Add("0")
                                item.SubItems.Add("No Target")
                                nilai_cummulative2 = False
                            End If
                        Else
                            ' Walk interval II until bulan4 has been processed.
                            sesudah_interval2 = True
                            Do While sesudah_interval2 = True
                                If bulan3 = bulan4 Then
                                    sesudah_interval2 = False
                                End If

                                baris = "select tm_code, sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and tm_code = @tm_code group by tm_code "
                                cmd = New MySqlCommand(baris, conn)
                                cmd.Parameters.AddWithValue("@bulan", bulan3)
                                cmd.Parameters.AddWithValue("@tahun", y2)
                                cmd.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                                sesudah_databulan2 = If(cmd.ExecuteScalar Is Nothing, 0, 1)
                                ' Each walked month adds interval II's target.
                                target_interval1 = target_interval1 + drincent.GetDouble("target_per_bulan_interval2")
                                If sesudah_databulan2 > 0 Then
                                    dr = cmd.ExecuteReader
                                    Do While dr.Read
                                        j = j + 1
                                        item = ListView1.Items.Add(ComboBox1.Text)
                                        item.SubItems.Add(Label2.Text)
                                        item.SubItems.Add("Interval II")
                                        item.SubItems.Add(bulan(bulan3, "angka"))
                                        item.SubItems.Add(y2)
                                        item.SubItems.Add(format_currency(dr.GetString("total_penjualan")))
                                        item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan_interval2")))
                                        item.SubItems.Add(FormatNumber(dr.GetDouble("total_penjualan") / drincent.GetDouble("target_per_bulan_interval2") * 100, 2))
                                        If dr.GetDouble("total_penjualan") > drincent.GetDouble("target_per_bulan_interval2") Then
                                            item.SubItems.Add("Target")
                                        Else
                                            item.SubItems.Add("No Target")
                                            nilai_cummulative2 = False
                                        End If
                                        achievement_interval1 = achievement_interval1 + (dr.GetDouble("total_penjualan"))
                                    Loop
                                    dr.Close()
                                    cmd.Dispose()
                                    ' Month 12 rolls over to month 1 of the next year.
                                    If bulan3 = 12 Then
                                        y2 = y2 + 1
                                        bulan3 = 1
                                    Else
                                        bulan3 = bulan3 + 1
                                    End If
                                Else
                                    ' A month without sales gets a zero row and the walk moves on.
                                    j = j + 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("Interval II")
                                    item.SubItems.Add(bulan(bulan3, "angka"))
                                    item.SubItems.Add(y2)
                                    item.SubItems.Add("0")
                                    item.SubItems.Add(format_currency(drincent.GetString("target_per_bulan_interval2")))
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("No Target")
                                    nilai_cummulative2 = False
                                    If bulan3 = 12 Then
                                        y2 = y2 + 1
                                        bulan3 = 1
                                    Else
                                        bulan3 = bulan3 + 1
                                    End If
                                End If
                            Loop
                        End If

                        'last 2
                        sesudah_j = j 'last 2
                        ' As in the "all" branch, equality with sebelum_j means no month rows were
                        ' added.
                        If sebelum_j = sesudah_j Then
                            '6bulan
                            j = j + 1
                            ' With no month rows, both summary rows show "0" in cell 8.
                            item = ListView1.Items.Add(ComboBox1.Text)
                            item.SubItems.Add(Label2.Text)
                            item.SubItems.Add("")
                            item.SubItems.Add("Total Bonus Of Year [6 bulan]")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("0")
                            item.SubItems.Add("")

                            ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                            ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                            'last value 2
                            j = j + 1
                            item = ListView1.Items.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("Total Bonus Of Year [12 bulan]")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("0")
                            item.SubItems.Add("")

                            ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                            ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)
                        Else
                            '6bulan
                            j = j + 1
                            ' The 6-month row leaves cells 4 to 7 blank so the bonus text lands in
                            ' cell 8.
                            item = ListView1.Items.Add(ComboBox1.Text)
                            item.SubItems.Add(Label2.Text)
                            item.SubItems.Add("")
                            item.SubItems.Add("Total Bonus Of Year [6 Month]")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")

                            ' The strict 6-month rule drops any window containing a "No Target"
                            ' month.
                            If drincent.GetString("masa_6bulan_value_cummulative") = "0" Then
                                L3 = True
                                interval1 = 0
                                first1 = 0
                                interval2 = 0
                                second1 = 0

                                For j2 = (sebelum_j + 1) To CInt(sesudah_j - Int((sesudah_j - (sebelum_j + 1)) / 2))
                                    If j2 - sesudah_j = Int(sebelum_j / 2) Then
                                        Exit For
                                    Else
                                        L3 = True

                                        ' One window of month rows; its first "No Target" month
                                        ' drops it.
                                        For j3 = (j2) To CInt(j2 + Int((sesudah_j - (sebelum_j + 1)) / 2))

                                            If ListView1.Items(j3).SubItems(8).Text = "No Target" Then
                                                L3 = False
                                                Exit For
                                            End If
                                            ' Sales and target are read back from cells 5 and 6
                                            ' with dots removed.
                                            first1 = first1 + Int(Replace(ListView1.Items(j3).SubItems(5).Text, ".", ""))
                                            second1 = second1 + Int(Replace(ListView1.Items(j3).SubItems(6).Text, ".", ""))
                                        Next

                                        If L3 = False Then
                                            first1 = 0
                                            second1 = 0
                                        Else
                                            ' The best window is kept by highest sales while its
                                            ' target is zero, then by strictly higher ratio.
                                            If interval2 = 0 Then
                                                If first1 > interval1 Then
                                                    interval1 = first1
                                                    interval2 = second1
                                                End If
                                            Else
                                                If (first1 / second1) > (interval1 / interval2) Then
                                                    interval1 = first1
                                                    interval2 = second1
                                                End If

                                            End If
                                            first1 = 0
                                            second1 = 0

                                        End If
                                    End If
                                Next

                                If interval1 <> 0 Then
                                    If interval2 = 0 Then
                                        If interval1 * 100 >= 100 And interval1 * 100 < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_100_bonus")))
                                        ElseIf (interval1 * 100) * 100 >= 150 And interval1 * 100 < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_150_bonus")))
                                        ElseIf interval1 >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_200_bonus")))
                                        End If
                                    Else
                                        ' The best ratio times 100 picks the 100, 150 or 200 band.
                                        If interval1 / interval2 * 100 >= 100 And interval1 / interval2 * 100 < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_100_bonus")))
                                        ElseIf interval1 / interval2 * 100 >= 150 And interval1 / interval2 * 100 < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_150_bonus")))
                                        ElseIf interval1 / interval2 * 100 >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_200_bonus")))
                                        End If
                                    End If
                                Else
                                    ' No window had every month on target, so the bonus is 0.
                                    item.SubItems.Add("Bonus : 0")
                                End If

                            Else
                                interval1 = 0
                                first1 = 0
                                interval2 = 0
                                second1 = 0
                                ' The sliding windows without the status check.
                                For j2 = (sebelum_j + 1) To CInt(sesudah_j - Int((sesudah_j - (sebelum_j + 1)) / 2))
                                    'buat nilai cummulative persen_tertinggi
                                    For j3 = j2 To CInt(j2 + Int((sesudah_j - (sebelum_j + 1)) / 2))
                                        first1 = first1 + Int(Replace(ListView1.Items(j3).SubItems(5).Text, ".", ""))
                                        second1 = second1 + Int(Replace(ListView1.Items(j3).SubItems(6).Text, ".", ""))
                                    Next

                                    If interval2 = 0 Then
                                        If first1 > interval1 Then
                                            interval1 = first1
                                            interval2 = second1
                                        End If
                                    Else
                                        If (first1 / second1) > (interval1 / interval2) Then
                                            interval1 = first1
                                            interval2 = second1
                                        End If

                                    End If
                                    first1 = 0
                                    second1 = 0
                                Next

                                ' The bonus is paid only when the best window's sales exceed its
                                ' target.
                                If interval1 > interval2 Then
                                    If interval2 = 0 Then

                                        If interval1 * 100 >= 100 And interval1 * 100 < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_100_bonus")))
                                        ElseIf (interval1 * 100) * 100 >= 150 And interval1 * 100 < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_150_bonus")))
                                        ElseIf interval1 >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_200_bonus")))
                                        End If
                                    Else
                                        If interval1 / interval2 * 100 >= 100 And interval1 / interval2 * 100 < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_100_bonus")))
                                        ElseIf interval1 / interval2 * 100 >= 150 And interval1 / interval2 * 100 < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_150_bonus")))
                                        ElseIf interval1 / interval2 * 100 >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_200_bonus")))
                                        End If
                                    End If
                                Else
                                    item.SubItems.Add("Bonus : 0")
                                End If

                            End If

                            ' The 6-month amount is read back from the text after " : " in cell 8.
                            cummulative_first1 = CDbl(Replace(Split(ListView1.Items(j).SubItems(8).Text, " : ")(1), ".", ""))
                            ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                            ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                            ' The 12-month row for the chosen manager.
                            j = j + 1
                            item = ListView1.Items.Add(ComboBox1.Text)
                            item.SubItems.Add(Label2.Text)
                            item.SubItems.Add("")
                            item.SubItems.Add("Total Bonus Of Year [12 Month]")
                            item.SubItems.Add("")
                            item.SubItems.Add(format_currency(achievement_interval1))
                            item.SubItems.Add(format_currency(target_interval1))
                            item.SubItems.Add(FormatNumber(achievement_interval1 / target_interval1 * 100, 2))

                            ' The strict rule needs every month on target; any other value uses
                            ' the cumulative test.
                            If drincent.GetString("masa_12bulan_value_cummulative") = "0" Then

                                ' cummulative
                                L3 = True
                                ' Every month row of this scheme row is checked for "No Target".
                                For j2 = (sebelum_j + 1) To sesudah_j
                                    If ListView1.Items(j2).SubItems(8).Text = "No Target" Then
                                        L3 = False
                                        Exit For
                                    End If

                                Next
                                If L3 = True Then
                                    If target_interval1 = 0 Then
                                        If achievement_interval1 * 100 >= 100 And achievement_interval1 * 100 < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_12bulan_100_bonus")))
                                        ElseIf achievement_interval1 * 100 >= 150 And achievement_interval1 * 100 < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_12bulan_150_bonus")))
                                        ElseIf achievement_interval1 * 100 >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_12bulan_200_bonus")))
                                        End If
                                    Else
                                        ' The year's ratio picks the 12-month band.
                                        If achievement_interval1 / target_interval1 * 100 >= 100 And achievement_interval1 / target_interval1 * 100 < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_12bulan_100_bonus")))
                                        ElseIf achievement_interval1 / target_interval1 * 100 >= 150 And achievement_interval1 / target_interval1 * 100 < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_12bulan_150_bonus")))
                                        ElseIf achievement_interval1 / target_interval1 * 100 >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_12bulan_200_bonus")))
                                        End If
                                    End If
                                Else
                                    item.SubItems.Add("Bonus : 0")
                                End If

                            Else
                                ' The cumulative rule pays only when sales exceed the summed
                                ' target.
                                If achievement_interval1 > target_interval1 Then

                                    If target_interval1 = 0 Then
                                        If achievement_interval1 * 100 >= 100 And achievement_interval1 * 100 < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_100_bonus")))
                                        ElseIf (achievement_interval1 * 100) * 100 >= 150 And achievement_interval1 * 100 < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_150_bonus")))
                                        ElseIf achievement_interval1 >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_6bulan_200_bonus")))
                                        End If
                                    Else
                                        If achievement_interval1 / target_interval1 * 100 >= 100 And achievement_interval1 / target_interval1 * 100 < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_12bulan_100_bonus")))
                                        ElseIf achievement_interval1 / target_interval1 * 100 >= 150 And achievement_interval1 / target_interval1 * 100 < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_12bulan_150_bonus")))
                                        ElseIf achievement_interval1 / target_interval1 * 100 >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(drincent.GetString("masa_12bulan_200_bonus")))
                                        End If
                                    End If
                                Else
                                    item.SubItems.Add("Bonus : 0")
                                End If

                            End If

                            ' The 12-month amount is read back like the 6-month amount.
                            cummulative_second1 = CDbl(Replace(Split(ListView1.Items(j).SubItems(8).Text, " : ")(1), ".", ""))
                            ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                            ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)
                        End If

                    Loop

                    ' The same counta rule decides between adding and updating the chosen
                    ' manager's ListView2 row, using the amounts of the last scheme row.
                    If ListView2.Items.Count <> 0 Then
                        If counta = 6 Then
                            item2 = ListView2.Items.Add(ComboBox1.Text)
                            item2.SubItems.Add(Label2.Text)
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            If cummulative_first1 > cummulative_second1 Then
                                item2.SubItems.Add(format_currency(cummulative_first1))
                            Else
                                item2.SubItems.Add(format_currency(cummulative_second1))
                            End If
                            item2.SubItems.Add("")
                        Else
                            ' Every ListView2 row with the chosen code gets the larger amount in
                            ' column 8.
                            For j2 = 0 To ListView2.Items.Count - 1
                                If ListView2.Items(j2).Text = ComboBox1.Text Then
                                    If cummulative_first1 > cummulative_second1 Then
                                        ListView2.Items(j2).SubItems(8).Text = format_currency(cummulative_first1)
                                    Else
                                        ListView2.Items(j2).SubItems(8).Text = format_currency(cummulative_second1)
                                    End If
                                End If
                            Next

                        End If
                    Else
                        ' With ListView2 empty the single manager gets a new row, and counta
                        ' becomes 6.
                        item2 = ListView2.Items.Add(ComboBox1.Text)
                        item2.SubItems.Add(Label2.Text)
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        If cummulative_first1 > cummulative_second1 Then
                            item2.SubItems.Add(format_currency(cummulative_first1))
                        Else
                            item2.SubItems.Add(format_currency(cummulative_second1))
                        End If
                        item2.SubItems.Add("")
                        counta = 6
                    End If
                    ' The connections and the scheme reader close after the ListView2 update.
                    conn.Close()
                    drincent.Close()
                    cmdincent.Dispose()
                    conn2.Close()

                    'last 1 and last 2
                End If

                ' Two spacer rows end the section.
                j = j + 1
                item = ListView1.Items.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                j = j + 1
                item = ListView1.Items.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                j = j + 1
            End If
        End If

        '--------------------------------------
        If ListView2.Items.Count <> 0 Then
            ' Each ListView2 row gets its grand total in column 9. Every row added above has ten
            ' cells, so column 9 exists.
            For jn = 0 To ListView2.Items.Count - 1
                total_all = 0
                ' Blank columns become "0" so the conversions below have a number to parse.
                If ListView2.Items(jn).SubItems(2).Text = "" Then
                    ListView2.Items(jn).SubItems(2).Text = "0"
                End If
                If ListView2.Items(jn).SubItems(3).Text = "" Then
                    ListView2.Items(jn).SubItems(3).Text = "0"
                End If
                If ListView2.Items(jn).SubItems(4).Text = "" Then
                    ListView2.Items(jn).SubItems(4).Text = "0"
                End If
                If ListView2.Items(jn).SubItems(5).Text = "" Then
                    ListView2.Items(jn).SubItems(5).Text = "0"
                End If
                If ListView2.Items(jn).SubItems(6).Text = "" Then
                    ListView2.Items(jn).SubItems(6).Text = "0"
                End If
                If ListView2.Items(jn).SubItems(7).Text = "" Then
                    ListView2.Items(jn).SubItems(7).Text = "0"
                End If
                If ListView2.Items(jn).SubItems(8).Text = "" Then
                    ListView2.Items(jn).SubItems(8).Text = "0"
                End If
                ' Columns 2 to 8 are summed after removing their dots. Example: "1.250.000" and
                ' "300.000" with the rest "0" give 1,550,000.
                total_all = Int(Replace(ListView2.Items(jn).SubItems(2).Text, ".", "")) + Int(Replace(ListView2.Items(jn).SubItems(3).Text, ".", "")) + Int(Replace(ListView2.Items(jn).SubItems(4).Text, ".", "")) + Int(Replace(ListView2.Items(jn).SubItems(5).Text, ".", "")) + Int(Replace(ListView2.Items(jn).SubItems(6).Text, ".", "")) + Int(Replace(ListView2.Items(jn).SubItems(7).Text, ".", "")) + Int(Replace(ListView2.Items(jn).SubItems(8).Text, ".", ""))
                ' The total is written back in the same currency format as the parts.
                ListView2.Items(jn).SubItems(9).Text = format_currency(total_all)
            Next
        End If
        '--------------------------------------
        ' The rows above have nine cells or fewer; the print reads all eleven columns of ListView1,
        ' as Process by Period fills them, so each row gets the blank cells it lacks.
        For Each item In ListView1.Items
            ' Blank cells are added until the row has as many cells as ListView1 has columns.
            ' Example: a six-cell semester title row in an eleven-column list gets five blanks.
            Do While item.SubItems.Count < ListView1.Columns.Count
                item.SubItems.Add("")
            Loop
        Next

    End Sub

End Class
