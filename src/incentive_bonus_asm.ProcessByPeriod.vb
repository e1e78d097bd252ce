' Builds a bonus report when Button3 is clicked, for one tm code typed in ComboBox1 or, with the
' text all, for every row of sales_tm. Each code becomes one ListView1 row and one summary row in
' ListView2. For each code, sales lines with status_actual_of_sales '1' and a deli_date in the
' picked range are summed per pd_code and twoinone_code group, and credit notes in the same range
' are subtracted. The net is divided by the scheme target to give an achievement percentage, which
' picks the bonus from scheme_bonus_tm. Separate connections let inner queries run while an outer
' reader stays open.
Imports MySql.Data.MySqlClient
Partial Public Class incentive_bonus_asm
    Inherits Form


    ''' <summary>
    ''' Runs the whole report inside the click. Every query executes synchronously, and rows are
    ''' added to the lists as each code is processed, so the lists fill in processing order. Nothing
    ''' is written unless CheckBox3 is ticked, ComboBox1 has text and ComboBox2 names a scheme.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' flag records whether an ordinary scheme tier matched the current achievement. It is
        ' cleared at the start of every tier row and set just before the GoTo that leaves the tier
        ' loop. Declared without a value, it starts as False.
        Dim flag, tampil As Boolean
        ' c1 and reader serve the credit note, sales and condition queries on conn. c2 and reader2
        ' serve the tier lookups on conn2. c3 and reader3 serve the targets and the manager list
        ' on conn3. Each command is paired with the connection it was built on.
        Dim c1 As MySqlCommand
        Dim reader As MySqlDataReader
        ' count is kept equal to the index of the last row added to ListView1: 0 for the title
        ' row, 1 after the header, then 2 for the first manager row. The ListView2 copy reads
        ' ListView1.Items(count), so count has to be raised before each manager row is added, not
        ' after.
        Dim count As Integer = 0
        ' tampilan stays 0 until the first ListView2 row of this click is written, then becomes 3.
        ' It decides whether later codes append a ListView2 row or update a row with the same
        ' code.
        Dim tampilan As Byte = 0

        Dim sql As String
        Dim sql2 As String
        Dim sql3 As String
        Dim c2, c3 As MySqlCommand
        Dim reader2, reader3 As MySqlDataReader

        ' Running totals of the bonus, bonus_prestasi and bonus_extra amounts taken from matched
        ' scheme rows. total_bonus_all and bonus_prestasi_all go back to 0 after each manager.
        ' total_penjualan is the gross sales sum for one manager.
        Dim total_bonus_all, bonus_prestasi_all, bonus_extra_all, total_penjualan As Double
        Dim flag_oke As Boolean
        Dim flag_oke2 As Boolean
        ' target is the divisor of the achievement percentage. promotor_target is the per-group
        ' sales threshold that decides which groups are counted into jumlah. Both are read from
        ' scheme_bonus_tm_target and fall back to 0 when the scheme has no row.
        Dim target, promotor_target As Double
        ' total_cn first holds the credit note sum and is then overwritten with net sales, gross
        ' minus credit notes. Every later percentage and bonus cell is based on that net value.
        Dim achievement, total_cn As Double
        ' persen_botton carries the threshold of the condition row chosen from
        ' scheme_bonus_tm_syarat_prestasi into the follow-up tier query.
        Dim persen_botton As Double
        Dim jumlah As Double

        ' Both lists are emptied first, so count and tampilan, which start at 0, line up with the
        ' rows this click adds.
        ListView1.Items.Clear()
        ListView2.Items.Clear()

        ' Rejects only a range whose first day falls after the second. If the first picker is
        ' later but on the same calendar day, for example 14:00 against 09:00, the short date
        ' strings match and the report goes on. Equal values skip the check entirely.
        If DateTimePicker1.Value <> DateTimePicker2.Value Then
            If DateTimePicker1.Value > DateTimePicker2.Value Then
                If DateTimePicker1.Value.ToShortDateString = DateTimePicker2.Value.ToShortDateString Then
                    'jika tanggal sama, lanjut
                Else
                    MsgBox("Please Check Credit Note Date Period (The first date is greater than the second date)", MsgBoxStyle.Information, "Information")
                    Exit Sub
                End If
            End If
        End If


        ' Unless CheckBox3 is ticked and ComboBox1 holds text, the click does nothing beyond
        ' clearing the two lists.
        If CheckBox3.Checked = True Then

            If ComboBox1.Text <> "" Then

            ' ComboBox2 names the scheme for the first target lookup. An empty box ends the
            ' handler with a message before any row is written.
            If ComboBox2.Text = "" Then
                MsgBox("Please, Fill scheme Of ASM Target")
                Exit Sub
            End If

            ' All accumulators start from zero on each click, before any manager is processed.
            total_bonus_all = 0
            jumlah = 0
            bonus_prestasi_all = 0
            bonus_extra_all = 0
            target = 0
            achievement = 0
            promotor_target = 0
            total_cn = 0
            total_penjualan = 0
            persen_botton = 0

            ' Title row at index 0. The two dates are joined through their default string
            ' conversion. The ten empty subitems give it the same eleven cells as the header and
            ' manager rows.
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
            ' count is still 0 here, so this bolds the title row just added.
            ListView1.Items(count).Font = New Font(ListView1.Font, FontStyle.Bold)

            ' Header row. Cells are addressed by position. Manager rows put net sales into cell 3
            ' and the bonus amounts into cells 4 to 6, whatever the header text in those positions
            ' says.
            item = ListView1.Items.Add("ASM Code")
            item.SubItems.Add("ASM Name")
            item.SubItems.Add("")
            item.SubItems.Add("Count Of Team")
            item.SubItems.Add("Count Of TwoinOne")
            item.SubItems.Add("Count Of PD")
            item.SubItems.Add("Total Of Achievement")
            item.SubItems.Add("Total Of Target")
            item.SubItems.Add("Bonus")
            item.SubItems.Add("")
            item.SubItems.Add("")
            ' count moves to 1 before the styling, so Items(count) addresses this header row
            ' rather than the title.
            count = count + 1
            ListView1.Items(count).BackColor = Color.BlueViolet
            ListView1.Items(count).ForeColor = Color.White
            ListView1.Items(count).Font = New Font(ListView1.Font, FontStyle.Bold)


            ' Each connection is opened only when its State is not Open, so this block works
            ' whether or not an earlier step left conn3 open.
            If conn3.State = ConnectionState.Open Then
            Else
                conn3.Open()
            End If

            'ambil total nilai target penjualan untuk bagian yang perlu
            sql3 = "select * from scheme_bonus_tm_target where bonus_number = @bonus_number "
            ' Target lookup for the ComboBox2 scheme. The bonus column is read as text and
            ' converted to Double on assignment. With no matching row, target becomes 0.
            c3 = New MySqlCommand(sql3, conn3)
            c3.Parameters.AddWithValue("@bonus_number", ComboBox2.Text)

            reader3 = c3.ExecuteReader
            If reader3.Read Then
                target = reader3.GetString("bonus")
            Else
                target = 0
            End If
            reader3.Close()
            c3.Dispose()
            ' conn3 is closed here, so the branch below reopens it through its own State check.
            conn3.Close()


            ' The literal text all processes every row of sales_tm. Any other text in ComboBox1 is
            ' used directly as the single tm_code.
            If (ComboBox1.Text = "all") Then

                If conn3.State = ConnectionState.Open Then
                Else
                    conn3.Open()
                End If

                'ambil total nilai target penjualan untuk bagian yang perlu
                sql3 = "select * from scheme_bonus_tm_target where bonus_number = @bonus_number "
                ' ComboBox7 names the scheme used for the rest of the report. It supplies this
                ' target and promotor_target, and it is the bonus_number of every scheme_bonus_tm
                ' and condition lookup below.
                c3 = New MySqlCommand(sql3, conn3)
                c3.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)

                reader3 = c3.ExecuteReader
                If reader3.Read Then
                    target = reader3.GetString("bonus")
                    ' promotor_target comes from the same scheme row as target. Its text is
                    ' converted to Double on assignment, and it is 0 when the scheme has no target
                    ' row.
                    promotor_target = reader3.GetString("promotor_target")
                Else
                    target = 0
                    promotor_target = 0
                End If
                reader3.Close()
                c3.Dispose()

                ' The manager list is read on conn3, and reader3 stays open for the whole loop. A
                ' MySQL connection serves one open reader at a time, so every per-manager query
                ' runs on conn or conn2, and nothing inside the loop may reuse conn3. Rows arrive
                ' ordered by kode_tm, which also orders the report rows.
                sql3 = "select * from sales_tm order by kode_tm"
                c3 = New MySqlCommand(sql3, conn3)
                reader3 = c3.ExecuteReader


                While reader3.Read

                    ' These are per-manager values and must be reset for every manager. jumlah and
                    ' total_penjualan are running sums over the sales rows below, and tampil
                    ' decides between the bonus row and the all-zero row.
                    total_penjualan = 0
                    jumlah = 0
                    tampil = False


                    ' conn is reopened for each manager, because the previous manager's work ends
                    ' by closing it.
                    If conn.State = ConnectionState.Open Then
                    Else
                        conn.Open()
                    End If
                    total_cn = 0
                    ' The query filters one tm_code and groups by it, so it returns at most one
                    ' row. With no credit notes in the range, the loop does not run and total_cn
                    ' keeps the 0 set just above. Both date bounds are inclusive.
                    sql = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.tm_code = @tm_code and (a.credit_note_date >= @date_begin and a.credit_note_date <= @date_end) group by a.tm_code "
                    c1 = New MySqlCommand(sql, conn)
                    c1.Parameters.AddWithValue("@tm_code", reader3.GetString("kode_tm"))
                    ' Only the date part of each picker value is handed to toSQLDate, so the time
                    ' shown in the pickers plays no part in the range.
                    c1.Parameters.AddWithValue("@date_begin", toSQLDate(Me.DateTimePicker1.Value.Date))
                    c1.Parameters.AddWithValue("@date_end", toSQLDate(Me.DateTimePicker2.Value.Date))
                    reader = c1.ExecuteReader
                    While reader.Read
                        total_cn = reader.GetDouble("total_cn")
                    End While
                    reader.Close()
                    c1.Dispose()

                    ' Gross sales for the manager. Item rows are joined to their header through
                    ' nomor = nomor_sales_order, and only headers with status_actual_of_sales '1'
                    ' and a deli_date inside the range count. The result has one row per pd_code
                    ' and twoinone_code combination, and no rows means the manager had no such
                    ' sales.
                    sql = "select twoinone_code,pd_code,tm_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b " &
                                        "where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  (a.deli_date >= @date_begin and a.deli_date <= @date_end) and tm_code = @tm_code group by tm_code,pd_code,twoinone_code "
                    c1 = New MySqlCommand(sql, conn)
                    c1.Parameters.AddWithValue("@date_begin", toSQLDate(Me.DateTimePicker1.Value.Date))
                    c1.Parameters.AddWithValue("@date_end", toSQLDate(Me.DateTimePicker2.Value.Date))
                    c1.Parameters.AddWithValue("@tm_code", reader3.GetString("kode_tm"))
                    reader = c1.ExecuteReader

                    ' total_penjualan collects gross sales over all groups, and jumlah counts
                    ' the groups whose own sales reach promotor_target. With groups of 12,000,
                    ' 8,000 and 15,000 and a promotor_target of 10,000, gross sales are 35,000 and
                    ' jumlah is 2. The test is inclusive, so a group exactly at the threshold
                    ' counts.
                    While reader.Read
                        tampil = True
                        total_penjualan = total_penjualan + reader.GetDouble("total_penjualan")
                        If (reader.GetDouble("total_penjualan") >= promotor_target) Then
                            jumlah = jumlah + 1
                        End If
                    End While

                    ' The reader is closed before conn is closed. conn stays closed unless a
                    ' fixed-amount tier later needs the condition queries.
                    reader.Close()
                    c1.Dispose()
                    conn.Close()

                    ' A manager with at least one sales group gets a computed row. One without any
                    ' gets the zero row in the Else part.
                    If tampil = True Then
                        ' count is raised before the Add, so it equals the index of the row about
                        ' to be created.
                        count = count + 1
                        item = ListView1.Items.Add(reader3.GetString("kode_tm"))
                        item.SubItems.Add(reader3.GetString("nama_tm"))
                        item.SubItems.Add("")

                        ' Net sales replace the credit note sum. With gross sales of 35,000 and
                        ' credit notes of 5,000, total_cn becomes 30,000. That value is written to
                        ' cell 3 and is the base of every percentage below.
                        total_cn = total_penjualan - total_cn

                        item.SubItems.Add(format_currency(total_cn))

                        ' Tier rows are read on conn2 because, in the fixed-amount cases, conn is
                        ' needed for the condition queries while reader2 is still open on its tier
                        ' row.
                        If conn2.State = ConnectionState.Open Then
                        Else
                            conn2.Open()
                        End If

                        ' The search first looks for acuan_nilai_tertinggi = '1' rows whose
                        ' sampai_achievement is at or below the achievement. With a target of
                        ' 100,000 and net sales of 30,000, the achievement is 30. A row with
                        ' sampai_achievement 25 qualifies and one with 40 does not. Only the first
                        ' row returned is used, and the query sets no order.
                        sql2 = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '1' and sampai_achievement <= @achievement"
                        c2 = New MySqlCommand(sql2, conn2)
                        c2.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                        If target = 0 Then
                            c2.Parameters.AddWithValue("@achievement", total_cn * 100)
                        Else
                            c2.Parameters.AddWithValue("@achievement", total_cn / target * 100)
                        End If
                        reader2 = c2.ExecuteReader

                        ' A qualifying top-tier row settles the bonus, and the ordinary tiers are
                        ' not consulted at all.
                        If reader2.Read Then
                            ' When nilai_persen is '1', the bonus is a percentage of net sales
                            ' shown in cell 4 alone. Any other value means fixed amounts in cells
                            ' 4 to 6. Either way, the row is padded to eleven cells.
                            If reader2.GetString("nilai_persen") = "1" Then
                                ' bonus_persen is read as text and its dots are turned into
                                ' commas. The division then converts it to Double with the current
                                ' culture, so that culture must use a comma as decimal separator
                                ' for fractions to keep their value. With bonus_persen 2.5 and net
                                ' sales of 30,000, the cell shows 750.
                                item.SubItems.Add(format_currency(((Replace(reader2.GetString("bonus_persen"), ".", ",") / 100) * total_cn)))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                total_bonus_all = total_bonus_all + (reader2.GetDouble("bonus"))
                            Else
                                ' Fixed top-tier amounts fill cells 4, 5 and 6 directly. Unlike
                                ' the ordinary tiers, bonus_prestasi is not filtered through the
                                ' condition table here.
                                item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                item.SubItems.Add(format_currency(reader2.GetString("bonus_prestasi")))
                                item.SubItems.Add(format_currency(reader2.GetString("bonus_extra")))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                ' Each fixed amount is also added to its running total.
                                total_bonus_all = total_bonus_all + reader2.GetDouble("bonus")
                                bonus_prestasi_all = bonus_prestasi_all + reader2.GetDouble("bonus_prestasi")
                                bonus_extra_all = bonus_extra_all + reader2.GetDouble("bonus_extra")
                            End If
                        Else
                            ' The top-tier reader is closed before c2 is replaced, because conn2
                            ' cannot open a second reader while this one is open.
                            reader2.Close()
                            c2.Dispose()
                            ' flag_oke becomes True as soon as one ordinary tier row is read. If
                            ' it stays False, the scheme has no ordinary tiers.
                            flag_oke = False

                            ' This query returns all ordinary tiers of the scheme, in whatever
                            ' order the server gives them. The first one whose operator test
                            ' passes decides the bonus.
                            sql2 = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' "
                            c2 = New MySqlCommand(sql2, conn2)
                            c2.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                            reader2 = c2.ExecuteReader

                            While reader2.Read
                                flag_oke = True
                                ' flag is cleared for every tier row. If the loop ends without a
                                ' GoTo, flag therefore shows that no tier matched.
                                flag = False

                                select reader2.GetString("operator")
                                    Case "<"
                                        ' Strict range: the achievement must lie above
                                        ' mulai_achievement and below sampai_achievement. With
                                        ' bounds 25 and 50, an achievement of 30 matches, while
                                        ' exactly 25 or 50 does not. This test divides by target
                                        ' directly, so a target of 0 gives an infinite or NaN
                                        ' achievement, and this test then fails.
                                        If (total_cn / target * 100) > reader2.GetDouble("mulai_achievement") And (total_cn / target * 100) < reader2.GetDouble("sampai_achievement") Then
                                            ' Percentage tier: the same single-cell layout as the
                                            ' top-tier case, with no condition lookup.
                                            If reader2.GetString("nilai_persen") = "1" Then
                                                item.SubItems.Add(format_currency(((Replace(reader2.GetString("bonus_persen"), ".", ",") / 100) * total_cn)))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_bonus_all = total_bonus_all + (reader2.GetDouble("bonus"))
                                            Else


                                                ' Fixed-amount tier: cell 4 gets the tier's bonus,
                                                ' and cell 5 is decided by the two condition checks
                                                ' that follow.
                                                item.SubItems.Add(format_currency(reader2.GetString("bonus")))

                                                ' conn was closed after the sales query, so it is
                                                ' reopened for the condition lookups while reader2
                                                ' keeps conn2 busy.
                                                If conn.State = ConnectionState.Open Then
                                                Else
                                                    conn.Open()
                                                End If

                                                ' flag_oke2 and persen_botton are reset, so a
                                                ' previous manager's or tier's result cannot leak
                                                ' into this check.
                                                flag_oke2 = False

                                                persen_botton = 0

                                                ' Picks the highest condition whose persen_botton is
                                                ' at or below the achievement and whose
                                                ' jumlah_promotor is at or below jumlah. With an
                                                ' achievement of 30 and jumlah 2, the rows (20, 1),
                                                ' (25, 3) and (40, 1) leave only (20, 1), so
                                                ' persen_botton becomes 20.
                                                sql = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= @jumlah order by persen_botton desc limit 1"
                                                c1 = New MySqlCommand(sql, conn)
                                                c1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                c1.Parameters.AddWithValue("@achievement", total_cn / target * 100)
                                                ' jumlah is this manager's count of sales groups at
                                                ' or above promotor_target, as summed in the sales
                                                ' loop above.
                                                c1.Parameters.AddWithValue("@jumlah", jumlah)
                                                reader = c1.ExecuteReader
                                                While reader.Read
                                                    flag_oke2 = True
                                                    ' With limit 1 this loop runs at most once. persen_botton
                                                    ' keeps that row's value for the tier lookup
                                                    ' that follows.
                                                    persen_botton = reader.GetDouble("persen_botton")
                                                End While
                                                reader.Close()
                                                c1.Dispose()

                                                ' If no condition row qualified, cell 5 shows 0 and
                                                ' the second query is not run.
                                                If flag_oke2 = True Then
                                                    flag_oke2 = False
                                                    ' The chosen condition only counts if some ordinary
                                                    ' tier starts exactly at its persen_botton. The
                                                    ' match is by equality of mulai_achievement with
                                                    ' persen_botton.
                                                    sql = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = @days_fast"
                                                    c1 = New MySqlCommand(sql, conn)
                                                    c1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                    c1.Parameters.AddWithValue("@days_fast", persen_botton)
                                                    reader = c1.ExecuteReader
                                                    While reader.Read
                                                        flag_oke2 = True
                                                    End While
                                                    reader.Close()
                                                    c1.Dispose()

                                                    ' Cell 5 shows the bonus_prestasi of the tier that
                                                    ' passed the operator test, read from reader2. The
                                                    ' tier found at mulai_achievement = persen_botton
                                                    ' only decides whether that amount is shown. In the
                                                    ' example above, some ordinary tier must start at
                                                    ' 20.
                                                    If flag_oke2 = True Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus_prestasi")))
                                                    Else
                                                        item.SubItems.Add("0")
                                                    End If
                                                Else
                                                    item.SubItems.Add("0")
                                                End If

                                                ' conn is closed before leaving the tier, so the
                                                ' next manager finds it closed.
                                                conn.Close()

                                                ' In this fixed-amount case, bonus_extra fills cell
                                                ' 6, followed by four blanks to complete eleven
                                                ' cells.
                                                item.SubItems.Add(format_currency(reader2.GetString("bonus_extra")))

                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                ' The running totals take the matched tier's bonus,
                                                ' bonus_prestasi and bonus_extra columns.
                                                total_bonus_all = total_bonus_all + reader2.GetDouble("bonus")
                                                bonus_prestasi_all = bonus_prestasi_all + reader2.GetDouble("bonus_prestasi")
                                                bonus_extra_all = bonus_extra_all + reader2.GetDouble("bonus_extra")
                                            End If


                                            ' flag is set before the jump, so the code after
                                            ' lompat10 knows a tier matched. The GoTo leaves the
                                            ' While loop with reader2 still open, and reader2 is
                                            ' closed after the label's checks.
                                            flag = True
                                            GoTo lompat10
                                        End If
                                    Case ">"
                                        ' Above-threshold tier: only sampai_achievement is tested,
                                        ' strictly, and mulai_achievement is ignored. An
                                        ' achievement of 30 matches sampai_achievement 25 but not
                                        ' 30. With target 0 and positive net sales, the
                                        ' achievement is positive infinity, which passes this test
                                        ' for any finite bound.
                                        If (total_cn / target * 100) > reader2.GetDouble("sampai_achievement") Then
                                            ' The percentage layout, the fixed-amount layout and
                                            ' the condition checks below match the < case. Only
                                            ' the operator test differs.
                                            If reader2.GetString("nilai_persen") = "1" Then
                                                item.SubItems.Add(format_currency(((Replace(reader2.GetString("bonus_persen"), ".", ",") / 100) * total_cn)))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_bonus_all = total_bonus_all + (reader2.GetDouble("bonus"))
                                            Else


                                                item.SubItems.Add(format_currency(reader2.GetString("bonus")))

                                                If conn.State = ConnectionState.Open Then
                                                Else
                                                    conn.Open()
                                                End If

                                                flag_oke2 = False

                                                persen_botton = 0

                                                ' The condition query's parameters depend only on
                                                ' the manager's achievement and jumlah, not on which
                                                ' tier matched. Every fixed-amount tier therefore
                                                ' gets the same persen_botton for a given manager.
                                                sql = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= @jumlah order by persen_botton desc limit 1"
                                                c1 = New MySqlCommand(sql, conn)
                                                c1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                c1.Parameters.AddWithValue("@achievement", total_cn / target * 100)
                                                c1.Parameters.AddWithValue("@jumlah", jumlah)
                                                reader = c1.ExecuteReader
                                                While reader.Read
                                                    flag_oke2 = True
                                                    persen_botton = reader.GetDouble("persen_botton")
                                                End While
                                                reader.Close()
                                                c1.Dispose()

                                                If flag_oke2 = True Then
                                                    flag_oke2 = False
                                                    ' The follow-up again requires an ordinary tier
                                                    ' whose mulai_achievement equals the chosen
                                                    ' persen_botton. A tier whose sampai_achievement
                                                    ' equals it does not count.
                                                    sql = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = @days_fast"
                                                    c1 = New MySqlCommand(sql, conn)
                                                    c1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                    c1.Parameters.AddWithValue("@days_fast", persen_botton)
                                                    reader = c1.ExecuteReader
                                                    While reader.Read
                                                        flag_oke2 = True
                                                    End While
                                                    reader.Close()
                                                    c1.Dispose()

                                                    If flag_oke2 = True Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus_prestasi")))
                                                    Else
                                                        item.SubItems.Add("0")
                                                    End If
                                                Else
                                                    item.SubItems.Add("0")
                                                End If

                                                conn.Close()

                                                item.SubItems.Add(format_currency(reader2.GetString("bonus_extra")))

                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_bonus_all = total_bonus_all + reader2.GetDouble("bonus")
                                                bonus_prestasi_all = bonus_prestasi_all + reader2.GetDouble("bonus_prestasi")
                                                bonus_extra_all = bonus_extra_all + reader2.GetDouble("bonus_extra")

                                            End If


                                            ' Marks the match and leaves the tier loop, so later
                                            ' tiers with a broader test are never reached for this
                                            ' manager.
                                            flag = True
                                            GoTo lompat10
                                        End If
                                    Case "<="
                                        ' Inclusive range: mulai_achievement <= achievement <=
                                        ' sampai_achievement. With bounds 30 and 50, an
                                        ' achievement of exactly 30 or 50 matches here, whereas
                                        ' the < operator rejects both.
                                        If (total_cn / target * 100) >= reader2.GetDouble("mulai_achievement") And (total_cn / target * 100) <= reader2.GetDouble("sampai_achievement") Then
                                            If reader2.GetString("nilai_persen") = "1" Then
                                                item.SubItems.Add(format_currency(((Replace(reader2.GetString("bonus_persen"), ".", ",") / 100) * total_cn)))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_bonus_all = total_bonus_all + (reader2.GetDouble("bonus"))
                                            Else
                                                item.SubItems.Add(format_currency(reader2.GetString("bonus")))

                                                If conn.State = ConnectionState.Open Then
                                                Else
                                                    conn.Open()
                                                End If

                                                flag_oke2 = False

                                                persen_botton = 0

                                                ' When jumlah is 0 because no group reached
                                                ' promotor_target, only conditions with
                                                ' jumlah_promotor 0 or below can be chosen. An
                                                ' achievement of 45 then admits those with
                                                ' persen_botton up to 45.
                                                sql = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= @jumlah order by persen_botton desc limit 1"
                                                c1 = New MySqlCommand(sql, conn)
                                                c1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                c1.Parameters.AddWithValue("@achievement", total_cn / target * 100)
                                                c1.Parameters.AddWithValue("@jumlah", jumlah)
                                                reader = c1.ExecuteReader
                                                While reader.Read
                                                    flag_oke2 = True
                                                    persen_botton = reader.GetDouble("persen_botton")
                                                End While
                                                reader.Close()
                                                c1.Dispose()

                                                If flag_oke2 = True Then
                                                    flag_oke2 = False
                                                    ' This query runs only after a condition row was
                                                    ' read, so persen_botton holds that row's value
                                                    ' rather than the reset 0.
                                                    sql = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = @days_fast"
                                                    c1 = New MySqlCommand(sql, conn)
                                                    c1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                    c1.Parameters.AddWithValue("@days_fast", persen_botton)
                                                    reader = c1.ExecuteReader
                                                    While reader.Read
                                                        flag_oke2 = True
                                                    End While
                                                    reader.Close()
                                                    c1.Dispose()

                                                    If flag_oke2 = True Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus_prestasi")))
                                                    Else
                                                        item.SubItems.Add("0")
                                                    End If
                                                Else
                                                    item.SubItems.Add("0")
                                                End If

                                                conn.Close()

                                                item.SubItems.Add(format_currency(reader2.GetString("bonus_extra")))

                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_bonus_all = total_bonus_all + reader2.GetDouble("bonus")
                                                bonus_prestasi_all = bonus_prestasi_all + reader2.GetDouble("bonus_prestasi")
                                                bonus_extra_all = bonus_extra_all + reader2.GetDouble("bonus_extra")
                                            End If

                                            ' Marks the match and jumps to lompat10, so later
                                            ' tiers are not examined.
                                            flag = True
                                            GoTo lompat10
                                        End If

                                    Case ">="
                                        ' At-or-above tier: the achievement must reach
                                        ' sampai_achievement, inclusive, and mulai_achievement is
                                        ' ignored. An achievement of exactly 30 matches a bound of
                                        ' 30 here but not under >.
                                        If (total_cn / target * 100) >= reader2.GetDouble("sampai_achievement") Then
                                            If reader2.GetString("nilai_persen") = "1" Then
                                                item.SubItems.Add(format_currency(((Replace(reader2.GetString("bonus_persen"), ".", ",") / 100) * total_cn)))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_bonus_all = total_bonus_all + (reader2.GetDouble("bonus"))
                                            Else
                                                item.SubItems.Add(format_currency(reader2.GetString("bonus")))

                                                If conn.State = ConnectionState.Open Then
                                                Else
                                                    conn.Open()
                                                End If

                                                flag_oke2 = False

                                                persen_botton = 0

                                                ' Both comparisons are inclusive. With an
                                                ' achievement of 55 and jumlah 3, a condition row
                                                ' with persen_botton 50 and jumlah_promotor 3
                                                ' qualifies.
                                                sql = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= @jumlah order by persen_botton desc limit 1"
                                                c1 = New MySqlCommand(sql, conn)
                                                c1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                c1.Parameters.AddWithValue("@achievement", total_cn / target * 100)
                                                c1.Parameters.AddWithValue("@jumlah", jumlah)
                                                reader = c1.ExecuteReader
                                                While reader.Read
                                                    flag_oke2 = True
                                                    persen_botton = reader.GetDouble("persen_botton")
                                                End While
                                                reader.Close()
                                                c1.Dispose()

                                                If flag_oke2 = True Then
                                                    flag_oke2 = False
                                                    sql = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = @days_fast"
                                                    c1 = New MySqlCommand(sql, conn)
                                                    c1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                    c1.Parameters.AddWithValue("@days_fast", persen_botton)
                                                    reader = c1.ExecuteReader
                                                    While reader.Read
                                                        flag_oke2 = True
                                                    End While
                                                    reader.Close()
                                                    c1.Dispose()

                                                    If flag_oke2 = True Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus_prestasi")))
                                                    Else
                                                        item.SubItems.Add("0")
                                                    End If
                                                Else
                                                    item.SubItems.Add("0")
                                                End If

                                                conn.Close()

                                                item.SubItems.Add(format_currency(reader2.GetString("bonus_extra")))

                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_bonus_all = total_bonus_all + reader2.GetDouble("bonus")
                                                bonus_prestasi_all = bonus_prestasi_all + reader2.GetDouble("bonus_prestasi")
                                                bonus_extra_all = bonus_extra_all + reader2.GetDouble("bonus_extra")
                                            End If

                                            flag = True
                                            GoTo lompat10
                                        End If

                                    Case "="
                                        ' Exact match with either bound, using Double equality.
                                        ' Net sales of 30,000 against a target of 100,000 give 30,
                                        ' matching a bound of 30. Net sales of 29,999 give about
                                        ' 29.999 and do not match 30.
                                        If (total_cn / target * 100) = reader2.GetDouble("mulai_achievement") Or (total_cn / target * 100) = reader2.GetDouble("sampai_achievement") Then
                                            If reader2.GetString("nilai_persen") = "1" Then
                                                item.SubItems.Add(format_currency(((Replace(reader2.GetString("bonus_persen"), ".", ",") / 100) * total_cn)))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_bonus_all = total_bonus_all + (reader2.GetDouble("bonus"))
                                            Else
                                                item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                                                If conn.State = ConnectionState.Open Then
                                                Else
                                                    conn.Open()
                                                End If

                                                flag_oke2 = False

                                                persen_botton = 0

                                                ' For an exact-bound tier, the achievement passed
                                                ' here is the same value that just equalled one of
                                                ' the tier's bounds.
                                                sql = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= @jumlah order by persen_botton desc limit 1"
                                                c1 = New MySqlCommand(sql, conn)
                                                c1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                c1.Parameters.AddWithValue("@achievement", total_cn / target * 100)
                                                c1.Parameters.AddWithValue("@jumlah", jumlah)
                                                reader = c1.ExecuteReader
                                                While reader.Read
                                                    flag_oke2 = True
                                                    persen_botton = reader.GetDouble("persen_botton")
                                                End While
                                                reader.Close()
                                                c1.Dispose()

                                                If flag_oke2 = True Then
                                                    flag_oke2 = False
                                                    sql = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = @days_fast"
                                                    c1 = New MySqlCommand(sql, conn)
                                                    c1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                    c1.Parameters.AddWithValue("@days_fast", persen_botton)
                                                    reader = c1.ExecuteReader
                                                    While reader.Read
                                                        flag_oke2 = True
                                                    End While
                                                    reader.Close()
                                                    c1.Dispose()

                                                    If flag_oke2 = True Then
                                                        item.SubItems.Add(format_currency(reader2.GetString("bonus_prestasi")))
                                                    Else
                                                        item.SubItems.Add("0")
                                                    End If
                                                Else
                                                    item.SubItems.Add("0")
                                                End If

                                                conn.Close()

                                                item.SubItems.Add(format_currency(reader2.GetString("bonus_extra")))

                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_bonus_all = total_bonus_all + reader2.GetDouble("bonus")
                                                bonus_prestasi_all = bonus_prestasi_all + reader2.GetDouble("bonus_prestasi")
                                                bonus_extra_all = bonus_extra_all + reader2.GetDouble("bonus_extra")
                                            End If

                                            flag = True
                                            GoTo lompat10
                                        End If
                                End Select

                            End While
' lompat10 is reached either by a GoTo after a match or by the tier loop running out of rows.
lompat10:

                            ' No tier matched: cells 4 to 6 show 0, and four blanks complete the
                            ' eleven cells.
                            If flag = False Then
                                item.SubItems.Add("0")
                                item.SubItems.Add("0")
                                item.SubItems.Add("0")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                            End If
                            'jika tidak ditemukan data di scheme_bonus_tm
                            If flag_oke = False Then
                                item.SubItems.Add("0")
                                item.SubItems.Add("0")
                                item.SubItems.Add("0")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                            End If
                        End If
                        ' reader2 is closed here whichever path ran: after a top-tier row, after a
                        ' GoTo out of the tier loop, or after the loop ends.
                        reader2.Close()
                        c2.Dispose()
                        conn2.Close()
                    Else 'untuk tm yang tidak ada penjualannya
                        ' A manager without sales still gets a row. count is raised first, and
                        ' cells 3 to 6 hold 0, so the ListView2 copy below reads 0 for net sales
                        ' and bonus.
                        count = count + 1
                        item = ListView1.Items.Add(reader3.GetString("kode_tm"))
                        item.SubItems.Add(reader3.GetString("nama_tm"))
                        item.SubItems.Add("")
                        item.SubItems.Add("0")
                        item.SubItems.Add("0")
                        item.SubItems.Add("0")
                        item.SubItems.Add("0")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                    End If

                    ' ListView2 receives one summary row per manager: code, name and three blanks,
                    ' then the text of ListView1 cells 3 and 4 (net sales and the first bonus
                    ' cell). Those cells come from the row at index count, so count must point at
                    ' the row just added for this manager.
                    If ListView2.Items.Count = 0 Then
                        item2 = ListView2.Items.Add(reader3.GetString("kode_tm"))
                        item2.SubItems.Add(reader3.GetString("nama_tm"))
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add(ListView1.Items.Item(count).SubItems(3).Text)
                        item2.SubItems.Add(ListView1.Items.Item(count).SubItems(4).Text)
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        ' tampilan 3 marks that ListView2 already holds a row from this click, so
                        ' later managers are appended.
                        tampilan = 3
                    Else
                        If tampilan = 3 Then
                            item2 = ListView2.Items.Add(reader3.GetString("kode_tm"))
                            item2.SubItems.Add(reader3.GetString("nama_tm"))
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add(ListView1.Items.Item(count).SubItems(3).Text)
                            item2.SubItems.Add(ListView1.Items.Item(count).SubItems(4).Text)
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                        Else
                            ' With tampilan other than 3, every ListView2 row whose text equals
                            ' the manager code gets cells 4 and 5 overwritten instead of a new row
                            ' being added.
                            For idx As Integer = 0 To ListView2.Items.Count - 1
                                If ListView2.Items(idx).Text = reader3.GetString("kode_tm") Then
                                    ListView2.Items(idx).SubItems(4).Text = ListView1.Items.Item(count).SubItems(3).Text
                                    ListView2.Items(idx).SubItems(5).Text = ListView1.Items.Item(count).SubItems(4).Text
                                End If
                            Next
                        End If

                    End If
                    ' The reader, command and conn are released again at the end of each manager,
                    ' leaving conn closed for the next manager's State check.
                    reader.Close()
                    c1.Dispose()
                    conn.Close()

                    ' These two totals restart at zero for the next manager.
                    total_bonus_all = 0
                    bonus_prestasi_all = 0

                End While

                ' The outer reader is closed and conn3 freed only after the last manager row has
                ' been read.
                reader3.Close()
                c3.Dispose()
                conn3.Close()
            Else

                'ambil total nilai target penjualan untuk bagian yang perlu
                If conn3.State = ConnectionState.Open Then
                Else
                    conn3.Open()
                End If

                'ambil total nilai target penjualan untuk bagian yang perlu
                sql3 = "select * from scheme_bonus_tm_target where bonus_number = @bonus_number "
                ' Single-code mode: target and promotor_target come from the ComboBox7 scheme, and
                ' a missing row gives 0 for both.
                c3 = New MySqlCommand(sql3, conn3)
                c3.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)

                reader3 = c3.ExecuteReader
                If reader3.Read Then
                    target = reader3.GetString("bonus")
                    promotor_target = reader3.GetString("promotor_target")
                Else
                    target = 0
                    promotor_target = 0
                End If
                reader3.Close()
                c3.Dispose()
                ' conn3 is closed straight away, because single-code mode reads no manager list.
                conn3.Close()

                ' Per-run values for the single code. Here flag_oke first means the code had
                ' sales, taking the role tampil plays in the loop.
                total_penjualan = 0
                jumlah = 0
                flag_oke = False

                If conn.State = ConnectionState.Open Then
                Else
                    conn.Open()
                End If
                total_cn = 0
                ' Credit notes for the code in ComboBox1, with the same inclusive range and
                ' at-most-one-row result as in the loop.
                sql = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.tm_code = @tm_code and (a.credit_note_date >= @date_begin and a.credit_note_date <= @date_end) group by a.tm_code "
                c1 = New MySqlCommand(sql, conn)
                c1.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                c1.Parameters.AddWithValue("@date_begin", toSQLDate(Me.DateTimePicker1.Value.Date))
                c1.Parameters.AddWithValue("@date_end", toSQLDate(Me.DateTimePicker2.Value.Date))
                reader = c1.ExecuteReader
                While reader.Read
                    total_cn = reader.GetDouble("total_cn")
                End While
                reader.Close()
                c1.Dispose()

                flag_oke = False

                ' Gross sales for the ComboBox1 code, grouped per pd_code and twoinone_code, with
                ' the same status and deli_date filters.
                sql = "select twoinone_code,pd_code,tm_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b " &
                                        "where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  (a.deli_date >= @date_begin and a.deli_date <= @date_end) and tm_code = @tm_code group by tm_code,pd_code,twoinone_code "
                c1 = New MySqlCommand(sql, conn)
                c1.Parameters.AddWithValue("@date_begin", toSQLDate(Me.DateTimePicker1.Value.Date))
                c1.Parameters.AddWithValue("@date_end", toSQLDate(Me.DateTimePicker2.Value.Date))
                c1.Parameters.AddWithValue("@tm_code", ComboBox1.Text)
                reader = c1.ExecuteReader

                ' Same summation as in the loop. With groups of 4,000 and 9,000 against a
                ' promotor_target of 5,000, gross sales are 13,000 and jumlah is 1.
                While reader.Read
                    flag_oke = True
                    total_penjualan = total_penjualan + reader.GetDouble("total_penjualan")
                    If (reader.GetDouble("total_penjualan") >= promotor_target) Then
                        jumlah = jumlah + 1
                    End If
                End While

                reader.Close()
                c1.Dispose()
                conn.Close()

                ' flag_oke is True when at least one sales group was returned for the code.
                If flag_oke = True Then

                    count = count + 1

                    ' The row takes its code from ComboBox1 and its name from Label2, not from a
                    ' database read.
                    item = ListView1.Items.Add(ComboBox1.Text)
                    item.SubItems.Add(Label2.Text)
                    item.SubItems.Add("")

                    ' Net sales: gross sales of 13,000 less credit notes of 3,000 leave 10,000 in
                    ' total_cn and in cell 3.
                    total_cn = total_penjualan - total_cn

                    item.SubItems.Add(format_currency(total_cn))

                    ' conn2 holds the tier reader, so conn stays free for the condition queries of
                    ' fixed-amount tiers.
                    If conn2.State = ConnectionState.Open Then
                    Else
                        conn2.Open()
                    End If

                    ' Top-tier lookup for the single code. With a target of 20,000 and net sales
                    ' of 10,000, the achievement is 50. An acuan_nilai_tertinggi = '1' row with
                    ' sampai_achievement 50 qualifies because the test is inclusive.
                    sql2 = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '1' and sampai_achievement <= @achievement"
                    c2 = New MySqlCommand(sql2, conn2)
                    c2.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                    ' Achievement is net sales as a percentage of target. A zero target would
                    ' give Infinity, or NaN when net sales are also zero, so for this query net
                    ' sales * 100 is passed instead.
                    If target = 0 Then
                        c2.Parameters.AddWithValue("@achievement", total_cn * 100)
                    Else
                        c2.Parameters.AddWithValue("@achievement", total_cn / target * 100)
                    End If
                    reader2 = c2.ExecuteReader

                    ' A returned top-tier row settles the bonus. Otherwise the ordinary tiers are
                    ' scanned.
                    If reader2.Read Then
                        If reader2.GetString("nilai_persen") = "1" Then
                            ' Percentage of net sales: bonus_persen 1.5 on net sales of 10,000
                            ' shows 150, subject to the same comma-decimal conversion as in the
                            ' loop.
                            item.SubItems.Add(format_currency(((Replace(reader2.GetString("bonus_persen"), ".", ",") / 100) * total_cn)))
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            total_bonus_all = total_bonus_all + (reader2.GetDouble("bonus"))
                        Else
                            ' Fixed top-tier amounts fill cells 4 to 6 directly, without the
                            ' condition table.
                            item.SubItems.Add(format_currency(reader2.GetString("bonus")))
                            item.SubItems.Add(format_currency(reader2.GetString("bonus_prestasi")))
                            item.SubItems.Add(format_currency(reader2.GetString("bonus_extra")))
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            total_bonus_all = total_bonus_all + reader2.GetDouble("bonus")
                            bonus_prestasi_all = bonus_prestasi_all + reader2.GetDouble("bonus_prestasi")
                            bonus_extra_all = bonus_extra_all + reader2.GetDouble("bonus_extra")
                        End If
                    Else
                        ' The top-tier reader must be closed before conn2 runs the ordinary-tier
                        ' query.
                        reader2.Close()
                        c2.Dispose()
                        sql2 = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' "
                        c2 = New MySqlCommand(sql2, conn2)
                        c2.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                        reader2 = c2.ExecuteReader
                        ' flag_oke is reused. It had meant the code had sales, and from here it
                        ' means at least one ordinary tier row exists.
                        flag_oke = False
                        While reader2.Read
                            flag_oke = True
                            ' Cleared for each tier row. Only a passing operator test sets it
                            ' again.
                            flag = False
                            select reader2.GetString("operator")
                                Case "<"
                                    ' Strict range test as in the loop. With an achievement of 50,
                                    ' bounds 40 and 60 match, but bounds 50 and 60 do not.
                                    If (total_cn / target * 100) > reader2.GetDouble("mulai_achievement") And (total_cn / target * 100) < reader2.GetDouble("sampai_achievement") Then
                                        If reader2.GetString("nilai_persen") = "1" Then
                                            item.SubItems.Add(format_currency(((Replace(reader2.GetString("bonus_persen"), ".", ",") / 100) * total_cn)))
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_bonus_all = total_bonus_all + (reader2.GetDouble("bonus"))
                                        Else
                                            item.SubItems.Add(format_currency(reader2.GetString("bonus")))

                                            If conn.State = ConnectionState.Open Then
                                            Else
                                                conn.Open()
                                            End If

                                            flag_oke2 = False

                                            persen_botton = 0

                                            ' Chooses the condition with the highest persen_botton
                                            ' not above the achievement, among rows whose
                                            ' jumlah_promotor does not exceed jumlah.
                                            sql = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= @jumlah order by persen_botton desc limit 1"
                                            c1 = New MySqlCommand(sql, conn)
                                            c1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                            c1.Parameters.AddWithValue("@achievement", total_cn / target * 100)
                                            c1.Parameters.AddWithValue("@jumlah", jumlah)
                                            reader = c1.ExecuteReader
                                            While reader.Read
                                                flag_oke2 = True
                                                persen_botton = reader.GetDouble("persen_botton")
                                            End While
                                            reader.Close()
                                            c1.Dispose()

                                            If flag_oke2 = True Then
                                                flag_oke2 = False
                                                sql = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = @days_fast"
                                                c1 = New MySqlCommand(sql, conn)
                                                c1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                c1.Parameters.AddWithValue("@days_fast", persen_botton)
                                                reader = c1.ExecuteReader
                                                While reader.Read
                                                    flag_oke2 = True
                                                End While
                                                reader.Close()
                                                c1.Dispose()

                                                ' Cell 5 shows bonus_prestasi only when a condition
                                                ' row was found and some tier starts exactly at its
                                                ' persen_botton.
                                                If flag_oke2 = True Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus_prestasi")))
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                            Else
                                                item.SubItems.Add("0")
                                            End If

                                            conn.Close()

                                            item.SubItems.Add(format_currency(reader2.GetString("bonus_extra")))

                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_bonus_all = total_bonus_all + reader2.GetDouble("bonus")
                                            bonus_prestasi_all = bonus_prestasi_all + reader2.GetDouble("bonus_prestasi")
                                            bonus_extra_all = bonus_extra_all + reader2.GetDouble("bonus_extra")
                                        End If

                                        ' Records the match and leaves the tier loop through
                                        ' lompat1.
                                        flag = True
                                        GoTo lompat1
                                    End If
                                Case ">"
                                    ' Strictly above sampai_achievement. With an achievement of
                                    ' 50, a bound of 49.5 matches and 50 does not.
                                    If (total_cn / target * 100) > reader2.GetDouble("sampai_achievement") Then
                                        If reader2.GetString("nilai_persen") = "1" Then
                                            item.SubItems.Add(format_currency(((Replace(reader2.GetString("bonus_persen"), ".", ",") / 100) * total_cn)))
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_bonus_all = total_bonus_all + (reader2.GetDouble("bonus"))
                                        Else


                                            item.SubItems.Add(format_currency(reader2.GetString("bonus")))

                                            If conn.State = ConnectionState.Open Then
                                            Else
                                                conn.Open()
                                            End If

                                            flag_oke2 = False

                                            persen_botton = 0

                                            ' The condition and follow-up tier checks repeat the <
                                            ' branch. Only the operator test differs.
                                            sql = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= @jumlah order by persen_botton desc limit 1"
                                            c1 = New MySqlCommand(sql, conn)
                                            c1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                            c1.Parameters.AddWithValue("@achievement", total_cn / target * 100)
                                            c1.Parameters.AddWithValue("@jumlah", jumlah)
                                            reader = c1.ExecuteReader
                                            While reader.Read
                                                flag_oke2 = True
                                                persen_botton = reader.GetDouble("persen_botton")
                                            End While
                                            reader.Close()
                                            c1.Dispose()

                                            If flag_oke2 = True Then
                                                flag_oke2 = False
                                                sql = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = @days_fast"
                                                c1 = New MySqlCommand(sql, conn)
                                                c1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                c1.Parameters.AddWithValue("@days_fast", persen_botton)
                                                reader = c1.ExecuteReader
                                                While reader.Read
                                                    flag_oke2 = True
                                                End While
                                                reader.Close()
                                                c1.Dispose()

                                                If flag_oke2 = True Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus_prestasi")))
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                            Else
                                                item.SubItems.Add("0")
                                            End If

                                            conn.Close()

                                            item.SubItems.Add(format_currency(reader2.GetString("bonus_extra")))

                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_bonus_all = total_bonus_all + reader2.GetDouble("bonus")
                                            bonus_prestasi_all = bonus_prestasi_all + reader2.GetDouble("bonus_prestasi")
                                            bonus_extra_all = bonus_extra_all + reader2.GetDouble("bonus_extra")
                                        End If

                                        flag = True
                                        GoTo lompat1
                                    End If
                                Case "<="
                                    ' Inclusive range: an achievement of 50 matches bounds 50 to
                                    ' 60 as well as 40 to 50.
                                    If (total_cn / target * 100) >= reader2.GetDouble("mulai_achievement") And (total_cn / target * 100) <= reader2.GetDouble("sampai_achievement") Then
                                        If reader2.GetString("nilai_persen") = "1" Then
                                            item.SubItems.Add(format_currency(((Replace(reader2.GetString("bonus_persen"), ".", ",") / 100) * total_cn)))
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_bonus_all = total_bonus_all + (reader2.GetDouble("bonus"))
                                        Else
                                            item.SubItems.Add(format_currency(reader2.GetString("bonus")))

                                            If conn.State = ConnectionState.Open Then
                                            Else
                                                conn.Open()
                                            End If

                                            flag_oke2 = False

                                            persen_botton = 0

                                            ' jumlah_promotor is compared with jumlah inclusively,
                                            ' so a condition needing 2 groups passes with exactly
                                            ' 2.
                                            sql = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= @jumlah order by persen_botton desc limit 1"
                                            c1 = New MySqlCommand(sql, conn)
                                            c1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                            c1.Parameters.AddWithValue("@achievement", total_cn / target * 100)
                                            c1.Parameters.AddWithValue("@jumlah", jumlah)
                                            reader = c1.ExecuteReader
                                            While reader.Read
                                                flag_oke2 = True
                                                persen_botton = reader.GetDouble("persen_botton")
                                            End While
                                            reader.Close()
                                            c1.Dispose()

                                            If flag_oke2 = True Then
                                                flag_oke2 = False
                                                sql = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = @days_fast"
                                                c1 = New MySqlCommand(sql, conn)
                                                c1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                c1.Parameters.AddWithValue("@days_fast", persen_botton)
                                                reader = c1.ExecuteReader
                                                While reader.Read
                                                    flag_oke2 = True
                                                End While
                                                reader.Close()
                                                c1.Dispose()

                                                If flag_oke2 = True Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus_prestasi")))
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                            Else
                                                item.SubItems.Add("0")
                                            End If

                                            conn.Close()

                                            item.SubItems.Add(format_currency(reader2.GetString("bonus_extra")))

                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_bonus_all = total_bonus_all + reader2.GetDouble("bonus")
                                            bonus_prestasi_all = bonus_prestasi_all + reader2.GetDouble("bonus_prestasi")
                                            bonus_extra_all = bonus_extra_all + reader2.GetDouble("bonus_extra")
                                        End If

                                        flag = True
                                        GoTo lompat1
                                    End If

                                Case ">="
                                    ' At or above sampai_achievement: an achievement of 50 matches
                                    ' a bound of 50.
                                    If (total_cn / target * 100) >= reader2.GetDouble("sampai_achievement") Then
                                        If reader2.GetString("nilai_persen") = "1" Then
                                            item.SubItems.Add(format_currency(((Replace(reader2.GetString("bonus_persen"), ".", ",") / 100) * total_cn)))
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_bonus_all = total_bonus_all + (reader2.GetDouble("bonus"))
                                        Else


                                            item.SubItems.Add(format_currency(reader2.GetString("bonus")))

                                            If conn.State = ConnectionState.Open Then
                                            Else
                                                conn.Open()
                                            End If

                                            flag_oke2 = False

                                            persen_botton = 0

                                            ' The persen_botton test is inclusive, so with an
                                            ' achievement of 50 a condition at exactly 50 can be
                                            ' chosen.
                                            sql = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= @jumlah order by persen_botton desc limit 1"
                                            c1 = New MySqlCommand(sql, conn)
                                            c1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                            c1.Parameters.AddWithValue("@achievement", total_cn / target * 100)
                                            c1.Parameters.AddWithValue("@jumlah", jumlah)
                                            reader = c1.ExecuteReader
                                            While reader.Read
                                                flag_oke2 = True
                                                persen_botton = reader.GetDouble("persen_botton")
                                            End While
                                            reader.Close()
                                            c1.Dispose()

                                            If flag_oke2 = True Then
                                                flag_oke2 = False
                                                sql = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = @days_fast"
                                                c1 = New MySqlCommand(sql, conn)
                                                c1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                c1.Parameters.AddWithValue("@days_fast", persen_botton)
                                                reader = c1.ExecuteReader
                                                While reader.Read
                                                    flag_oke2 = True
                                                End While
                                                reader.Close()
                                                c1.Dispose()

                                                If flag_oke2 = True Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus_prestasi")))
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                            Else
                                                item.SubItems.Add("0")
                                            End If

                                            conn.Close()

                                            item.SubItems.Add(format_currency(reader2.GetString("bonus_extra")))

                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_bonus_all = total_bonus_all + reader2.GetDouble("bonus")
                                            bonus_prestasi_all = bonus_prestasi_all + reader2.GetDouble("bonus_prestasi")
                                            bonus_extra_all = bonus_extra_all + reader2.GetDouble("bonus_extra")
                                        End If

                                        flag = True
                                        GoTo lompat1
                                    End If

                                Case "="
                                    ' Exact equality with mulai_achievement or sampai_achievement:
                                    ' an achievement of 50 matches either bound when it equals 50.
                                    If (total_cn / target * 100) = reader2.GetDouble("mulai_achievement") Or (total_cn / target * 100) = reader2.GetDouble("sampai_achievement") Then
                                        If reader2.GetString("nilai_persen") = "1" Then
                                            item.SubItems.Add(format_currency(((Replace(reader2.GetString("bonus_persen"), ".", ",") / 100) * total_cn)))
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_bonus_all = total_bonus_all + (reader2.GetDouble("bonus"))
                                        Else
                                            item.SubItems.Add(format_currency(reader2.GetString("bonus")))

                                            If conn.State = ConnectionState.Open Then
                                            Else
                                                conn.Open()
                                            End If

                                            flag_oke2 = False

                                            persen_botton = 0

                                            sql = "select * from scheme_bonus_tm_syarat_prestasi where bonus_number = @bonus_number and persen_botton <= @achievement and jumlah_promotor <= @jumlah order by persen_botton desc limit 1"
                                            c1 = New MySqlCommand(sql, conn)
                                            c1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                            c1.Parameters.AddWithValue("@achievement", total_cn / target * 100)
                                            c1.Parameters.AddWithValue("@jumlah", jumlah)
                                            reader = c1.ExecuteReader
                                            While reader.Read
                                                flag_oke2 = True
                                                persen_botton = reader.GetDouble("persen_botton")
                                            End While
                                            reader.Close()
                                            c1.Dispose()

                                            If flag_oke2 = True Then
                                                flag_oke2 = False
                                                sql = "select * from scheme_bonus_tm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and mulai_achievement = @days_fast"
                                                c1 = New MySqlCommand(sql, conn)
                                                c1.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                                c1.Parameters.AddWithValue("@days_fast", persen_botton)
                                                reader = c1.ExecuteReader
                                                While reader.Read
                                                    flag_oke2 = True
                                                End While
                                                reader.Close()
                                                c1.Dispose()

                                                If flag_oke2 = True Then
                                                    item.SubItems.Add(format_currency(reader2.GetString("bonus_prestasi")))
                                                Else
                                                    item.SubItems.Add("0")
                                                End If
                                            Else
                                                item.SubItems.Add("0")
                                            End If

                                            conn.Close()

                                            item.SubItems.Add(format_currency(reader2.GetString("bonus_extra")))

                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            item.SubItems.Add("")
                                            total_bonus_all = total_bonus_all + reader2.GetDouble("bonus")
                                            bonus_prestasi_all = bonus_prestasi_all + reader2.GetDouble("bonus_prestasi")
                                            bonus_extra_all = bonus_extra_all + reader2.GetDouble("bonus_extra")
                                        End If

                                        flag = True
                                        GoTo lompat1
                                    End If
                            End Select

                        End While
' lompat1 serves the single code as lompat10 serves the loop. It is reached after a match or when
' the tiers run out.
lompat1:

                        ' No tier matched: zero bonus cells, padded to eleven cells.
                        If flag = False Then
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                        End If

                        'jika tidak ditemukan data di scheme_bonus_tm
                        If flag_oke = False Then
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                        End If
                    End If

                    ' reader2 is closed on every path of the sales branch before conn2 is closed.
                    reader2.Close()
                    c2.Dispose()
                    conn2.Close()
                Else
                    ' No sales for the code: a zero row, with count raised first so the ListView2
                    ' copy reads this row.
                    count = count + 1
                    item = ListView1.Items.Add(ComboBox1.Text)
                    item.SubItems.Add(Label2.Text)
                    item.SubItems.Add("")
                    item.SubItems.Add("0")
                    item.SubItems.Add("0")
                    item.SubItems.Add("0")
                    item.SubItems.Add("0")
                    item.SubItems.Add("")
                    item.SubItems.Add("")
                    item.SubItems.Add("")
                    item.SubItems.Add("")
                End If


                ' Same summary copy as in the loop, using ComboBox1 and Label2 for the code and
                ' name.
                If ListView2.Items.Count = 0 Then
                    item2 = ListView2.Items.Add(ComboBox1.Text)
                    item2.SubItems.Add(Label2.Text)
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add(ListView1.Items.Item(count).SubItems(3).Text)
                    item2.SubItems.Add(ListView1.Items.Item(count).SubItems(4).Text)
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    item2.SubItems.Add("")
                    tampilan = 3
                Else
                    If tampilan = 3 Then
                        item2 = ListView2.Items.Add(ComboBox1.Text)
                        item2.SubItems.Add(Label2.Text)
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add(ListView1.Items.Item(count).SubItems(3).Text)
                        item2.SubItems.Add(ListView1.Items.Item(count).SubItems(4).Text)
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                    Else

                        For idx As Integer = 0 To ListView2.Items.Count - 1
                            If ListView2.Items(idx).Text = ComboBox1.Text Then
                                ListView2.Items(idx).SubItems(4).Text = ListView1.Items.Item(count).SubItems(3).Text
                                ListView2.Items(idx).SubItems(5).Text = ListView1.Items.Item(count).SubItems(4).Text
                            End If
                        Next
                    End If

                End If
                ' conn is closed again, so the click does not leave it open.
                reader.Close()
                c1.Dispose()
                conn.Close()

                ' Totals reset after the single code, as after each manager in the loop.
                total_bonus_all = 0
                bonus_prestasi_all = 0
            End If


            ' A blank spacer row ends the report. count is raised to its index before the Add and
            ' once more afterwards.
            count = count + 1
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
            count = count + 1
            End If
        End If


    End Sub

End Class
